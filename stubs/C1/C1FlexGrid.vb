' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid.C1FlexGrid): a grid control drawn on
' System.Windows.Forms that holds typed cell values in fixed and scrollable rows and columns, lets the
' user move and edit, and raises the grid events in ComponentOne's order.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Globalization
Imports GridRow = C1.Win.C1FlexGrid.Row
Imports GridColumn = C1.Win.C1FlexGrid.Column

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    ''' <summary>Base of the grid: a control with a ComponentOne border style.</summary>
    Public Class ScrollableControl
        Inherits System.Windows.Forms.Control
        Private _borderStyle As BorderStyleEnum = BorderStyleEnum.FixedSingle
        Public Property BorderStyle As BorderStyleEnum
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyleEnum)
                _borderStyle = value
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Any style other than None gives a one-pixel border here, and OnPaint draws it as a flat
        ''' line. C1FlexGrid draws a sunken, wider border for Fixed3D.
        ''' </summary>
        Protected ReadOnly Property BorderWidth As Integer
            Get
                Return If(_borderStyle = BorderStyleEnum.None, 0, 1)
            End Get
        End Property
    End Class
End Namespace

Namespace C1.Win.C1FlexGrid

    Public Class C1FlexGridBase
        Inherits Util.BaseControls.ScrollableControl
        Implements ISupportInitialize

        Private ReadOnly _rows As RowCollection
        Private ReadOnly _cols As ColumnCollection
        Private ReadOnly _styles As CellStyleCollection
        Private ReadOnly _tree As GridTree
        Private _row As Integer = -1
        Private _col As Integer = -1
        Private _rowSel As Integer = -1
        Private _colSel As Integer = -1
        Private _topRow As Integer
        Private _leftCol As Integer
        Private _redraw As Boolean = True
        Private _updateDepth As Integer
        Private ReadOnly _vsb As New VScrollBar()
        Private ReadOnly _hsb As New HScrollBar()
        Private _inScrollUpdate As Boolean
        Private _dataSource As Object
        Private _dataView As DataView

        ' editing
        Private _editing As Boolean
        Private _finishing As Boolean
        Private _editRow As Integer = -1
        Private _editCol As Integer = -1
        Private _editor As Control
        Private _editorExternal As Boolean
        Private _tb As TextBox
        Private _mtb As MaskedTextBox
        Private _cb As ComboBox
        Private _dtp As DateTimePicker

        ' mouse / search
        Private _mouseRow As Integer = -1
        Private _mouseCol As Integer = -1
        Private _resizeCol As Integer = -1
        Private _resizeStartX As Integer
        Private _resizeStartW As Integer
        Private _searchText As String = ""
        Private _searchTime As DateTime

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            _styles = New CellStyleCollection(Me)
            _rows = New RowCollection(Me)
            _cols = New ColumnCollection(Me)
            _tree = New GridTree(Me)
            _vsb.Visible = False
            _hsb.Visible = False
            _vsb.TabStop = False
            _hsb.TabStop = False
            AddHandler _vsb.ValueChanged, AddressOf OnScrollBarValueChanged
            AddHandler _hsb.ValueChanged, AddressOf OnScrollBarValueChanged
            Controls.Add(_vsb)
            Controls.Add(_hsb)
            BackColor = SystemColors.Window
            _rows.DefaultSize = 17
            _cols.Count = 10
            _cols.Fixed = 1
            _rows.Count = 50
            _rows.Fixed = 1
            _row = 1 : _rowSel = 1 : _col = 1 : _colSel = 1
            _topRow = 1 : _leftCol = 1
            SyncSelectedFlags()
        End Sub

#Region "Events"
        Public Event BeforeEdit As RowColEventHandler
        Public Event StartEdit As RowColEventHandler
        Public Event SetupEditor As RowColEventHandler
        Public Event ChangeEdit As EventHandler
        Public Event ValidateEdit As RowColEventHandler
        Public Event LeaveEdit As RowColEventHandler
        Public Event AfterEdit As RowColEventHandler
        Public Event KeyPressEdit As KeyPressEditEventHandler
        Public Event KeyDownEdit As KeyEditEventHandler
        Public Event CellButtonClick As RowColEventHandler
        Public Event CellChecked As RowColEventHandler
        Public Event BeforeRowColChange As RangeEventHandler
        Public Event AfterRowColChange As RangeEventHandler
        Public Event BeforeSelChange As RangeEventHandler
        Public Event AfterSelChange As RangeEventHandler
        Public Event AfterResizeColumn As RowColEventHandler
        Public Event AfterResizeRow As RowColEventHandler
        Public Event AfterDragColumn As DragRowColEventHandler
        Public Event MouseEnterCell As RowColEventHandler
        Public Event MouseLeaveCell As RowColEventHandler
        ''' <summary>
        ''' This stub never raises ShowScrollTip. C1FlexGrid raises it while the user drags the
        ''' scroll thumb with scroll tips turned on in ScrollOptions.
        ''' </summary>
        Public Event ShowScrollTip As ToolTipEventHandler
        Public Event AfterScroll As RangeEventHandler
        Public Event AfterSort As EventHandler
        ' Raised after the user filters a column; this stand-in offers no filtering, so never.
        Public Event AfterFilter As EventHandler

        Protected Overridable Sub OnBeforeEdit(e As RowColEventArgs)
            RaiseEvent BeforeEdit(Me, e)
        End Sub
        Protected Overridable Sub OnAfterEdit(e As RowColEventArgs)
            RaiseEvent AfterEdit(Me, e)
        End Sub
#End Region

#Region "Properties"
        Public ReadOnly Property Rows As RowCollection
            Get
                Return _rows
            End Get
        End Property
        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return _cols
            End Get
        End Property
        Public ReadOnly Property Styles As CellStyleCollection
            Get
                Return _styles
            End Get
        End Property
        Public ReadOnly Property Tree As GridTree
            Get
                Return _tree
            End Get
        End Property

        Public Property AllowEditing As Boolean = True
        ''' <summary>
        ''' AllowAddNew is only stored, and nothing here reads it. C1FlexGrid shows a template row
        ''' at the bottom for adding records when this is True.
        ''' </summary>
        Public Property AllowAddNew As Boolean
        ''' <summary>
        ''' AllowDelete is only stored. C1FlexGrid deletes the selected rows of a bound grid when
        ''' the user presses Delete and this is True.
        ''' </summary>
        Public Property AllowDelete As Boolean
        ''' <summary>
        ''' AllowFiltering is only stored, so no filter buttons ever appear. C1FlexGrid shows a
        ''' filter button on the column headers when this is True.
        ''' </summary>
        Public Property AllowFiltering As Boolean
        Public Property AllowFreezing As AllowFreezingEnum
        ''' <summary>
        ''' AllowMerging is only stored, and this stub never merges cells. C1FlexGrid merges
        ''' neighbouring cells with equal content according to this setting.
        ''' </summary>
        Public Property AllowMerging As AllowMergingEnum
        Public Property AllowMergingFixed As AllowMergingEnum
        ''' <summary>
        ''' AllowDragging is only stored. Columns can't be dragged with the mouse here, so
        ''' AfterDragColumn is never raised. C1FlexGrid lets the user move a column by dragging its
        ''' header when this includes Columns.
        ''' </summary>
        Public Property AllowDragging As AllowDraggingEnum = AllowDraggingEnum.Columns
        ''' <summary>
        ''' OnMouseDown handles only column resizing at a header's right edge. Rows or Both gives no
        ''' row resizing, and AfterResizeRow is never raised, unlike C1FlexGrid.
        ''' </summary>
        Public Property AllowResizing As AllowResizingEnum = AllowResizingEnum.Columns
        Public Property AllowSorting As AllowSortingEnum = AllowSortingEnum.SingleColumn
        ''' <summary>
        ''' AutoResize is only stored: BindData never reads it and keeps the current widths.
        ''' C1FlexGrid sizes the columns to their contents when it binds with this set.
        ''' </summary>
        Public Property AutoResize As Boolean
        Public Property AutoSearch As AutoSearchEnum = AutoSearchEnum.None
        Public Property AutoSearchDelay As Double = 2
        Public Property AutoGenerateColumns As Boolean = True
        ''' <summary>
        ''' ExtendLastCol is only stored, so the last column keeps its own width. C1FlexGrid
        ''' stretches that column to fill the rest of the control when this is True.
        ''' </summary>
        Public Property ExtendLastCol As Boolean
        Public Property FocusRect As FocusRectEnum = FocusRectEnum.Light
        Public Property KeyActionEnter As KeyActionEnum = KeyActionEnum.MoveDown
        Public Property KeyActionTab As KeyActionEnum = KeyActionEnum.None
        Public Property NewRowWatermark As String = ""
        Public Property ScrollOptions As ScrollFlags
        Public Property ShowButtons As ShowButtonsEnum = ShowButtonsEnum.WithFocus
        ''' <summary>
        ''' ShowCellLabels is only stored, so no label pops up over cells whose text is cut off.
        ''' C1FlexGrid shows such a label with the full text when this is True.
        ''' </summary>
        Public Property ShowCellLabels As Boolean
        Public Property ShowCursor As Boolean
        Public Property ShowErrors As Boolean
        Public Property ShowSort As Boolean = True
        Public Property ShowSortPosition As ShowSortPositionEnum
        Public Property SubtotalPosition As SubtotalPositionEnum = SubtotalPositionEnum.AboveData
        ''' <summary>
        ''' VisualStyle is only stored, and painting always uses the plain colours of the styles.
        ''' C1FlexGrid changes its look to match the chosen visual style.
        ''' </summary>
        Public Property VisualStyle As VisualStyle = VisualStyle.Custom
        Public Property StyleInfo As String = ""
        Public Property DataMember As String = ""

        Private _selectionMode As SelectionModeEnum = SelectionModeEnum.Default
        Public Property SelectionMode As SelectionModeEnum
            Get
                Return _selectionMode
            End Get
            Set(value As SelectionModeEnum)
                _selectionMode = value
                RefreshDisplay()
            End Set
        End Property

        Private _scrollBars As ScrollBars = ScrollBars.Both
        Public Property ScrollBars As ScrollBars
            Get
                Return _scrollBars
            End Get
            Set(value As ScrollBars)
                _scrollBars = value
                LayoutChanged()
            End Set
        End Property

        Public Property Redraw As Boolean
            Get
                Return _redraw
            End Get
            Set(value As Boolean)
                _redraw = value
                If value Then LayoutChanged()
            End Set
        End Property

        Public Sub BeginUpdate()
            _updateDepth += 1
            _redraw = False
        End Sub
        Public Sub EndUpdate()
            _updateDepth = Math.Max(0, _updateDepth - 1)
            If _updateDepth = 0 Then Redraw = True
        End Sub

        ''' <summary>The designer's BeginInit/EndInit: drawing waits until the settings are in.</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        Public Sub ResetVisualStyle()
            VisualStyle = VisualStyle.Custom
        End Sub

        ''' <summary>Column layout as written by the designer: "count,fixed,frozen,..,..,..,Columns:i{Prop:value;...}".</summary>
        Private _columnInfo As String = ""
        Public Property ColumnInfo As String
            Get
                Return _columnInfo
            End Get
            Set(value As String)
                _columnInfo = If(value, "")
                ApplyColumnInfo(_columnInfo)
            End Set
        End Property

        Private Sub ApplyColumnInfo(info As String)
            Dim p = info.IndexOf("Columns:", StringComparison.Ordinal)
            Dim head = If(p >= 0, info.Substring(0, p), info).Split(","c)
            Dim n As Integer
            If head.Length > 0 AndAlso Integer.TryParse(head(0), n) Then _cols.Count = n
            If head.Length > 1 AndAlso Integer.TryParse(head(1), n) Then _cols.Fixed = n
            If head.Length > 2 AndAlso Integer.TryParse(head(2), n) Then _cols.Frozen = n
            If p < 0 Then Return
            For Each part In info.Substring(p + 8).Split(ChrW(9))
                Dim b = part.IndexOf("{"c)
                If b <= 0 Then Continue For
                Dim ci As Integer
                If Not Integer.TryParse(part.Substring(0, b), ci) OrElse ci >= _cols.Count Then Continue For
                Dim col = _cols(ci)
                Dim body = part.Substring(b + 1).TrimEnd("}"c)
                For Each kv In SplitProps(body)
                    Dim k = kv.Key, v = kv.Value
                    Select Case k
                        Case "Name" : col.Name = v
                        Case "Caption" : col.Caption = v
                        Case "Width" : If Integer.TryParse(v, n) Then col.Width = n
                        Case "Visible" : col.Visible = Not v.Equals("False", StringComparison.OrdinalIgnoreCase)
                        Case "AllowEditing" : col.AllowEditing = Not v.Equals("False", StringComparison.OrdinalIgnoreCase)
                        Case "AllowResizing" : col.AllowResizing = Not v.Equals("False", StringComparison.OrdinalIgnoreCase)
                        Case "AllowDragging" : col.AllowDragging = Not v.Equals("False", StringComparison.OrdinalIgnoreCase)
                        Case "AllowSorting" : col.AllowSorting = Not v.Equals("False", StringComparison.OrdinalIgnoreCase)
                        Case "DataType"
                            Dim t = Type.GetType(v, False)
                            If t IsNot Nothing Then col.DataType = t
                        Case "Format" : col.Format = v
                        Case "ComboList" : col.ComboList = v
                        Case "EditMask" : col.EditMask = v
                        Case "TextAlign"
                            Dim ta As TextAlignEnum
                            If [Enum].TryParse(v, ta) Then col.TextAlign = ta
                        Case "ImageAlign"
                            Dim ia As ImageAlignEnum
                            If [Enum].TryParse(v, ia) Then col.ImageAlign = ia
                    End Select
                Next
            Next
        End Sub

        Private Shared Iterator Function SplitProps(body As String) As IEnumerable(Of KeyValuePair(Of String, String))
            Dim i = 0
            While i < body.Length
                Dim c = body.IndexOf(":"c, i)
                If c < 0 Then Exit While
                Dim key = body.Substring(i, c - i).Trim()
                Dim j = c + 1
                Dim value As String
                If j < body.Length AndAlso body(j) = """"c Then
                    Dim e = body.IndexOf(""""c, j + 1)
                    If e < 0 Then e = body.Length
                    value = body.Substring(j + 1, e - j - 1)
                    j = body.IndexOf(";"c, e)
                    If j < 0 Then j = body.Length
                Else
                    Dim e = body.IndexOf(";"c, j)
                    If e < 0 Then e = body.Length
                    value = body.Substring(j, e - j)
                    j = e
                End If
                Yield New KeyValuePair(Of String, String)(key, value)
                i = j + 1
            End While
        End Function

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            Invalidate()
        End Sub
        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            LayoutChanged()
        End Sub

        ' ---- cursor and selection ----
        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                [Select](value, If(value < 0, -1, _col))
            End Set
        End Property
        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                [Select](_row, value)
            End Set
        End Property
        Public Property RowSel As Integer
            Get
                Return _rowSel
            End Get
            Set(value As Integer)
                [Select](_row, _col, value, _colSel)
            End Set
        End Property
        Public Property ColSel As Integer
            Get
                Return _colSel
            End Get
            Set(value As Integer)
                [Select](_row, _col, _rowSel, value)
            End Set
        End Property
        Public ReadOnly Property Selection As CellRange
            Get
                Return New CellRange(Me, _row, _col, _rowSel, _colSel)
            End Get
        End Property
        Public ReadOnly Property MouseRow As Integer
            Get
                Return _mouseRow
            End Get
        End Property
        Public ReadOnly Property MouseCol As Integer
            Get
                Return _mouseCol
            End Get
        End Property

        Public Overloads Sub [Select](row As Integer, col As Integer)
            [Select](row, col, row, col)
        End Sub
        ''' <summary>
        ''' The show argument is ignored here, so the cell is always scrolled into view. In
        ''' C1FlexGrid, passing False selects the cell without scrolling.
        ''' </summary>
        Public Overloads Sub [Select](row As Integer, col As Integer, show As Boolean)
            [Select](row, col, row, col)
        End Sub
        Public Overloads Sub [Select](r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            [Select](r1, c1, r2, c2, True)
        End Sub
        Public Overloads Sub [Select](r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, show As Boolean)
            If r1 >= _rows.Count Then Throw New ArgumentOutOfRangeException("row")
            If c1 >= _cols.Count Then Throw New ArgumentOutOfRangeException("col")
            If r1 < 0 Then r1 = -1 : r2 = -1
            If c1 < 0 Then c1 = -1 : c2 = -1
            r2 = Math.Min(r2, _rows.Count - 1)
            c2 = Math.Min(c2, _cols.Count - 1)
            If r1 = _row AndAlso c1 = _col AndAlso r2 = _rowSel AndAlso c2 = _colSel Then Return
            If _editing Then FinishEditing(False)
            Dim oldRange = New CellRange(Me, _row, _col, _rowSel, _colSel)
            Dim newRange = New CellRange(Me, r1, c1, r2, c2)
            Dim cursorMoves = r1 <> _row OrElse c1 <> _col
            If cursorMoves Then
                Dim be = New RangeEventArgs(oldRange, newRange)
                RaiseEvent BeforeRowColChange(Me, be)
                If be.Cancel Then Return
            End If
            Dim bs = New RangeEventArgs(oldRange, newRange)
            RaiseEvent BeforeSelChange(Me, bs)
            If bs.Cancel Then Return
            _row = r1 : _col = c1 : _rowSel = r2 : _colSel = c2
            If Not _keepRowFlags Then SyncSelectedFlags()
            If show AndAlso _row >= 0 AndAlso _col >= 0 Then ShowCell(_row, _col)
            Invalidate()
            If cursorMoves Then RaiseEvent AfterRowColChange(Me, New RangeEventArgs(oldRange, newRange))
            RaiseEvent AfterSelChange(Me, New RangeEventArgs(oldRange, newRange))
        End Sub

        Private _keepRowFlags As Boolean

        ''' <summary>Marks as Selected the rows (or, in column modes, the columns) of the current selection.</summary>
        Private Sub SyncSelectedFlags()
            Dim columnMode = _selectionMode = SelectionModeEnum.Column OrElse _selectionMode = SelectionModeEnum.ColumnRange
            If columnMode Then
                For c = 0 To _cols.Count - 1
                    _cols(c).SelectedFlag = _col >= _cols.Fixed AndAlso c >= _cols.Fixed AndAlso c >= Math.Min(_col, _colSel) AndAlso c <= Math.Max(_col, _colSel)
                Next
            Else
                For r = 0 To _rows.Count - 1
                    _rows(r).SelectedFlag = _row >= _rows.Fixed AndAlso r >= _rows.Fixed AndAlso r >= Math.Min(_row, _rowSel) AndAlso r <= Math.Max(_row, _rowSel)
                Next
            End If
        End Sub

        Public Property TopRow As Integer
            Get
                Return _topRow
            End Get
            Set(value As Integer)
                _topRow = Math.Max(FixedRowCount(), Math.Min(value, MaxTopRow()))
                UpdateScrollBars()
                Invalidate()
            End Set
        End Property
        Public Property LeftCol As Integer
            Get
                Return _leftCol
            End Get
            Set(value As Integer)
                _leftCol = Math.Max(FixedColCount(), Math.Min(value, _cols.Count - 1))
                UpdateScrollBars()
                Invalidate()
            End Set
        End Property
        Public ReadOnly Property BottomRow As Integer
            Get
                Dim y = FixedHeight(), h = DataHeight(), last = _topRow
                For r = _topRow To _rows.Count - 1
                    y += _rows(r).HeightDisplay
                    last = r
                    If y >= h Then Exit For
                Next
                Return Math.Min(last, _rows.Count - 1)
            End Get
        End Property
        Public ReadOnly Property RightCol As Integer
            Get
                Dim x = FixedWidth(), w = DataWidth(), last = _leftCol
                For c = _leftCol To _cols.Count - 1
                    x += _cols(c).WidthDisplay
                    last = c
                    If x >= w Then Exit For
                Next
                Return Math.Min(last, _cols.Count - 1)
            End Get
        End Property

        ''' <summary>The control that edits the current cell, or Nothing when no cell is being edited.</summary>
        Public ReadOnly Property Editor As Control
            Get
                Return If(_editing, _editor, Nothing)
            End Get
        End Property
#End Region

#Region "Data"
        Private Sub CheckCell(row As Integer, col As Integer)
            If row < 0 OrElse row >= _rows.Count Then Throw New ArgumentOutOfRangeException("row", "Row index " & row & " is out of range.")
            If col < 0 OrElse col >= _cols.Count Then Throw New ArgumentOutOfRangeException("col", "Column index " & col & " is out of range.")
        End Sub

        Private Function ColIndex(colName As String) As Integer
            Dim i = _cols.IndexOf(colName)
            If i < 0 Then Throw New ArgumentException("Column '" & colName & "' not found.")
            Return i
        End Function

        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                Return GetData(row, col)
            End Get
            Set(value As Object)
                SetData(row, col, value)
            End Set
        End Property
        Default Public Property Item(row As Integer, colName As String) As Object
            Get
                Return GetData(row, ColIndex(colName))
            End Get
            Set(value As Object)
                SetData(row, ColIndex(colName), value)
            End Set
        End Property

        Public Function GetData(row As Integer, col As Integer) As Object
            CheckCell(row, col)
            Dim v As Object = Nothing
            _rows(row).Data.TryGetValue(_cols(col), v)
            Return v
        End Function
        Public Function GetData(row As Integer, colName As String) As Object
            Return GetData(row, ColIndex(colName))
        End Function

        Public Function SetData(row As Integer, col As Integer, value As Object) As Boolean
            Return SetData(row, col, value, True)
        End Function
        Public Function SetData(row As Integer, colName As String, value As Object) As Boolean
            Return SetData(row, ColIndex(colName), value, True)
        End Function
        Public Function SetData(rg As CellRange, value As Object) As Boolean
            rg.Data = value
            Return True
        End Function

        ''' <summary>Stores a value in a cell; with coerce it is converted to the cell's DataType first.
        ''' A value that can't be converted is kept as given and False is returned.</summary>
        Public Function SetData(row As Integer, col As Integer, value As Object, coerce As Boolean) As Boolean
            CheckCell(row, col)
            Dim ok = True
            If coerce AndAlso Not IsFixedCell(row, col) Then
                Dim t = CellDataType(row, col)
                Dim converted As Object = Nothing
                If t IsNot Nothing AndAlso TryConvert(value, t, converted) Then
                    value = converted
                ElseIf t IsNot Nothing Then
                    ok = False
                End If
            End If
            Dim r = _rows(row), c = _cols(col)
            If value Is Nothing Then r.Data.Remove(c) Else r.Data(c) = value
            If r.DataRowView IsNot Nothing AndAlso Not String.IsNullOrEmpty(c.Name) AndAlso r.DataRowView.DataView.Table.Columns.Contains(c.Name) Then
                Try
                    r.DataRowView(c.Name) = If(value, DBNull.Value)
                Catch ex As Exception
                End Try
            End If
            RefreshDisplay()
            Return ok
        End Function

        Friend Shared Function TryConvert(value As Object, t As Type, ByRef result As Object) As Boolean
            result = value
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return True
            Dim nt = Nullable.GetUnderlyingType(t)
            If nt IsNot Nothing Then t = nt
            If t Is GetType(Object) OrElse t.IsInstanceOfType(value) Then Return True
            Try
                If t Is GetType(String) Then
                    result = Convert.ToString(value, CultureInfo.CurrentCulture)
                    Return True
                End If
                Dim s = TryCast(value, String)
                If s IsNot Nothing Then
                    s = s.Trim()
                    If s.Length = 0 Then result = Nothing : Return True
                    If t Is GetType(Boolean) Then
                        Select Case s.ToUpperInvariant()
                            Case "TRUE", "1", "-1", "Y", "YES", "CHECKED" : result = True : Return True
                            Case "FALSE", "0", "N", "NO", "UNCHECKED" : result = False : Return True
                        End Select
                        Return False
                    End If
                    If t Is GetType(DateTime) Then
                        Dim d As DateTime
                        If DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then result = d : Return True
                        If DateTime.TryParseExact(s, {"dd/MM/yyyy", "d/M/yyyy", "dd-MM-yyyy", "d-M-yyyy", "dd.MM.yyyy", "dd/MM/yy", "yyyy-MM-dd", "dd-MMM-yyyy", "dd/MM/yyyy HH:mm:ss"},
                                                  CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then result = d : Return True
                        Return False
                    End If
                    If IsNumericType(t) Then
                        Dim dbl As Double
                        If Not Double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, dbl) Then Return False
                        If t Is GetType(Decimal) Then
                            result = Decimal.Parse(s, NumberStyles.Any, CultureInfo.CurrentCulture)
                        Else
                            If Not (t Is GetType(Double) OrElse t Is GetType(Single)) Then dbl = Math.Round(dbl)
                            result = Convert.ChangeType(dbl, t, CultureInfo.CurrentCulture)
                        End If
                        Return True
                    End If
                End If
                If t Is GetType(Boolean) AndAlso TypeOf value Is CheckEnum Then
                    result = (CType(value, CheckEnum) = CheckEnum.Checked OrElse CType(value, CheckEnum) = CheckEnum.TSChecked)
                    Return True
                End If
                If TypeOf value Is IConvertible Then
                    result = Convert.ChangeType(value, t, CultureInfo.CurrentCulture)
                    Return True
                End If
            Catch ex As Exception
            End Try
            Return False
        End Function

        Friend Shared Function IsNumericType(t As Type) As Boolean
            Select Case Type.GetTypeCode(t)
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.UInt16,
                     TypeCode.UInt32, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function

        Private Function IsFixedCell(row As Integer, col As Integer) As Boolean
            Return row < _rows.Fixed OrElse col < _cols.Fixed
        End Function

        Friend Function CellDataType(row As Integer, col As Integer) As Type
            Return CType(MergedValue(row, col, "DataType"), Type)
        End Function

        ''' <summary>The cell's value as shown: formatted with the cell's Format, empty for no value.</summary>
        Public Function GetDataDisplay(row As Integer, col As Integer) As String
            Dim v = GetData(row, col)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            If IsFixedCell(row, col) Then Return Convert.ToString(v, CultureInfo.CurrentCulture)
            Dim fmt = CStr(If(MergedValue(row, col, "Format"), ""))
            If fmt <> "" AndAlso TypeOf v Is IFormattable AndAlso Not TypeOf v Is String Then
                Try
                    Return CType(v, IFormattable).ToString(fmt, CultureInfo.CurrentCulture)
                Catch ex As FormatException
                End Try
            End If
            If TypeOf v Is DateTime AndAlso fmt = "" Then
                Dim d = CDate(v)
                Return If(d.TimeOfDay = TimeSpan.Zero, d.ToShortDateString(), d.ToString())
            End If
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function
        Public Function GetDataDisplay(row As Integer, colName As String) As String
            Return GetDataDisplay(row, ColIndex(colName))
        End Function

        Private Function CellInfoOf(row As Integer, col As Integer, create As Boolean) As CellInfo
            CheckCell(row, col)
            Dim r = _rows(row), c = _cols(col)
            Dim ci As CellInfo = Nothing
            If Not r.Cells.TryGetValue(c, ci) AndAlso create Then
                ci = New CellInfo()
                r.Cells(c) = ci
            End If
            Return ci
        End Function

        Public Function GetCellCheck(row As Integer, col As Integer) As CheckEnum
            If CellDataType(row, col) Is GetType(Boolean) Then
                Dim v = GetData(row, col)
                If v Is Nothing OrElse TypeOf v Is DBNull Then Return CheckEnum.Unchecked
                Dim b As Object = Nothing
                If TryConvert(v, GetType(Boolean), b) AndAlso b IsNot Nothing AndAlso CBool(b) Then Return CheckEnum.Checked
                Return CheckEnum.Unchecked
            End If
            Dim ci = CellInfoOf(row, col, False)
            Return If(ci Is Nothing, CheckEnum.None, ci.Check)
        End Function

        Public Sub SetCellCheck(row As Integer, col As Integer, check As CheckEnum)
            If CellDataType(row, col) Is GetType(Boolean) Then
                SetData(row, col, check = CheckEnum.Checked OrElse check = CheckEnum.TSChecked)
                Return
            End If
            CellInfoOf(row, col, True).Check = check
            RefreshDisplay()
        End Sub

        Public Function GetCellImage(row As Integer, col As Integer) As Image
            Dim ci = CellInfoOf(row, col, False)
            Return If(ci Is Nothing, Nothing, ci.Image)
        End Function
        Public Sub SetCellImage(row As Integer, col As Integer, image As Image)
            CellInfoOf(row, col, True).Image = image
            RefreshDisplay()
        End Sub

        Friend Function GetUserData(row As Integer, col As Integer) As Object
            Dim ci = CellInfoOf(row, col, False)
            Return If(ci Is Nothing, Nothing, ci.UserData)
        End Function
        Friend Sub SetUserData(row As Integer, col As Integer, value As Object)
            CellInfoOf(row, col, True).UserData = value
        End Sub
        Public Function GetUserData(row As Integer, col As Integer, dummy As Boolean) As Object
            Return GetUserData(row, col)
        End Function

        Public Function GetCellStyle(row As Integer, col As Integer) As CellStyle
            Dim ci = CellInfoOf(row, col, False)
            Return If(ci Is Nothing, Nothing, ci.Style)
        End Function
        Public Sub SetCellStyle(row As Integer, col As Integer, style As CellStyle)
            CellInfoOf(row, col, True).Style = style
            RefreshDisplay()
        End Sub
        Public Sub SetCellStyle(row As Integer, col As Integer, styleName As String)
            SetCellStyle(row, col, _styles(styleName))
        End Sub

        Friend Sub ClearCell(row As Integer, col As Integer, flags As ClearFlags)
            Dim r = _rows(row), c = _cols(col)
            If (flags And ClearFlags.Content) <> 0 Then r.Data.Remove(c)
            Dim ci As CellInfo = Nothing
            If r.Cells.TryGetValue(c, ci) Then
                If (flags And ClearFlags.Style) <> 0 Then ci.Style = Nothing : ci.Image = Nothing : ci.Check = CheckEnum.None
                If (flags And ClearFlags.UserData) <> 0 Then ci.UserData = Nothing
            End If
        End Sub

        ''' <summary>The style in effect for a cell: the grid style (Normal, Fixed or Subtotal), then the
        ''' column's, the row's and the cell's own styles.</summary>
        Public Function GetCellStyleDisplay(row As Integer, col As Integer) As CellStyle
            Dim s = New CellStyle(Me, "Display", Nothing)
            For Each src In StyleChain(row, col)
                If src IsNot Nothing Then
                    For Each kv In src.Values
                        s.Values(kv.Key) = kv.Value
                    Next
                End If
            Next
            Return s
        End Function

        Private Function StyleChain(row As Integer, col As Integer) As CellStyle()
            Dim r = _rows(row), c = _cols(col)
            Dim ci As CellInfo = Nothing
            r.Cells.TryGetValue(c, ci)
            Dim cellStyle = If(ci Is Nothing, Nothing, ci.Style)
            If IsFixedCell(row, col) Then
                Return {_styles.Normal, _styles.Fixed, c.OwnStyleFixed, r.OwnStyle, r.OwnStyleFixed, cellStyle}
            End If
            Dim baseStyle = _styles.Normal
            If r.IsNode Then baseStyle = _styles("Subtotal" & Math.Min(5, r.NodeLevel))
            Return {_styles.Normal, baseStyle, c.OwnStyle, r.OwnStyle, cellStyle}
        End Function

        Private Function MergedValue(row As Integer, col As Integer, key As String) As Object
            Dim chain = StyleChain(row, col)
            For i = chain.Length - 1 To 0 Step -1
                If chain(i) IsNot Nothing AndAlso chain(i).Values.ContainsKey(key) Then Return chain(i).Values(key)
            Next
            Return Nothing
        End Function

        Public Function GetCellRange(row As Integer, col As Integer) As CellRange
            Return New CellRange(Me, row, col, row, col)
        End Function
        Public Function GetCellRange(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As CellRange
            Return New CellRange(Me, r1, c1, r2, c2)
        End Function

        ''' <summary>Empties the grid's cells (Content), their styles (Style) or both.</summary>
        Public Sub Clear()
            Clear(ClearFlags.All)
        End Sub
        Public Sub Clear(flags As ClearFlags)
            For Each r In _rows.List
                If (flags And ClearFlags.Content) <> 0 Then r.Data.Clear()
                If (flags And ClearFlags.Style) <> 0 Then r.Cells.Clear() : r.OwnStyle = Nothing
                If (flags And ClearFlags.UserData) <> 0 Then r.UserData = Nothing
            Next
            RefreshDisplay()
        End Sub
        Public Sub Clear(flags As ClearFlags, row As Integer, col As Integer)
            ClearCell(row, col, flags)
            RefreshDisplay()
        End Sub
        Public Sub Clear(flags As ClearFlags, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            GetCellRange(r1, c1, r2, c2).Clear(flags)
            RefreshDisplay()
        End Sub
        Public Sub Clear(flags As ClearFlags, rg As CellRange)
            rg.Clear(flags)
            RefreshDisplay()
        End Sub

        ''' <summary>Filtering is not offered by this stand-in, so there is never a filter to clear.</summary>
        Public Sub ClearFilter()
        End Sub

        ''' <summary>Adds a row whose cells take the tab-separated parts of <paramref name="item"/>.</summary>
        Public Function AddItem(item As String) As GridRow
            Return AddItem(item, _rows.Count)
        End Function
        Public Function AddItem(item As String, index As Integer) As GridRow
            Dim r = _rows.Insert(index)
            Dim parts = If(item, "").Split(ChrW(9))
            Dim ri = r.Index
            For i = 0 To Math.Min(parts.Length, _cols.Count) - 1
                SetData(ri, i, parts(i))
            Next
            Return r
        End Function
        Public Function AddItem(items As Object()) As GridRow
            Dim r = _rows.Add()
            Dim ri = r.Index
            For i = 0 To Math.Min(items.Length, _cols.Count) - 1
                SetData(ri, i, items(i))
            Next
            Return r
        End Function
        Public Sub RemoveItem()
            If _rows.Count > _rows.Fixed Then _rows.Remove(_rows.Count - 1)
        End Sub
        Public Sub RemoveItem(index As Integer)
            _rows.Remove(index)
        End Sub

        ''' <summary>Finds the first row at or after rowStart whose cell in col holds the text (whole or as a start).</summary>
        Public Function FindRow(strFind As String, rowStart As Integer, col As Integer, caseSensitive As Boolean, fullMatch As Boolean, wrap As Boolean) As Integer
            If strFind Is Nothing OrElse col < 0 OrElse col >= _cols.Count Then Return -1
            Dim cmp = If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim n = _rows.Count
            If rowStart < 0 Then rowStart = 0
            For k = 0 To n - 1
                Dim r = rowStart + k
                If r >= n Then
                    If Not wrap Then Exit For
                    r -= n
                    If r >= rowStart Then Exit For
                End If
                Dim text = GetDataDisplay(r, col)
                If fullMatch Then
                    If String.Equals(text, strFind, cmp) Then Return r
                Else
                    If text.StartsWith(strFind, cmp) Then Return r
                End If
            Next
            Return -1
        End Function
        Public Function FindRow(objFind As Object, rowStart As Integer, col As Integer, wrap As Boolean) As Integer
            If objFind Is Nothing Then Return -1
            If TypeOf objFind Is String Then Return FindRow(CStr(objFind), rowStart, col, False, True, wrap)
            Dim n = _rows.Count
            For k = 0 To n - 1
                Dim r = Math.Max(0, rowStart) + k
                If r >= n Then
                    If Not wrap Then Exit For
                    r -= n
                End If
                If Object.Equals(GetData(r, col), objFind) Then Return r
            Next
            Return -1
        End Function

        ''' <summary>Sorts the scrollable rows by the values of one or more columns.</summary>
        Public Sub Sort(flags As SortFlags, col As Integer)
            Sort(flags, col, col)
        End Sub
        Public Sub Sort(flags As SortFlags, col1 As Integer, col2 As Integer)
            If _editing Then FinishEditing(False)
            Dim first = _rows.Fixed
            If first >= _rows.Count Then Return
            Dim keep = If(_row >= 0 AndAlso _row < _rows.Count, _rows(_row), Nothing)
            Dim lo = Math.Min(col1, col2), hi = Math.Max(col1, col2)
            Dim desc = (flags And SortFlags.Descending) <> 0
            Dim body = _rows.List.GetRange(first, _rows.Count - first)
            Dim indexed = body.Select(Function(r, i) New With {.Row = r, .Pos = i}).ToList()
            indexed.Sort(Function(a, b)
                             For c = lo To hi
                                 Dim x = CompareCells(a.Row, b.Row, _cols(c), flags)
                                 If x <> 0 Then Return If(desc, -x, x)
                             Next
                             Return a.Pos.CompareTo(b.Pos)
                         End Function)
            _rows.List.RemoveRange(first, body.Count)
            _rows.List.InsertRange(first, indexed.Select(Function(a) a.Row))
            If keep IsNot Nothing Then _row = _rows.IndexOf(keep) : _rowSel = _row
            LayoutChanged()
            RaiseEvent AfterSort(Me, EventArgs.Empty)
        End Sub
        Public Sub Sort(flags As SortFlags, colName As String)
            Sort(flags, ColIndex(colName))
        End Sub

        Private Function CompareCells(a As GridRow, b As GridRow, c As GridColumn, flags As SortFlags) As Integer
            Dim va As Object = Nothing, vb As Object = Nothing
            a.Data.TryGetValue(c, va)
            b.Data.TryGetValue(c, vb)
            If TypeOf va Is DBNull Then va = Nothing
            If TypeOf vb Is DBNull Then vb = Nothing
            If va Is Nothing AndAlso vb Is Nothing Then Return 0
            If va Is Nothing Then Return -1
            If vb Is Nothing Then Return 1
            If va.GetType() Is vb.GetType() AndAlso TypeOf va Is IComparable AndAlso Not TypeOf va Is String Then
                Return CType(va, IComparable).CompareTo(vb)
            End If
            Dim ignoreCase = (flags And SortFlags.IgnoreCase) <> 0
            Return String.Compare(Convert.ToString(va), Convert.ToString(vb), ignoreCase, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>Groups the scrollable rows on the columns groupFrom..groupTo and puts a node row above
        ''' (or below) each group, with the caption and the aggregate of column totalOn.</summary>
        Public Sub Subtotal(func As AggregateEnum, level As Integer, groupFrom As Integer, groupTo As Integer, totalOn As Integer, caption As String)
            If func = AggregateEnum.Clear Then
                For i = _rows.Count - 1 To _rows.Fixed Step -1
                    If _rows(i).IsNode Then _rows.List.RemoveAt(i)
                Next
                LayoutChanged()
                Return
            End If
            Dim captionCol = If(_tree.Column >= 0, _tree.Column, Math.Max(groupFrom, 0))
            Dim i0 = _rows.Fixed
            Dim groups As New List(Of List(Of GridRow))
            Dim keys As New List(Of String)
            Dim current As List(Of GridRow) = Nothing
            Dim currentKey As String = Nothing
            For i = i0 To _rows.Count - 1
                Dim r = _rows(i)
                If r.IsNode Then Continue For
                Dim key = ""
                For c = Math.Max(0, groupFrom) To Math.Max(groupFrom, groupTo)
                    key &= GetDataDisplay(i, c) & ChrW(0)
                Next
                If current Is Nothing OrElse key <> currentKey Then
                    current = New List(Of GridRow)
                    groups.Add(current)
                    keys.Add(GetDataDisplay(i, Math.Max(0, groupFrom)))
                    currentKey = key
                End If
                current.Add(r)
            Next
            Dim rebuilt As New List(Of GridRow)(_rows.List.GetRange(0, i0))
            For g = 0 To groups.Count - 1
                Dim node = New GridRow With {.Grid = Me, .NodeLevel = Math.Max(0, level)}
                node.AllowEditing = False
                Dim text = If(String.IsNullOrEmpty(caption), keys(g), String.Format(caption, keys(g)))
                node.Data(_cols(captionCol)) = text
                Dim agg = Aggregate(func, groups(g), totalOn)
                If agg IsNot Nothing AndAlso totalOn >= 0 AndAlso totalOn <> captionCol Then node.Data(_cols(totalOn)) = agg
                If SubtotalPosition = SubtotalPositionEnum.AboveData Then rebuilt.Add(node)
                rebuilt.AddRange(groups(g))
                If SubtotalPosition = SubtotalPositionEnum.BelowData Then rebuilt.Add(node)
            Next
            For Each r In _rows.List.Skip(i0)
                If r.IsNode AndAlso Not rebuilt.Contains(r) Then rebuilt.Add(r)
            Next
            _rows.List.Clear()
            _rows.List.AddRange(rebuilt)
            LayoutChanged()
        End Sub
        Public Sub Subtotal(func As AggregateEnum, level As Integer, groupOn As Integer, totalOn As Integer, caption As String)
            Subtotal(func, level, groupOn, groupOn, totalOn, caption)
        End Sub
        Public Sub Subtotal(func As AggregateEnum)
            Subtotal(func, 0, -1, -1, -1, "")
        End Sub

        ''' <summary>
        ''' Only Count, Sum, Average, Max and Min are computed. Any other function gives Nothing, so
        ''' the node row gets no total. C1FlexGrid also computes the statistical aggregates, such as
        ''' standard deviation and variance.
        ''' </summary>
        Private Function Aggregate(func As AggregateEnum, rows As List(Of GridRow), col As Integer) As Object
            If col < 0 OrElse col >= _cols.Count Then Return Nothing
            Dim c = _cols(col)
            Dim nums As New List(Of Double)
            For Each r In rows
                Dim v As Object = Nothing
                If r.Data.TryGetValue(c, v) AndAlso v IsNot Nothing AndAlso Not TypeOf v Is DBNull Then
                    Dim d As Double
                    If Double.TryParse(Convert.ToString(v, CultureInfo.CurrentCulture), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then nums.Add(d)
                End If
            Next
            Select Case func
                Case AggregateEnum.Count : Return rows.Count
                Case AggregateEnum.Sum : Return nums.Sum()
                Case AggregateEnum.Average : Return If(nums.Count = 0, 0, nums.Average())
                Case AggregateEnum.Max : Return If(nums.Count = 0, 0, nums.Max())
                Case AggregateEnum.Min : Return If(nums.Count = 0, 0, nums.Min())
            End Select
            Return Nothing
        End Function

        ''' <summary>Binds the grid to a DataTable or DataView: one column per data column, one row per record.
        ''' Edits made in the grid are written back to the records.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                BindData()
            End Set
        End Property

        Friend ReadOnly Property IsBound As Boolean
            Get
                Return _dataView IsNot Nothing
            End Get
        End Property

        ''' <summary>Fixed rows or columns added (+) or dropped (-) in front of a bound grid's data: the
        ''' cursor and the scroll position stay on the same data.</summary>
        Friend Sub ShiftFront(rows As Boolean, delta As Integer)
            If rows Then
                If _row >= 0 Then _row = Math.Max(0, _row + delta) : _rowSel = Math.Max(0, _rowSel + delta)
                _topRow = Math.Max(0, _topRow + delta)
            Else
                If _col >= 0 Then _col = Math.Max(0, _col + delta) : _colSel = Math.Max(0, _colSel + delta)
                _leftCol = Math.Max(0, _leftCol + delta)
            End If
        End Sub

        ''' <summary>The header row shows the captions of the bound fields.</summary>
        Friend Sub ShowBoundCaptions()
            If _dataView Is Nothing Then Return
            For Each c As Column In _cols
                If c.Name <> "" AndAlso _dataView.Table.Columns.Contains(c.Name) Then c.Caption = _dataView.Table.Columns(c.Name).Caption
            Next
        End Sub

        ''' <summary>
        ''' Only a DataTable, a DataView, a DataSet or a BindingSource over a DataView is bound. Any
        ''' other source, such as a list of objects, leaves just the fixed rows, whereas C1FlexGrid
        ''' binds any IList or IListSource. The records are copied into grid rows once, here.
        ''' Records added, removed or changed in the source afterwards don't show until DataSource
        ''' is set again, while C1FlexGrid follows the source's change notifications.
        ''' </summary>
        Private Sub BindData()
            If _editing Then FinishEditing(True)
            Dim dv As DataView = Nothing
            If TypeOf _dataSource Is DataTable Then
                dv = CType(_dataSource, DataTable).DefaultView
            ElseIf TypeOf _dataSource Is DataView Then
                dv = CType(_dataSource, DataView)
            ElseIf TypeOf _dataSource Is DataSet AndAlso CType(_dataSource, DataSet).Tables.Count > 0 Then
                Dim ds = CType(_dataSource, DataSet)
                dv = If(DataMember <> "" AndAlso ds.Tables.Contains(DataMember), ds.Tables(DataMember), ds.Tables(0)).DefaultView
            ElseIf TypeOf _dataSource Is BindingSource Then
                Dim bs = CType(_dataSource, BindingSource)
                dv = TryCast(bs.List, DataView)
            End If
            _dataView = dv
            Dim fixedRows = _rows.Fixed
            If dv Is Nothing Then
                _rows.Count = fixedRows
                Return
            End If
            Dim fixedCols = _cols.Fixed
            If AutoGenerateColumns Then
                _cols.Count = fixedCols + dv.Table.Columns.Count
                For i = 0 To dv.Table.Columns.Count - 1
                    Dim dc = dv.Table.Columns(i)
                    Dim c = _cols(fixedCols + i)
                    c.Name = dc.ColumnName
                    c.DataType = dc.DataType
                    c.Caption = dc.Caption
                Next
            End If
            _rows.List.RemoveRange(fixedRows, _rows.List.Count - fixedRows)
            For Each drv As DataRowView In dv
                Dim r = New GridRow With {.Grid = Me, .DataRowView = drv}
                For ci = fixedCols To _cols.Count - 1
                    Dim c = _cols(ci)
                    If c.Name <> "" AndAlso dv.Table.Columns.Contains(c.Name) Then
                        Dim v = drv(c.Name)
                        If v IsNot Nothing AndAlso Not TypeOf v Is DBNull Then r.Data(c) = v
                    End If
                Next
                _rows.List.Add(r)
            Next
            _row = If(_rows.Count > fixedRows, fixedRows, -1) : _rowSel = _row
            _col = If(_cols.Count > fixedCols, fixedCols, -1) : _colSel = _col
            _topRow = FixedRowCount()
            SyncSelectedFlags()
            LayoutChanged()
        End Sub
#End Region

#Region "Layout"
        Friend Sub RefreshDisplay()
            If _redraw Then Invalidate()
        End Sub

        Friend Sub LayoutChanged()
            If Not _redraw Then Return
            UpdateScrollBars()
            Invalidate()
            If _editing Then PositionEditor()
        End Sub

        Friend Sub RowsChanged()
            If _row >= _rows.Count Then _row = If(_rows.Count > _rows.Fixed, _rows.Count - 1, -1)
            If _rowSel >= _rows.Count OrElse _row < 0 Then _rowSel = _row
            ' Rows added to a grid without any: the cursor goes to the first of them.
            If _row < _rows.Fixed AndAlso _rows.Count > _rows.Fixed Then _row = _rows.Fixed : _rowSel = _row
            If _row >= 0 AndAlso _col < 0 AndAlso _cols.Count > _cols.Fixed Then _col = _cols.Fixed : _colSel = _col
            If _topRow > _rows.Count - 1 Then _topRow = Math.Max(FixedRowCount(), _rows.Count - 1)
            If _topRow < FixedRowCount() Then _topRow = FixedRowCount()
            If _editing AndAlso (_editRow >= _rows.Count) Then CancelEditing()
            LayoutChanged()
        End Sub

        Friend Sub ColsChanged()
            If _col >= _cols.Count Then _col = _cols.Count - 1
            If _colSel >= _cols.Count Then _colSel = _cols.Count - 1
            If _leftCol > _cols.Count - 1 Then _leftCol = Math.Max(FixedColCount(), _cols.Count - 1)
            If _leftCol < FixedColCount() Then _leftCol = FixedColCount()
            If _editing AndAlso _editCol >= _cols.Count Then CancelEditing()
            LayoutChanged()
        End Sub

        Private Function FixedRowCount() As Integer
            Return Math.Min(_rows.Fixed + _rows.Frozen, _rows.Count)
        End Function
        Private Function FixedColCount() As Integer
            Return Math.Min(_cols.Fixed + _cols.Frozen, _cols.Count)
        End Function
        Private Function FixedHeight() As Integer
            Dim h = 0
            For r = 0 To FixedRowCount() - 1
                h += _rows(r).HeightDisplay
            Next
            Return h
        End Function
        Private Function FixedWidth() As Integer
            Dim w = 0
            For c = 0 To FixedColCount() - 1
                w += _cols(c).WidthDisplay
            Next
            Return w
        End Function
        Private Function DataHeight() As Integer
            Return ClientSize.Height - 2 * BorderWidth - If(_hsb.Visible, _hsb.Height, 0)
        End Function
        Private Function DataWidth() As Integer
            Return ClientSize.Width - 2 * BorderWidth - If(_vsb.Visible, _vsb.Width, 0)
        End Function

        Friend Function GetRowTop(row As Integer) As Integer
            Dim y = BorderWidth
            Dim frc = FixedRowCount()
            If row < frc Then
                For r = 0 To row - 1
                    y += _rows(r).HeightDisplay
                Next
                Return y
            End If
            y += FixedHeight()
            If row >= _topRow Then
                For r = _topRow To row - 1
                    y += _rows(r).HeightDisplay
                Next
            Else
                For r = row To _topRow - 1
                    y -= _rows(r).HeightDisplay
                Next
            End If
            Return y
        End Function

        Friend Function GetColLeft(col As Integer) As Integer
            Dim x = BorderWidth
            Dim fcc = FixedColCount()
            If col < fcc Then
                For c = 0 To col - 1
                    x += _cols(c).WidthDisplay
                Next
                Return x
            End If
            x += FixedWidth()
            If col >= _leftCol Then
                For c = _leftCol To col - 1
                    x += _cols(c).WidthDisplay
                Next
            Else
                For c = col To _leftCol - 1
                    x -= _cols(c).WidthDisplay
                Next
            End If
            Return x
        End Function

        Public Function GetCellRect(row As Integer, col As Integer) As Rectangle
            Return GetCellRect(row, col, False)
        End Function
        Public Function GetCellRect(row As Integer, col As Integer, show As Boolean) As Rectangle
            CheckCell(row, col)
            If show Then ShowCell(row, col)
            Return New Rectangle(GetColLeft(col), GetRowTop(row), _cols(col).WidthDisplay, _rows(row).HeightDisplay)
        End Function

        ''' <summary>Scrolls so that the cell is in view.</summary>
        Public Sub ShowCell(row As Integer, col As Integer)
            If row >= FixedRowCount() AndAlso row < _rows.Count Then
                If row < _topRow Then
                    _topRow = row
                Else
                    Dim avail = DataHeight() - FixedHeight()
                    Dim h = 0
                    For r = _topRow To row
                        h += _rows(r).HeightDisplay
                    Next
                    While h > avail AndAlso _topRow < row
                        h -= _rows(_topRow).HeightDisplay
                        _topRow += 1
                    End While
                End If
            End If
            If col >= FixedColCount() AndAlso col < _cols.Count Then
                If col < _leftCol Then
                    _leftCol = col
                Else
                    Dim avail = DataWidth() - FixedWidth()
                    Dim w = 0
                    For c = _leftCol To col
                        w += _cols(c).WidthDisplay
                    Next
                    While w > avail AndAlso _leftCol < col
                        w -= _cols(_leftCol).WidthDisplay
                        _leftCol += 1
                    End While
                End If
            End If
            UpdateScrollBars()
            Invalidate()
        End Sub

        Private Function MaxTopRow() As Integer
            Dim frc = FixedRowCount()
            Dim avail = DataHeight() - FixedHeight()
            Dim h = 0
            Dim r = _rows.Count - 1
            While r >= frc
                h += _rows(r).HeightDisplay
                If h > avail Then Return Math.Min(r + 1, _rows.Count - 1)
                r -= 1
            End While
            Return frc
        End Function
        Private Function MaxLeftCol() As Integer
            Dim fcc = FixedColCount()
            Dim avail = DataWidth() - FixedWidth()
            Dim w = 0
            Dim c = _cols.Count - 1
            While c >= fcc
                w += _cols(c).WidthDisplay
                If w > avail Then Return Math.Min(c + 1, _cols.Count - 1)
                c -= 1
            End While
            Return fcc
        End Function

        Private Sub UpdateScrollBars()
            If _inScrollUpdate OrElse _rows Is Nothing OrElse _cols Is Nothing Then Return
            _inScrollUpdate = True
            Try
                Dim totalH = 0, totalW = 0
                For Each r In _rows.List
                    totalH += r.HeightDisplay
                Next
                For Each c In _cols.List
                    totalW += c.WidthDisplay
                Next
                Dim availH = ClientSize.Height - 2 * BorderWidth
                Dim availW = ClientSize.Width - 2 * BorderWidth
                Dim needV = (_scrollBars And ScrollBars.Vertical) <> 0 AndAlso totalH > availH
                Dim needH = (_scrollBars And ScrollBars.Horizontal) <> 0 AndAlso totalW > availW - If(needV, _vsb.Width, 0)
                If needH AndAlso Not needV Then needV = (_scrollBars And ScrollBars.Vertical) <> 0 AndAlso totalH > availH - _hsb.Height
                _vsb.Visible = needV
                _hsb.Visible = needH
                _vsb.SetBounds(ClientSize.Width - BorderWidth - _vsb.Width, BorderWidth, _vsb.Width, Math.Max(0, availH - If(needH, _hsb.Height, 0)))
                _hsb.SetBounds(BorderWidth, ClientSize.Height - BorderWidth - _hsb.Height, Math.Max(0, availW - If(needV, _vsb.Width, 0)), _hsb.Height)
                Dim frc = FixedRowCount(), fcc = FixedColCount()
                Dim maxTop = MaxTopRow(), maxLeft = MaxLeftCol()
                If Not needV Then _topRow = frc
                If Not needH Then _leftCol = fcc
                _topRow = Math.Max(frc, Math.Min(_topRow, maxTop))
                _leftCol = Math.Max(fcc, Math.Min(_leftCol, maxLeft))
                If needV Then
                    _vsb.Minimum = frc
                    _vsb.LargeChange = Math.Max(1, (DataHeight() - FixedHeight()) \ Math.Max(1, _rows.DefaultSize))
                    _vsb.SmallChange = 1
                    _vsb.Maximum = Math.Max(frc, maxTop + _vsb.LargeChange - 1)
                    _vsb.Value = Math.Max(_vsb.Minimum, Math.Min(_topRow, _vsb.Maximum))
                End If
                If needH Then
                    _hsb.Minimum = fcc
                    _hsb.LargeChange = 1
                    _hsb.SmallChange = 1
                    _hsb.Maximum = Math.Max(fcc, maxLeft)
                    _hsb.Value = Math.Max(_hsb.Minimum, Math.Min(_leftCol, _hsb.Maximum))
                End If
            Finally
                _inScrollUpdate = False
            End Try
        End Sub

        Private Sub OnScrollBarValueChanged(sender As Object, e As EventArgs)
            If _inScrollUpdate Then Return
            If sender Is _vsb Then _topRow = _vsb.Value Else _leftCol = _hsb.Value
            If _editing Then FinishEditing(False)
            Invalidate()
            RaiseEvent AfterScroll(Me, New RangeEventArgs(Nothing, Nothing))
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            UpdateScrollBars()
            If _editing Then PositionEditor()
        End Sub

        ''' <summary>
        ''' This stub scrolls a fixed three rows per wheel notch and ignores the size of the wheel
        ''' delta.
        ''' </summary>
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If _vsb.Visible Then TopRow = _topRow - Math.Sign(e.Delta) * 3
        End Sub

        ''' <summary>The cell under a point of the control, or -1 for row or column when there is none.</summary>
        Public Function HitTestCell(pt As Point) As Point
            Dim rowHit = -1, colHit = -1
            For Each r In VisibleRows()
                Dim top = GetRowTop(r), h = _rows(r).HeightDisplay
                If pt.Y >= top AndAlso pt.Y < top + h Then rowHit = r : Exit For
            Next
            For Each c In VisibleCols()
                Dim left = GetColLeft(c), w = _cols(c).WidthDisplay
                If pt.X >= left AndAlso pt.X < left + w Then colHit = c : Exit For
            Next
            Return New Point(colHit, rowHit)
        End Function

        Private Iterator Function VisibleRows() As IEnumerable(Of Integer)
            Dim frc = FixedRowCount()
            For r = 0 To frc - 1
                If _rows(r).Visible Then Yield r
            Next
            Dim y = BorderWidth + FixedHeight(), bottom = DataHeight() + BorderWidth
            For r = _topRow To _rows.Count - 1
                If y >= bottom Then Exit For
                If _rows(r).Visible Then
                    Yield r
                    y += _rows(r).HeightDisplay
                End If
            Next
        End Function

        Private Iterator Function VisibleCols() As IEnumerable(Of Integer)
            Dim fcc = FixedColCount()
            For c = 0 To fcc - 1
                If _cols(c).Visible Then Yield c
            Next
            Dim x = BorderWidth + FixedWidth(), right = DataWidth() + BorderWidth
            For c = _leftCol To _cols.Count - 1
                If x >= right Then Exit For
                If _cols(c).Visible Then
                    Yield c
                    x += _cols(c).WidthDisplay
                End If
            Next
        End Function

        Public Sub AutoSizeCols()
            For c = 0 To _cols.Count - 1
                AutoSizeCol(c)
            Next
        End Sub
        Public Sub AutoSizeCol(col As Integer)
            Using g = CreateGraphics()
                Dim w = 10
                For r = 0 To _rows.Count - 1
                    If Not _rows(r).Visible Then Continue For
                    Dim st = GetCellStyleDisplay(r, col)
                    w = Math.Max(w, TextRenderer.MeasureText(g, GetDataDisplay(r, col), st.Font).Width + 8)
                Next
                _cols(col).Width = w
            End Using
        End Sub
        Public Sub AutoSizeRows()
            For r = 0 To _rows.Count - 1
                AutoSizeRow(r)
            Next
        End Sub
        Public Sub AutoSizeRow(row As Integer)
            Using g = CreateGraphics()
                Dim h = _rows.DefaultSize
                For c = 0 To _cols.Count - 1
                    If Not _cols(c).Visible Then Continue For
                    Dim st = GetCellStyleDisplay(row, c)
                    Dim flags = TextFormatFlags.Left
                    If st.WordWrap Then flags = flags Or TextFormatFlags.WordBreak
                    Dim sz = TextRenderer.MeasureText(g, GetDataDisplay(row, c), st.Font, New Size(Math.Max(1, _cols(c).WidthDisplay - 4), 0), flags)
                    h = Math.Max(h, sz.Height + 4)
                Next
                _rows(row).Height = h
            End Using
        End Sub

        Friend Function SelectedRowList() As List(Of GridRow)
            Return _rows.List.Where(Function(r) r.Selected).ToList()
        End Function

        Friend Function SelectedColList() As List(Of GridColumn)
            Return _cols.List.Where(Function(c) c.Selected).ToList()
        End Function

        Private Function IsCellSelected(row As Integer, col As Integer) As Boolean
            If row < _rows.Fixed OrElse col < _cols.Fixed OrElse _row < 0 Then Return False
            Select Case _selectionMode
                Case SelectionModeEnum.ListBox, SelectionModeEnum.Row, SelectionModeEnum.RowRange
                    Return _rows(row).Selected
                Case SelectionModeEnum.Column, SelectionModeEnum.ColumnRange
                    Return _cols(col).Selected
                Case SelectionModeEnum.Cell
                    Return row = _row AndAlso col = _col
                Case Else
                    Return row >= Math.Min(_row, _rowSel) AndAlso row <= Math.Max(_row, _rowSel) AndAlso
                           col >= Math.Min(_col, _colSel) AndAlso col <= Math.Max(_col, _colSel)
            End Select
        End Function
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(_styles.EmptyArea.BackColor)
            If _rows.Count > 0 AndAlso _cols.Count > 0 Then
                Dim clip = New Rectangle(BorderWidth, BorderWidth, Math.Max(0, DataWidth()), Math.Max(0, DataHeight()))
                g.SetClip(clip)
                Dim rows = VisibleRows().ToList()
                Dim cols = VisibleCols().ToList()
                For Each r In rows
                    Dim top = GetRowTop(r), h = _rows(r).HeightDisplay
                    For Each c In cols
                        Dim rc = New Rectangle(GetColLeft(c), top, _cols(c).WidthDisplay, h)
                        DrawCell(g, r, c, rc)
                    Next
                Next
                g.ResetClip()
            End If
            If BorderStyle <> Util.BaseControls.BorderStyleEnum.None Then
                ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawCell(g As Graphics, row As Integer, col As Integer, rc As Rectangle)
            Dim st = GetCellStyleDisplay(row, col)
            Dim fixedCell = IsFixedCell(row, col)
            Dim back = st.BackColor, fore = st.ForeColor
            Dim isCursor = (row = _row AndAlso col = _col)
            If Not fixedCell AndAlso IsCellSelected(row, col) AndAlso Not (isCursor AndAlso _selectionMode = SelectionModeEnum.Default) Then
                back = _styles.Highlight.BackColor
                fore = _styles.Highlight.ForeColor
            End If
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using
            Dim inner = Rectangle.Inflate(rc, -2, -1)
            ' check box
            Dim chk = If(fixedCell, CheckEnum.None, GetCellCheck(row, col))
            Dim dt = If(fixedCell, Nothing, CellDataType(row, col))
            If chk <> CheckEnum.None OrElse dt Is GetType(Boolean) Then
                Dim box = New Rectangle(inner.X + Math.Max(0, (inner.Width - 13) \ 2), inner.Y + Math.Max(0, (inner.Height - 13) \ 2), 13, 13)
                If dt IsNot GetType(Boolean) Then box.X = inner.X
                ControlPaint.DrawCheckBox(g, box, If(chk = CheckEnum.Checked OrElse chk = CheckEnum.TSChecked, ButtonState.Checked Or ButtonState.Flat, ButtonState.Normal Or ButtonState.Flat))
                If dt Is GetType(Boolean) Then GoTo Borders
                inner.X += 16 : inner.Width -= 16
            End If
            ' image
            Dim img = GetCellImage(row, col)
            If img IsNot Nothing Then
                Dim ix = inner.X
                If st.ImageAlign = ImageAlignEnum.CenterCenter OrElse st.ImageAlign = ImageAlignEnum.CenterTop OrElse st.ImageAlign = ImageAlignEnum.CenterBottom Then ix = inner.X + (inner.Width - img.Width) \ 2
                If st.ImageAlign >= ImageAlignEnum.RightTop AndAlso st.ImageAlign <= ImageAlignEnum.RightBottom Then ix = inner.Right - img.Width
                g.DrawImage(img, New Rectangle(ix, inner.Y + (inner.Height - Math.Min(img.Height, inner.Height)) \ 2, Math.Min(img.Width, inner.Width), Math.Min(img.Height, inner.Height)))
                If st.ImageAlign = ImageAlignEnum.LeftCenter OrElse st.ImageAlign = ImageAlignEnum.LeftTop OrElse st.ImageAlign = ImageAlignEnum.LeftBottom Then
                    inner.X += img.Width + 2 : inner.Width -= img.Width + 2
                End If
            End If
            ' text
            Dim text = GetDataDisplay(row, col)
            If text.Length > 0 AndAlso Not (_editing AndAlso row = _editRow AndAlso col = _editCol) Then
                Dim flags = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
                flags = flags Or AlignFlags(st.TextAlign, GetData(row, col))
                If st.WordWrap Then flags = flags Or TextFormatFlags.WordBreak Else flags = flags Or TextFormatFlags.SingleLine
                TextRenderer.DrawText(g, text, st.Font, inner, fore, flags)
            End If
Borders:
            ' cell button
            If (isCursor OrElse ShowButtons = ShowButtonsEnum.Always) AndAlso Not fixedCell AndAlso HasCellButton(row, col) Then
                Dim btn = New Rectangle(rc.Right - 16, rc.Y + 1, 15, rc.Height - 2)
                ControlPaint.DrawButton(g, btn, ButtonState.Normal)
                TextRenderer.DrawText(g, If(IsEllipsisList(CStr(If(MergedValue(row, col, "ComboList"), ""))), "...", "v"), Font, btn, SystemColors.ControlText,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
            End If
            Dim dir = st.Border.Direction
            Using p As New Pen(If(fixedCell, SystemColors.ControlDark, st.Border.Color))
                If st.Border.Style <> BorderStyleEnum.None Then
                    If dir = BorderDirEnum.Both OrElse dir = BorderDirEnum.Vertical Then g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                    If dir = BorderDirEnum.Both OrElse dir = BorderDirEnum.Horizontal Then g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                End If
            End Using
            If isCursor AndAlso Not fixedCell AndAlso FocusRect <> FocusRectEnum.None AndAlso _selectionMode <> SelectionModeEnum.Row AndAlso _selectionMode <> SelectionModeEnum.ListBox Then
                Using p As New Pen(SystemColors.WindowText, If(FocusRect = FocusRectEnum.Heavy, 2, 1))
                    g.DrawRectangle(p, rc.X, rc.Y, rc.Width - 2, rc.Height - 2)
                End Using
            End If
        End Sub

        Private Shared Function AlignFlags(a As TextAlignEnum, value As Object) As TextFormatFlags
            Dim h As TextFormatFlags
            Select Case a
                Case TextAlignEnum.LeftTop, TextAlignEnum.LeftCenter, TextAlignEnum.LeftBottom : h = TextFormatFlags.Left
                Case TextAlignEnum.CenterTop, TextAlignEnum.CenterCenter, TextAlignEnum.CenterBottom : h = TextFormatFlags.HorizontalCenter
                Case TextAlignEnum.RightTop, TextAlignEnum.RightCenter, TextAlignEnum.RightBottom : h = TextFormatFlags.Right
                Case Else
                    h = If(value IsNot Nothing AndAlso IsNumericType(value.GetType()), TextFormatFlags.Right, TextFormatFlags.Left)
            End Select
            Dim v As TextFormatFlags
            Select Case a
                Case TextAlignEnum.LeftTop, TextAlignEnum.CenterTop, TextAlignEnum.RightTop, TextAlignEnum.GeneralTop : v = TextFormatFlags.Top
                Case TextAlignEnum.LeftBottom, TextAlignEnum.CenterBottom, TextAlignEnum.RightBottom, TextAlignEnum.GeneralBottom : v = TextFormatFlags.Bottom
                Case Else : v = TextFormatFlags.VerticalCenter
            End Select
            Return h Or v
        End Function
#End Region

#Region "Editing"
        Private Function CanEdit(row As Integer, col As Integer) As Boolean
            If Not AllowEditing OrElse Not Enabled Then Return False
            If row < _rows.Fixed OrElse col < _cols.Fixed OrElse row >= _rows.Count OrElse col >= _cols.Count Then Return False
            Return _rows(row).AllowEditing AndAlso _cols(col).AllowEditing AndAlso Not _rows(row).IsNode
        End Function

        Private Function IsCheckCell(row As Integer, col As Integer) As Boolean
            Return CellDataType(row, col) Is GetType(Boolean) OrElse GetCellCheck(row, col) <> CheckEnum.None
        End Function

        Private Shared Function IsEllipsisList(list As String) As Boolean
            Return list = "..." OrElse list = "|..."
        End Function

        Private Function HasCellButton(row As Integer, col As Integer) As Boolean
            Dim list = CStr(If(MergedValue(row, col, "ComboList"), ""))
            Return list <> "" AndAlso ShowButtons <> ShowButtonsEnum.WhenEditing
        End Function

        ''' <summary>Puts the cell into edit mode: BeforeEdit (may cancel), StartEdit, then the editor is shown.</summary>
        Public Function StartEditing() As Boolean
            Return StartEditing(_row, _col)
        End Function
        Public Function StartEditing(row As Integer, col As Integer) As Boolean
            Return BeginEdit(row, col, Nothing, False)
        End Function
        Public Function StartEditing(row As Integer, col As Integer, key As Char) As Boolean
            Return BeginEdit(row, col, key, False)
        End Function

        Private Function BeginEdit(row As Integer, col As Integer, key As Char?, dropDown As Boolean) As Boolean
            If _editing Then FinishEditing(False)
            If row < 0 OrElse col < 0 OrElse Not CanEdit(row, col) Then Return False
            If row <> _row OrElse col <> _col Then
                [Select](row, col)
                If row <> _row OrElse col <> _col Then Return False
            End If
            Dim be = New RowColEventArgs(row, col)
            OnBeforeEdit(be)
            If be.Cancel Then Return False
            If IsCheckCell(row, col) Then
                ToggleCheck(row, col)
                Return True
            End If
            Dim st = GetCellStyleDisplay(row, col)
            Dim list = If(st.ComboList, "")
            If IsEllipsisList(list) AndAlso list = "..." Then
                RaiseEvent CellButtonClick(Me, New RowColEventArgs(row, col))
                Return False
            End If
            Dim se = New RowColEventArgs(row, col)
            RaiseEvent StartEdit(Me, se)
            If se.Cancel Then Return False
            ' the editor: the column's own control, a list, a date picker, a masked or a plain text box
            Dim ext = st.Editor
            Dim dt = CellDataType(row, col)
            Dim text = EditText(row, col)
            _editorExternal = ext IsNot Nothing
            If _editorExternal Then
                _editor = ext
                ' As in ComponentOne, the column's editor becomes the grid's child while it edits (also when the
                ' designer placed it on the form): focus going back from the editor to the grid stays inside
                ' the grid, so the grid sees no Leave/Enter.
                If ext.Parent IsNot Me Then Controls.Add(ext)
                SetEditorValue(ext, GetData(row, col), text)
                If key.HasValue Then ext.Text = ""
            ElseIf list <> "" AndAlso Not list.EndsWith("...") Then
                If _cb Is Nothing Then
                    _cb = New ComboBox() With {.Visible = False, .IntegralHeight = False}
                    HookEditor(_cb)
                    Controls.Add(_cb)
                End If
                _cb.Items.Clear()
                Dim items = list.Split("|"c).ToList()
                Dim editable = list.StartsWith("|")
                If editable Then items.RemoveAt(0)
                If items.Count > 0 AndAlso items(items.Count - 1) = "" Then items.RemoveAt(items.Count - 1)
                _cb.DropDownStyle = If(editable, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
                For Each it In items
                    _cb.Items.Add(it)
                Next
                Dim idx = items.FindIndex(Function(s) String.Equals(s, text, StringComparison.OrdinalIgnoreCase))
                If editable Then _cb.Text = text
                _cb.SelectedIndex = idx
                If key.HasValue AndAlso Not editable Then
                    Dim k = items.FindIndex(Function(s) s.StartsWith(key.Value.ToString(), StringComparison.OrdinalIgnoreCase))
                    If k >= 0 Then _cb.SelectedIndex = k
                    _cbTyped = key.Value.ToString() : _cbTypedAt = DateTime.Now
                ElseIf key.HasValue Then
                    _cb.Text = ""
                End If
                _editor = _cb
            ElseIf dt Is GetType(DateTime) AndAlso Not key.HasValue Then
                If _dtp Is Nothing Then
                    _dtp = New DateTimePicker() With {.Visible = False, .Format = DateTimePickerFormat.Custom}
                    HookEditor(_dtp)
                    Controls.Add(_dtp)
                End If
                Dim fmt = If(st.Format, "")
                _dtp.CustomFormat = If(fmt = "" OrElse fmt.Length <= 2, CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern, fmt)
                Dim v = GetData(row, col)
                _dtp.Value = If(TypeOf v Is DateTime, CDate(v), DateTime.Today)
                _editor = _dtp
            ElseIf Not String.IsNullOrEmpty(st.EditMask) Then
                If _mtb Is Nothing Then
                    _mtb = New MaskedTextBox() With {.Visible = False, .BorderStyle = Windows.Forms.BorderStyle.None}
                    HookEditor(_mtb)
                    Controls.Add(_mtb)
                End If
                _mtb.Mask = st.EditMask
                _mtb.Text = If(key.HasValue, "", text)
                _editor = _mtb
            Else
                If _tb Is Nothing Then
                    _tb = New TextBox() With {.Visible = False, .BorderStyle = Windows.Forms.BorderStyle.None, .AutoSize = False}
                    HookEditor(_tb)
                    Controls.Add(_tb)
                End If
                _tb.Text = If(key.HasValue, "", text)
                _tb.TextAlign = If((st.TextAlign >= TextAlignEnum.RightTop AndAlso st.TextAlign <= TextAlignEnum.RightBottom) OrElse
                                   ((st.TextAlign >= TextAlignEnum.GeneralTop) AndAlso dt IsNot Nothing AndAlso IsNumericType(dt)), HorizontalAlignment.Right, HorizontalAlignment.Left)
                _editor = _tb
            End If
            _editRow = row : _editCol = col
            _editing = True
            If Not _editorExternal Then
                _editor.Font = st.Font
                _editor.BackColor = st.BackColor
                _editor.ForeColor = st.ForeColor
            Else
                HookEditor(_editor)
            End If
            RaiseEvent SetupEditor(Me, New RowColEventArgs(row, col))
            PositionEditor()
            _editor.Visible = True
            _editor.BringToFront()
            _editor.Focus()
            Dim tbb = TryCast(_editor, TextBoxBase)
            If tbb IsNot Nothing AndAlso Not key.HasValue Then tbb.SelectAll()
            If key.HasValue AndAlso Not (_editor Is _cb AndAlso _cb.DropDownStyle = ComboBoxStyle.DropDownList) Then FeedFirstKey(key.Value)
            If dropDown AndAlso _editor Is _cb Then _cb.DroppedDown = True
            Invalidate()
            Return True
        End Function

        ''' <summary>The key that started the edit goes to the editor as if typed there (KeyPressEdit first).</summary>
        Private Sub FeedFirstKey(key As Char)
            Dim ed = _editor
            Dim ke = New KeyPressEditEventArgs(_editRow, _editCol, key)
            RaiseEvent KeyPressEdit(Me, ke)
            If ke.Handled OrElse Not _editing OrElse _editor IsNot ed Then Return
            Dim tb = TryCast(ed, TextBox)
            If tb IsNot Nothing Then
                ' as a typed key: the caret is already after it when TextChanged runs, so keys that a
                ' handler's DoEvents lets in come after it
                tb.SelectAll() : tb.SelectedText = ke.KeyChar.ToString()
                Return
            End If
            ed.Text = ke.KeyChar.ToString()
            Dim tbb = TryCast(ed, TextBoxBase)
            If tbb IsNot Nothing Then tbb.SelectionStart = tbb.TextLength : tbb.SelectionLength = 0
            Dim cb = TryCast(ed, ComboBox)
            If cb IsNot Nothing Then cb.SelectionStart = cb.Text.Length
        End Sub

        Private Function EditText(row As Integer, col As Integer) As String
            Dim v = GetData(row, col)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            If IsNumericType(v.GetType()) Then
                Return GetDataDisplay(row, col).Replace(CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")
            End If
            Return GetDataDisplay(row, col)
        End Function

        Private Shared Sub SetEditorValue(ed As Control, value As Object, text As String)
            Dim p = ed.GetType().GetProperty("Value")
            If p IsNot Nothing AndAlso p.CanWrite AndAlso Not TypeOf ed Is DateTimePicker Then
                Try
                    p.SetValue(ed, If(value, DBNull.Value), Nothing)
                    Return
                Catch ex As Exception
                End Try
            End If
            If TypeOf ed Is DateTimePicker Then
                If TypeOf value Is DateTime Then CType(ed, DateTimePicker).Value = CDate(value)
                Return
            End If
            ed.Text = text
        End Sub

        Private Shared Function GetEditorValue(ed As Control) As Object
            If TypeOf ed Is DateTimePicker Then Return CType(ed, DateTimePicker).Value.Date
            If TypeOf ed Is ComboBox Then
                Dim cb = CType(ed, ComboBox)
                If cb.DropDownStyle = ComboBoxStyle.DropDownList Then Return If(cb.SelectedItem Is Nothing, "", cb.SelectedItem.ToString())
                Return cb.Text
            End If
            Dim p = ed.GetType().GetProperty("Value")
            If p IsNot Nothing AndAlso p.CanRead AndAlso Not TypeOf ed Is TextBoxBase Then
                Try
                    Dim v = p.GetValue(ed, Nothing)
                    If TypeOf v Is DBNull Then Return Nothing
                    Return v
                Catch ex As Exception
                End Try
            End If
            Return ed.Text
        End Function

        Private ReadOnly _hooked As New HashSet(Of Control)
        Private Sub HookEditor(ed As Control)
            If _hooked.Contains(ed) Then Return
            _hooked.Add(ed)
            AddHandler ed.KeyDown, AddressOf Editor_KeyDown
            AddHandler ed.KeyPress, AddressOf Editor_KeyPress
            AddHandler ed.TextChanged, AddressOf Editor_TextChanged
            AddHandler ed.Leave, AddressOf Editor_Leave
        End Sub

        Private Sub PositionEditor()
            If _editor Is Nothing OrElse _editRow < 0 OrElse _editRow >= _rows.Count OrElse _editCol >= _cols.Count Then Return
            Dim rc = GetCellRect(_editRow, _editCol)
            rc.Width -= 1 : rc.Height -= 1
            If HasCellButton(_editRow, _editCol) AndAlso _editor Is _tb Then rc.Width -= 16
            If TypeOf _editor Is TextBox AndAlso Not _editorExternal Then
                _editor.SetBounds(rc.X + 2, rc.Y + Math.Max(0, (rc.Height - _editor.Font.Height) \ 2), rc.Width - 3, Math.Min(rc.Height, _editor.Font.Height + 2))
            ElseIf TypeOf _editor Is ComboBox OrElse TypeOf _editor Is DateTimePicker OrElse _editorExternal Then
                _editor.SetBounds(rc.X, rc.Y, rc.Width, rc.Height, If(_editorExternal, BoundsSpecified.All, BoundsSpecified.Location Or BoundsSpecified.Width))
            Else
                _editor.SetBounds(rc.X + 1, rc.Y + 1, rc.Width - 2, rc.Height - 2)
            End If
        End Sub

        ''' <summary>Leaves edit mode keeping the edited value: ValidateEdit (may cancel), the value is stored,
        ''' LeaveEdit, then AfterEdit.</summary>
        Public Function FinishEditing() As Boolean
            Return FinishEditing(False)
        End Function
        Public Function FinishEditing(cancel As Boolean) As Boolean
            If Not _editing OrElse _finishing Then Return True
            If cancel Then
                CancelEditing()
                Return True
            End If
            _finishing = True
            Try
                Dim row = _editRow, col = _editCol
                Dim ve = New RowColEventArgs(row, col)
                RaiseEvent ValidateEdit(Me, ve)
                If ve.Cancel Then Return False
                Dim value = GetEditorValue(_editor)
                Dim t = CellDataType(row, col)
                Dim converted As Object = value
                If t IsNot Nothing AndAlso Not TryConvert(value, t, converted) Then
                    ' text that doesn't fit the column's type leaves the cell as it was
                    CloseEditor()
                    RaiseEvent LeaveEdit(Me, New RowColEventArgs(row, col))
                    Return False
                End If
                If TypeOf converted Is String AndAlso CStr(converted) = "" AndAlso GetData(row, col) Is Nothing Then converted = Nothing
                SetData(row, col, converted, False)
                CloseEditor()
                RaiseEvent LeaveEdit(Me, New RowColEventArgs(row, col))
                OnAfterEdit(New RowColEventArgs(row, col))
                Return True
            Finally
                _finishing = False
            End Try
        End Function

        Private Sub CancelEditing()
            If Not _editing Then Return
            Dim row = _editRow, col = _editCol
            _finishing = True
            Try
                CloseEditor()
                RaiseEvent LeaveEdit(Me, New RowColEventArgs(row, col))
            Finally
                _finishing = False
            End Try
        End Sub

        Private Sub CloseEditor()
            _editing = False
            Dim ed = _editor
            _editRow = -1 : _editCol = -1
            If ed IsNot Nothing Then
                Dim hadFocus = ed.ContainsFocus
                ed.Visible = False
                If hadFocus AndAlso CanFocus Then Focus()
            End If
            Invalidate()
        End Sub

        Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
            If Not _editing OrElse sender IsNot _editor Then Return
            Dim ke = New KeyEditEventArgs(_editRow, _editCol, e.KeyData)
            RaiseEvent KeyDownEdit(Me, ke)
            If ke.Handled OrElse e.Handled Then e.Handled = True : Return
            Dim cb = TryCast(_editor, ComboBox)
            Select Case e.KeyCode
                Case Keys.Escape
                    e.Handled = True : e.SuppressKeyPress = True
                    CancelEditing()
                Case Keys.Enter, Keys.Tab
                    If cb IsNot Nothing AndAlso cb.DroppedDown Then cb.DroppedDown = False
                    e.Handled = True : e.SuppressKeyPress = True
                    If FinishEditing(False) Then OnKeyDown(New KeyEventArgs(e.KeyData))
                Case Keys.Up, Keys.Down
                    If cb IsNot Nothing OrElse TypeOf _editor Is DateTimePicker OrElse e.Modifiers <> Keys.None Then Return
                    e.Handled = True : e.SuppressKeyPress = True
                    If FinishEditing(False) Then OnKeyDown(New KeyEventArgs(e.KeyData))
            End Select
        End Sub

        Private Sub Editor_KeyPress(sender As Object, e As KeyPressEventArgs)
            If Not _editing OrElse sender IsNot _editor Then Return
            If e.KeyChar = ChrW(13) OrElse e.KeyChar = ChrW(27) OrElse e.KeyChar = ChrW(9) Then e.Handled = True : Return
            Dim ke = New KeyPressEditEventArgs(_editRow, _editCol, e.KeyChar)
            RaiseEvent KeyPressEdit(Me, ke)
            If ke.Handled Then e.Handled = True : Return
            If ke.KeyChar <> e.KeyChar Then e.KeyChar = ke.KeyChar
            If _editor Is _cb AndAlso _cb.DropDownStyle = ComboBoxStyle.DropDownList AndAlso Not Char.IsControl(e.KeyChar) Then
                ' as the Windows list box of the editor: keys typed in quick succession pick the first item
                ' that starts with them all
                If (DateTime.Now - _cbTypedAt).TotalMilliseconds > 1000 Then _cbTyped = ""
                _cbTyped &= e.KeyChar : _cbTypedAt = DateTime.Now
                Dim typed = _cbTyped
                Dim k = _cb.Items.Cast(Of Object)().ToList().FindIndex(Function(it) it.ToString().StartsWith(typed, StringComparison.OrdinalIgnoreCase))
                If k >= 0 Then _cb.SelectedIndex = k
                e.Handled = True
            End If
        End Sub
        Private _cbTyped As String = ""
        Private _cbTypedAt As DateTime

        Private Sub Editor_TextChanged(sender As Object, e As EventArgs)
            If _editing AndAlso sender Is _editor Then RaiseEvent ChangeEdit(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Mono raises Leave also when the focus goes to the MDI parent's own controls (the tab strip) or to
        ''' another of its windows, where Windows raises none: the edit then stays open for the focus to come back to
        ''' it, and ends as a Leave would end it once the focus is back in the grid's form elsewhere.</summary>
        Private Sub Editor_Leave(sender As Object, e As EventArgs)
            If Not _editing OrElse sender IsNot _editor OrElse _finishing Then Return
            Dim f = FindForm(), top = TryCast(TopLevelControl, ContainerControl)
            If f Is Nothing OrElse top Is Nothing OrElse top Is f OrElse top.ActiveControl Is Nothing OrElse top.ActiveControl Is f OrElse
               f.Contains(top.ActiveControl) OrElse top.ActiveControl.Contains(f) Then FinishEditing(False) : Return
            RemoveHandler Application.Idle, AddressOf AwayEdit_Idle
            AddHandler Application.Idle, AddressOf AwayEdit_Idle
        End Sub

        Private Sub AwayEdit_Idle(sender As Object, e As EventArgs)
            If IsDisposed OrElse Not _editing OrElse _editor.ContainsFocus Then
                RemoveHandler Application.Idle, AddressOf AwayEdit_Idle
            ElseIf FindForm() IsNot Nothing AndAlso FindForm().ContainsFocus Then
                RemoveHandler Application.Idle, AddressOf AwayEdit_Idle
                FinishEditing(False)
            End If
        End Sub

        Private Sub ToggleCheck(row As Integer, col As Integer)
            Dim cur = GetCellCheck(row, col)
            SetCellCheck(row, col, If(cur = CheckEnum.Checked OrElse cur = CheckEnum.TSChecked, CheckEnum.Unchecked, CheckEnum.Checked))
            RaiseEvent CellChecked(Me, New RowColEventArgs(row, col))
            OnAfterEdit(New RowColEventArgs(row, col))
        End Sub
#End Region

#Region "Keyboard and mouse"
        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.Enter
                    Return True
                Case Keys.Tab
                    Return KeyActionTab <> KeyActionEnum.None
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>As on .NET, the grid's own context menu takes its shortcut keys while the grid has the focus
        ''' (Mono offers them to every context menu of the program first).</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If ContextMenuStrip IsNot Nothing Then
                For Each it In ContextMenuStrip.Items.OfType(Of ToolStripMenuItem)()
                    If it.ShortcutKeys = keyData AndAlso keyData <> Keys.None AndAlso it.Enabled Then it.PerformClick() : Return True
                Next
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ''' <summary>Every typed character is the grid's (it starts the cell editor), never a button's mnemonic.</summary>
        Protected Overrides Function IsInputChar(charCode As Char) As Boolean
            Return True
        End Function

        Private _suppressPress As Boolean
        Private _sortCol As Integer = -1
        Private _sortDescending As Boolean

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            _suppressPress = False
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            If _rows.Count = 0 OrElse _cols.Count = 0 Then Return
            Dim extend = e.Shift AndAlso _selectionMode <> SelectionModeEnum.Cell AndAlso _selectionMode <> SelectionModeEnum.Row AndAlso _selectionMode <> SelectionModeEnum.ListBox
            Dim r = If(extend, _rowSel, _row), c = If(extend, _colSel, _col)
            Dim page = Math.Max(1, BottomRow - _topRow)
            Select Case e.KeyCode
                Case Keys.Up : r = NextVisibleRow(r, -1)
                Case Keys.Down : r = NextVisibleRow(r, 1)
                Case Keys.Left : c = NextVisibleCol(c, -1)
                Case Keys.Right : c = NextVisibleCol(c, 1)
                Case Keys.PageUp : r = NextVisibleRow(r, -page)
                Case Keys.PageDown : r = NextVisibleRow(r, page)
                Case Keys.Home : If e.Control Then r = NextVisibleRow(_rows.Fixed - 1, 1) Else c = NextVisibleCol(_cols.Fixed - 1, 1)
                Case Keys.End : If e.Control Then r = NextVisibleRow(_rows.Count, -1) Else c = NextVisibleCol(_cols.Count, -1)
                Case Keys.Enter, Keys.Tab
                    Dim act = If(e.KeyCode = Keys.Enter, KeyActionEnter, KeyActionTab)
                    If e.KeyCode = Keys.Tab AndAlso act = KeyActionEnum.None Then
                        If Parent IsNot Nothing Then Parent.SelectNextControl(Me, Not e.Shift, True, True, True)
                        e.Handled = True
                        Return
                    End If
                    Select Case act
                        Case KeyActionEnum.MoveDown : r = NextVisibleRow(r, 1)
                        Case KeyActionEnum.MoveAcross, KeyActionEnum.MoveAcrossOut
                            Dim nc = NextVisibleCol(c, 1)
                            If nc = c Then
                                Dim nr = NextVisibleRow(r, 1)
                                If nr <> r Then r = nr : c = NextVisibleCol(_cols.Fixed - 1, 1)
                            Else
                                c = nc
                            End If
                        Case KeyActionEnum.EditOnly
                            StartEditing(_row, _col)
                            Return
                        Case Else
                            Return
                    End Select
                Case Keys.F2
                    BeginEdit(_row, _col, Nothing, False)
                    e.Handled = True
                    Return
                Case Keys.F4
                    BeginEdit(_row, _col, Nothing, True)
                    e.Handled = True
                    Return
                Case Keys.Space
                    If _row >= 0 AndAlso _col >= 0 AndAlso CanEdit(_row, _col) AndAlso IsCheckCell(_row, _col) Then
                        BeginEdit(_row, _col, Nothing, False)
                        _suppressPress = True
                        e.Handled = True
                    ElseIf _selectionMode = SelectionModeEnum.ListBox AndAlso _row >= _rows.Fixed Then
                        _rows(_row).Selected = Not _rows(_row).Selected
                        Invalidate()
                        _suppressPress = True
                    End If
                    Return
                Case Else
                    Return
            End Select
            e.Handled = True
            If r < 0 OrElse c < 0 Then Return
            If extend Then
                [Select](_row, _col, r, c)
            Else
                [Select](r, c)
            End If
        End Sub

        Private Function NextVisibleRow(from As Integer, delta As Integer) As Integer
            Dim stepDir = Math.Sign(delta), count = Math.Abs(delta)
            Dim r = from, last = from
            While count > 0
                r += stepDir
                If r < _rows.Fixed OrElse r >= _rows.Count Then Exit While
                If _rows(r).Visible Then last = r : count -= 1
            End While
            Return If(last < _rows.Fixed AndAlso _rows.Count > _rows.Fixed, from, last)
        End Function
        Private Function NextVisibleCol(from As Integer, delta As Integer) As Integer
            Dim stepDir = Math.Sign(delta), count = Math.Abs(delta)
            Dim c = from, last = from
            While count > 0
                c += stepDir
                If c < _cols.Fixed OrElse c >= _cols.Count Then Exit While
                If _cols(c).Visible Then last = c : count -= 1
            End While
            Return last
        End Function

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse _suppressPress Then _suppressPress = False : Return
            ' An Enter that KeyActionEnter leaves to the grid (None) starts editing the current cell, with its text, as
            ' F2 does (the pads' KeyPress moves the cursor first, and the sales pad closes the editor this opens on a new line)
            If e.KeyChar = ChrW(13) AndAlso KeyActionEnter = KeyActionEnum.None AndAlso Focused AndAlso Not _editing AndAlso _row >= 0 AndAlso _col >= 0 AndAlso Not IsCheckCell(_row, _col) Then BeginEdit(_row, _col, Nothing, False) : Return
            If _editing OrElse Char.IsControl(e.KeyChar) OrElse _row < 0 OrElse _col < 0 Then Return
            If CanEdit(_row, _col) AndAlso Not IsCheckCell(_row, _col) Then
                If BeginEdit(_row, _col, e.KeyChar, False) Then e.Handled = True
            ElseIf AutoSearch <> AutoSearchEnum.None Then
                AutoSearchKey(e.KeyChar)
                e.Handled = True
            End If
        End Sub

        Private Sub AutoSearchKey(ch As Char)
            If (DateTime.Now - _searchTime).TotalSeconds > Math.Max(0.5, AutoSearchDelay) Then _searchText = ""
            _searchTime = DateTime.Now
            _searchText &= ch
            Dim start = If(AutoSearch = AutoSearchEnum.FromTop, _rows.Fixed, Math.Max(_rows.Fixed, _row))
            Dim r = FindRow(_searchText, start, _col, False, False, True)
            If r >= _rows.Fixed Then [Select](r, _col)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If Not Focused AndAlso CanFocus AndAlso Not (_editing AndAlso _editor IsNot Nothing AndAlso _editor.ContainsFocus) Then Focus()
            Dim hit = HitTestCell(e.Location)
            Dim r = hit.Y, c = hit.X
            ' column resizing on the header's right edge
            If e.Button = MouseButtons.Left AndAlso r >= 0 AndAlso r < _rows.Fixed AndAlso c >= 0 AndAlso
               (AllowResizing = AllowResizingEnum.Columns OrElse AllowResizing = AllowResizingEnum.Both) Then
                Dim right = GetColLeft(c) + _cols(c).WidthDisplay
                If Math.Abs(e.X - right) <= 3 AndAlso _cols(c).AllowResizing Then
                    _resizeCol = c : _resizeStartX = e.X : _resizeStartW = _cols(c).WidthDisplay
                    Capture = True
                    MyBase.OnMouseDown(e)
                    Return
                End If
            End If
            If e.Button = MouseButtons.Left AndAlso r >= 0 AndAlso r < _rows.Fixed AndAlso c >= _cols.Fixed AndAlso
               AllowSorting <> AllowSortingEnum.None AndAlso _cols(c).AllowSorting Then
                Dim desc = (_sortCol = c AndAlso Not _sortDescending)
                Sort(If(desc, SortFlags.Descending, SortFlags.Ascending), c)
                _sortCol = c : _sortDescending = desc
            End If
            If e.Button = MouseButtons.Left AndAlso r >= _rows.Fixed AndAlso c >= 0 Then
                If c < _cols.Fixed Then c = Math.Max(_col, _cols.Fixed)
                If _editing Then FinishEditing(False)
                If (ModifierKeys And Keys.Shift) <> 0 AndAlso _selectionMode <> SelectionModeEnum.Cell AndAlso _row >= 0 Then
                    [Select](_row, _col, r, c)
                Else
                    Dim wasCurrent = (r = _row AndAlso c = _col)
                    If _selectionMode = SelectionModeEnum.ListBox AndAlso (ModifierKeys And Keys.Control) <> 0 Then
                        _rows(r).Selected = Not _rows(r).Selected
                        _keepRowFlags = True
                        Try
                            [Select](r, c)
                        Finally
                            _keepRowFlags = False
                        End Try
                    Else
                        [Select](r, c)
                    End If
                    If _row = r AndAlso _col = c AndAlso c >= _cols.Fixed Then
                        Dim rc = GetCellRect(r, c)
                        If HasCellButton(r, c) AndAlso e.X >= rc.Right - 16 Then
                            Dim list = CStr(If(MergedValue(r, c, "ComboList"), ""))
                            If list.EndsWith("...") Then
                                RaiseEvent CellButtonClick(Me, New RowColEventArgs(r, c))
                            Else
                                BeginEdit(r, c, Nothing, True)
                            End If
                        ElseIf IsCheckCell(r, c) AndAlso CanEdit(r, c) AndAlso (CellDataType(r, c) Is GetType(Boolean) OrElse e.X < rc.X + 18) Then
                            BeginEdit(r, c, Nothing, False)
                        ElseIf wasCurrent AndAlso CanEdit(r, c) AndAlso CStr(If(MergedValue(r, c, "ComboList"), "")) <> "" AndAlso Not CStr(MergedValue(r, c, "ComboList")).EndsWith("...") Then
                            BeginEdit(r, c, Nothing, True)
                        End If
                    End If
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If _resizeCol >= 0 Then
                _cols(_resizeCol).Width = Math.Max(Math.Max(2, _cols.MinSize), _resizeStartW + e.X - _resizeStartX)
            Else
                Dim hit = HitTestCell(e.Location)
                If hit.Y <> _mouseRow OrElse hit.X <> _mouseCol Then
                    If _mouseRow >= 0 AndAlso _mouseCol >= 0 Then RaiseEvent MouseLeaveCell(Me, New RowColEventArgs(_mouseRow, _mouseCol))
                    _mouseRow = hit.Y : _mouseCol = hit.X
                    If _mouseRow >= 0 AndAlso _mouseCol >= 0 Then RaiseEvent MouseEnterCell(Me, New RowColEventArgs(_mouseRow, _mouseCol))
                End If
                Dim onEdge = False
                If hit.Y >= 0 AndAlso hit.Y < _rows.Fixed AndAlso hit.X >= 0 AndAlso AllowResizing <> AllowResizingEnum.None Then
                    onEdge = Math.Abs(e.X - (GetColLeft(hit.X) + _cols(hit.X).WidthDisplay)) <= 3
                End If
                Cursor.Current = If(onEdge, Cursors.VSplit, Cursors.Default)
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If _resizeCol >= 0 Then
                Dim c = _resizeCol
                _resizeCol = -1
                Capture = False
                RaiseEvent AfterResizeColumn(Me, New RowColEventArgs(-1, c))
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            If _mouseRow >= 0 AndAlso _mouseCol >= 0 Then RaiseEvent MouseLeaveCell(Me, New RowColEventArgs(_mouseRow, _mouseCol))
            _mouseRow = -1 : _mouseCol = -1
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            Dim p = PointToClient(MousePosition)
            Dim hit = HitTestCell(p)
            If hit.Y >= _rows.Fixed AndAlso hit.X >= _cols.Fixed AndAlso hit.Y = _row AndAlso hit.X = _col AndAlso Not _editing AndAlso
               CanEdit(_row, _col) AndAlso Not IsCheckCell(_row, _col) Then
                BeginEdit(_row, _col, Nothing, False)
            End If
        End Sub

        ''' <summary>Enter is raised when the focus comes into the grid from outside, as in WinForms. Mono raises a
        ''' control's Enter also when the focus moves from it into one of its own children (the cell editor), and
        ''' Leave and Enter again when its window is activated anew (a message box closed) while the focus stays
        ''' in it, which would run the program's grid-Enter code (e.g. the cursor sent back to the first column)
        ''' in the middle of every edit.</summary>
        Private _entered As Boolean
        Protected Overrides Sub OnEnter(e As EventArgs)
            If _entered OrElse ContainsFocus Then Return
            _entered = True
            MyBase.OnEnter(e)
        End Sub
        Protected Overrides Sub OnLeave(e As EventArgs)
            _entered = False
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub
        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub
#End Region

#Region "Printing and export"
        ''' <summary>Prints the grid's visible rows and columns, page after page, with an optional header and footer.</summary>
        Public Function PrintGrid(docName As String) As Boolean
            Return PrintGrid(docName, PrintGridFlags.ShowPrintDialog, "", "")
        End Function
        Public Function PrintGrid(docName As String, flags As PrintGridFlags) As Boolean
            Return PrintGrid(docName, flags, "", "")
        End Function
        Public Function PrintGrid(docName As String, flags As PrintGridFlags, header As String, footer As String) As Boolean
            Using doc As New Printing.PrintDocument()
                doc.DocumentName = If(docName, "")
                Dim nextRow = 0
                Dim cols = Enumerable.Range(0, _cols.Count).Where(Function(c) _cols(c).Visible).ToList()
                Dim totalW = cols.Sum(Function(c) _cols(c).WidthDisplay)
                AddHandler doc.BeginPrint, Sub() nextRow = _rows.Fixed
                AddHandler doc.PrintPage,
                    Sub(sender As Object, e As Printing.PrintPageEventArgs)
                        Dim g = e.Graphics
                        Dim area = e.MarginBounds
                        Dim scale = 1.0F
                        If (flags And (PrintGridFlags.FitToPageWidth Or PrintGridFlags.FitToPage)) <> 0 AndAlso totalW > area.Width Then scale = CSng(area.Width / totalW)
                        Dim y = CSng(area.Top)
                        Using f As New Font(Font.FontFamily, Font.Size * scale)
                            If Not String.IsNullOrEmpty(header) Then
                                g.DrawString(header.Replace(vbTab, "  "), f, Brushes.Black, area.Left, y)
                                y += f.GetHeight(g) * 1.5F
                            End If
                            Dim drawRow = Sub(r As Integer)
                                              Dim x = CSng(area.Left)
                                              Dim h = _rows(r).HeightDisplay * scale
                                              For Each c In cols
                                                  Dim w = _cols(c).WidthDisplay * scale
                                                  Dim rc = New RectangleF(x, y, w, h)
                                                  g.DrawRectangle(Pens.Gray, rc.X, rc.Y, rc.Width, rc.Height)
                                                  Dim sf As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
                                                  Dim st = GetCellStyleDisplay(r, c)
                                                  Dim fl = AlignFlags(st.TextAlign, GetData(r, c))
                                                  sf.Alignment = If((fl And TextFormatFlags.Right) <> 0, StringAlignment.Far, If((fl And TextFormatFlags.HorizontalCenter) <> 0, StringAlignment.Center, StringAlignment.Near))
                                                  g.DrawString(GetDataDisplay(r, c), f, Brushes.Black, rc, sf)
                                                  x += w
                                              Next
                                              y += h
                                          End Sub
                            For r = 0 To _rows.Fixed - 1
                                If _rows(r).Visible Then drawRow(r)
                            Next
                            While nextRow < _rows.Count
                                If Not _rows(nextRow).Visible Then nextRow += 1 : Continue While
                                If y + _rows(nextRow).HeightDisplay * scale > area.Bottom - f.GetHeight(g) * 2 Then Exit While
                                drawRow(nextRow)
                                nextRow += 1
                            End While
                            If Not String.IsNullOrEmpty(footer) Then g.DrawString(footer.Replace(vbTab, "  "), f, Brushes.Black, area.Left, area.Bottom - f.GetHeight(g))
                        End Using
                        e.HasMorePages = nextRow < _rows.Count
                    End Sub
                If (flags And PrintGridFlags.ShowPageSetupDialog) <> 0 Then
                    Using d As New PageSetupDialog() With {.Document = doc}
                        If d.ShowDialog() <> DialogResult.OK Then Return False
                    End Using
                End If
                If (flags And PrintGridFlags.ShowPreviewDialog) <> 0 Then
                    Using d As New PrintPreviewDialog() With {.Document = doc}
                        d.ShowDialog()
                    End Using
                    Return True
                End If
                If (flags And PrintGridFlags.ShowPrintDialog) <> 0 Then
                    Using d As New PrintDialog() With {.Document = doc}
                        If d.ShowDialog() <> DialogResult.OK Then Return False
                    End Using
                End If
                doc.Print()
            End Using
            Return True
        End Function

        ''' <summary>Writes the grid's cells to an Excel workbook (one sheet).</summary>
        Public Sub SaveExcel(fileName As String)
            SaveExcel(fileName, "Sheet1", FileFlags.IncludeFixedCells)
        End Sub
        Public Sub SaveExcel(fileName As String, flags As FileFlags)
            SaveExcel(fileName, "Sheet1", flags)
        End Sub
        Public Sub SaveExcel(fileName As String, sheetName As String, flags As FileFlags)
            Using book As New Global.C1.C1Excel.C1XLBook()
                Dim sheet = book.Sheets(0)
                If Not String.IsNullOrEmpty(sheetName) Then sheet.Name = sheetName
                Dim includeFixed = (flags And FileFlags.IncludeFixedCells) <> 0
                Dim asDisplayed = (flags And FileFlags.AsDisplayed) <> 0
                Dim xr = 0
                For r = If(includeFixed, 0, _rows.Fixed) To _rows.Count - 1
                    If (flags And FileFlags.VisibleOnly) <> 0 AndAlso Not _rows(r).Visible Then Continue For
                    Dim xc = 0
                    For c = If(includeFixed, 0, _cols.Fixed) To _cols.Count - 1
                        If (flags And FileFlags.VisibleOnly) <> 0 AndAlso Not _cols(c).Visible Then Continue For
                        Dim v = If(asDisplayed OrElse IsFixedCell(r, c), CObj(GetDataDisplay(r, c)), GetData(r, c))
                        If v IsNot Nothing AndAlso Not (TypeOf v Is String AndAlso CStr(v) = "") Then sheet(xr, xc).Value = v
                        xc += 1
                    Next
                    xr += 1
                Next
                book.Save(fileName)
            End Using
        End Sub
#End Region

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _editing Then CancelEditing()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The ComponentOne grid control.</summary>
    Public Class C1FlexGrid
        Inherits C1FlexGridBase
    End Class
End Namespace
