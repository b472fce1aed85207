' Stand-in for DevExpress (DevExpress.XtraGrid.Views.Base): views, their options and event arguments.
' A row handle is the index of the row in the bound list (the DataTable's DefaultView, or the list itself).
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns

Namespace DevExpress.XtraGrid.Views.Base

    Public Enum ShowFilterPanelMode
        [Default] = 0
        ShowAlways = 1
        Never = 2
    End Enum

    Public Enum GridAnimationType
        [Default] = 0
        AnimateAllContent = 1
        AnimateFocusedItem = 2
        NeverAnimate = 3
    End Enum

    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
        Public Sub New(rowHandle As Integer, column As GridColumn, value As Object)
            Me.RowHandle = rowHandle : Me.Column = column : Me.Value = value
        End Sub
    End Class
    Public Delegate Sub CellValueChangedEventHandler(sender As Object, e As CellValueChangedEventArgs)

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
        Public Sub New(prevFocusedRowHandle As Integer, focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle : Me.FocusedRowHandle = focusedRowHandle
        End Sub
    End Class
    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)

    Public Class FocusedColumnChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedColumn As GridColumn
        Public ReadOnly Property FocusedColumn As GridColumn
        Public Sub New(prev As GridColumn, focused As GridColumn)
            PrevFocusedColumn = prev : FocusedColumn = focused
        End Sub
    End Class
    Public Delegate Sub FocusedColumnChangedEventHandler(sender As Object, e As FocusedColumnChangedEventArgs)

    Public Class ValidateRowEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Row As Object
        Public Property Valid As Boolean = True
        Public Property ErrorText As String = ""
        Public Sub New(rowHandle As Integer, row As Object)
            Me.RowHandle = rowHandle : Me.Row = row
        End Sub
    End Class
    Public Delegate Sub ValidateRowEventHandler(sender As Object, e As ValidateRowEventArgs)

    Public Class CustomColumnDisplayTextEventArgs
        Inherits EventArgs
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public ReadOnly Property IsForGroupRow As Boolean
        Public Sub New(column As GridColumn, value As Object, displayText As String, listSourceRowIndex As Integer, isForGroupRow As Boolean)
            Me.Column = column : Me.Value = value : Me.DisplayText = displayText
            Me.ListSourceRowIndex = listSourceRowIndex : Me.IsForGroupRow = isForGroupRow
        End Sub
    End Class
    Public Delegate Sub CustomColumnDisplayTextEventHandler(sender As Object, e As CustomColumnDisplayTextEventArgs)

    Public Class RowCellStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Sub New(rowHandle As Integer, column As GridColumn)
            Me.RowHandle = rowHandle : Me.Column = column
        End Sub
    End Class
    Public Delegate Sub RowCellStyleEventHandler(sender As Object, e As RowCellStyleEventArgs)

    Public Class ViewAppearances
        Public Property Row As New AppearanceObject()
        Public Property FocusedRow As New AppearanceObject()
        Public Property FocusedCell As New AppearanceObject()
        Public Property HeaderPanel As New AppearanceObject()
        Public Property SelectedRow As New AppearanceObject()
        Public Property HideSelectionRow As New AppearanceObject()
        Public Property ViewCaption As New AppearanceObject()
        Public Property FooterPanel As New AppearanceObject()
        Public Property GroupFooter As New AppearanceObject()
        Public Property GroupPanel As New AppearanceObject()
        Public Property GroupRow As New AppearanceObject()
        Public Property EvenRow As New AppearanceObject()
        Public Property OddRow As New AppearanceObject()
        Public Property Empty As New AppearanceObject()
        Public Property ItemNormal As New AppearanceObject()
        Public Property ItemHovered As New AppearanceObject()
        Public Property ItemPressed As New AppearanceObject()
        Public Property ItemSelected As New AppearanceObject()
        Public Property ItemDescriptionNormal As New AppearanceObject()
        Public Property ItemDescriptionHovered As New AppearanceObject()
        Public Property ItemDescriptionPressed As New AppearanceObject()
        Public Property ItemDescriptionSelected As New AppearanceObject()
    End Class

    Public Class ColumnViewOptionsBehavior
        Friend Owner As ColumnView
        Private _editable As Boolean = True
        Private _ro As Boolean
        Public Property Editable As Boolean
            Get
                Return _editable
            End Get
            Set(value As Boolean)
                _editable = value
                If Owner IsNot Nothing Then Owner.LayoutChanged()
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return _ro
            End Get
            Set(value As Boolean)
                _ro = value
                If Owner IsNot Nothing Then Owner.LayoutChanged()
            End Set
        End Property
        Public Property AutoPopulateColumns As Boolean = True
        ''' <summary>
        ''' Stored only. In this stub the inner grid opens editors by its own rules, while the
        ''' library opens them on mouse down, mouse up or click as EditorShowMode says.
        ''' </summary>
        Public Property EditorShowMode As EditorShowMode
        Public Property FocusLeaveOnTab As Boolean
        Public Property AllowAddRows As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowDeleteRows As DefaultBoolean = DefaultBoolean.Default
        Public Property CacheValuesOnRowUpdating As CacheRowValuesMode
        Public Property AllowMousePanning As Boolean
        Public Property AllowSmoothScrolling As Boolean
        Public Property AutoSelectAllInEditor As Boolean = True
        Public Property ImmediateUpdateRowPosition As Boolean = True
        Public Property AllowIncrementalSearch As Boolean
        Public Property KeepFocusedRowOnUpdate As Boolean = True
    End Class

    Public Class ColumnViewOptionsFind
        Public Property AllowFindPanel As Boolean = True
        Public Property AlwaysVisible As Boolean
        Public Property ShowClearButton As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowFindButton As Boolean = True
        Public Property Behavior As FindPanelBehavior
        Public Property Condition As Filtering.FilterCondition
        Public Property FindFilterColumns As String = "*"
        Public Property FindNullPrompt As String = ""
        Public Property FindDelay As Integer = 1000
        Public Property FindMode As Integer
        Public Property HighlightFindResults As Boolean = True
    End Class

    Public Class ColumnViewOptionsSelection
        Public Property MultiSelect As Boolean
        Public Property MultiSelectMode As Grid.GridMultiSelectMode
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
        Public Property EnableAppearanceHideSelection As Boolean = True
        Public Property InvertSelection As Boolean
    End Class

    Public Class ColumnViewOptionsFilter
        Public Property AllowFilterEditor As Boolean = True
        Public Property AllowColumnMRUFilterList As Boolean = True
        Public Property AllowMRUFilterList As Boolean = True
        Public Property ShowAllTableValuesInFilterPopup As Boolean
    End Class

    ''' <summary>The base of all views: tied to a GridControl, raises the mouse events of the grid.</summary>
    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Private _grid As GridControl
        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property ViewCaption As String = ""
        Public Property DetailHeight As Integer = 350
        Public Property BorderStyle As BorderStyles
        Public Property PaintStyleName As String = ""
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event GotFocus As EventHandler
        Public Event LostFocus As EventHandler
        Public Event DataSourceChangedEvent As EventHandler

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            LayoutChanged()
        End Sub

        Public Property GridControl As GridControl
            Get
                Return _grid
            End Get
            Set(value As GridControl)
                If _grid Is value Then Return
                If _grid IsNot Nothing Then Unhook(_grid.Dgv)
                _grid = value
                If _grid IsNot Nothing Then
                    Hook(_grid.Dgv)
                    If Not _grid.ViewCollection.Contains(Me) Then _grid.ViewCollection.Add(Me)
                End If
            End Set
        End Property
        ''' <summary>True while this view is the one the grid shows.</summary>
        Friend ReadOnly Property IsShown As Boolean
            Get
                Return _grid IsNot Nothing AndAlso _grid.MainView Is Me
            End Get
        End Property
        Friend ReadOnly Property Dgv As DataGridView
            Get
                Return If(_grid Is Nothing, Nothing, _grid.Dgv)
            End Get
        End Property

        Protected Overridable Sub Hook(d As DataGridView)
            AddHandler d.Click, AddressOf OnGridClick
            AddHandler d.DoubleClick, AddressOf OnGridDoubleClick
            AddHandler d.KeyDown, AddressOf OnGridKeyDown
            AddHandler d.MouseDown, AddressOf OnGridMouseDown
        End Sub
        Protected Overridable Sub Unhook(d As DataGridView)
            RemoveHandler d.Click, AddressOf OnGridClick
            RemoveHandler d.DoubleClick, AddressOf OnGridDoubleClick
            RemoveHandler d.KeyDown, AddressOf OnGridKeyDown
            RemoveHandler d.MouseDown, AddressOf OnGridMouseDown
        End Sub
        Private Sub OnGridClick(sender As Object, e As EventArgs)
            If IsShown Then RaiseEvent Click(Me, e)
        End Sub
        Private Sub OnGridDoubleClick(sender As Object, e As EventArgs)
            If IsShown Then RaiseEvent DoubleClick(Me, e)
        End Sub
        Private Sub OnGridKeyDown(sender As Object, e As KeyEventArgs)
            If IsShown Then RaiseEvent KeyDown(Me, e)
        End Sub
        Protected Overridable Sub OnGridMouseDown(sender As Object, e As MouseEventArgs)
            If IsShown Then RaiseEvent MouseDown(Me, e)
        End Sub

        Friend Overridable Sub DataSourceChanged()
        End Sub
        Public Overridable Sub LayoutChanged()
        End Sub
        Public Overridable Sub RefreshData()
        End Sub
        Public Overridable Sub PopulateColumns()
        End Sub
        Public Overridable ReadOnly Property RowCount As Integer
            Get
                Return 0
            End Get
        End Property
        Public Overridable Sub BeginUpdate()
        End Sub
        Public Overridable Sub EndUpdate()
        End Sub
        Public Sub BeginDataUpdate()
            BeginUpdate()
        End Sub
        Public Sub EndDataUpdate()
            EndUpdate()
        End Sub
        Public Sub Focus()
            If _grid IsNot Nothing Then _grid.Focus()
        End Sub
        Public Sub ShowPrintPreview()
            If _grid IsNot Nothing Then _grid.ShowPrintPreview()
        End Sub
        Public Sub ExportToXls(path As String)
            If _grid IsNot Nothing Then _grid.ExportToXls(path)
        End Sub
        Public Sub ExportToXlsx(path As String)
            If _grid IsNot Nothing Then _grid.ExportToXlsx(path)
        End Sub
    End Class

    ''' <summary>A view with columns over the bound rows: reads and sets cells, keeps the focused row and column.</summary>
    Public Class ColumnView
        Inherits BaseView
        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property OptionsBehavior As ColumnViewOptionsBehavior
        Public Property OptionsFind As New ColumnViewOptionsFind()
        Public Property OptionsSelection As New ColumnViewOptionsSelection()
        Public Property OptionsFilter As New ColumnViewOptionsFilter()
        Public Property Appearance As New ViewAppearances()
        ''' <summary>
        ''' Both filter strings are only stored in this stub and leave the shown rows as they are.
        ''' In the library, ActiveFilterString filters the rows, and FindFilterText filters them as
        ''' the find panel does.
        ''' </summary>
        Public Property ActiveFilterString As String = ""
        Public Property FindFilterText As String = ""
        Private _lock As Integer
        Private _dirty As Boolean
        Private _building As Boolean
        Private _focusedRow As Integer = GridControl.InvalidRowHandle
        Private _focusedCol As GridColumn
        Private _editValueAtStart As Object

        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event CellValueChanging As CellValueChangedEventHandler
        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        Public Event FocusedColumnChanged As FocusedColumnChangedEventHandler
        Public Event ShowingEditor As CancelEventHandler
        Public Event ShownEditor As EventHandler
        Public Event HiddenEditor As EventHandler
        Public Event ValidatingEditor As BaseContainerValidateEditorEventHandler
        Public Event ValidateRow As ValidateRowEventHandler
        Public Event CustomColumnDisplayText As CustomColumnDisplayTextEventHandler
        Public Event RowCellStyle As RowCellStyleEventHandler
        Public Event SelectionChanged As EventHandler
        Public Event RowUpdated As EventHandler

        Public Sub New()
            Columns = New GridColumnCollection(Me)
            OptionsBehavior = CreateOptionsBehavior()
            OptionsBehavior.Owner = Me
        End Sub
        Protected Overridable Function CreateOptionsBehavior() As ColumnViewOptionsBehavior
            Return New ColumnViewOptionsBehavior()
        End Function

        ' ---- data ----
        Friend Function List() As IList
            If GridControl Is Nothing Then Return Nothing
            Return GridControl.BoundList()
        End Function
        Public ReadOnly Property DataSource As Object
            Get
                Return If(GridControl Is Nothing, Nothing, GridControl.DataSource)
            End Get
        End Property
        Public Overrides ReadOnly Property RowCount As Integer
            Get
                Dim l = List()
                Return If(l Is Nothing, 0, l.Count)
            End Get
        End Property
        Public ReadOnly Property DataRowCount As Integer
            Get
                Return RowCount
            End Get
        End Property
        Public Function IsValidRowHandle(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < RowCount
        End Function
        Public Function IsDataRow(rowHandle As Integer) As Boolean
            Return IsValidRowHandle(rowHandle)
        End Function
        ''' <summary>
        ''' Always False in this stub, which has no group rows; in the library, group rows have
        ''' negative handles and give True here.
        ''' </summary>
        Public Function IsGroupRow(rowHandle As Integer) As Boolean
            Return False
        End Function
        Public Function IsNewItemRow(rowHandle As Integer) As Boolean
            Return rowHandle = GridControl.NewItemRowHandle
        End Function
        Public Function GetVisibleRowHandle(rowVisibleIndex As Integer) As Integer
            Return If(IsValidRowHandle(rowVisibleIndex), rowVisibleIndex, GridControl.InvalidRowHandle)
        End Function
        ''' <summary>
        ''' In this stub, handle and visible index are the same number because rows keep the list's
        ''' order; in the library they differ once rows are sorted or grouped.
        ''' </summary>
        Public Function GetVisibleIndex(rowHandle As Integer) As Integer
            Return rowHandle
        End Function
        Public Function GetDataSourceRowIndex(rowHandle As Integer) As Integer
            Dim dv = TryCast(List(), DataView)
            Dim r = GetRow(rowHandle)
            If dv IsNot Nothing AndAlso TypeOf r Is DataRowView Then Return dv.Table.Rows.IndexOf(DirectCast(r, DataRowView).Row)
            Return rowHandle
        End Function
        Public Function GetRowHandle(dataSourceIndex As Integer) As Integer
            Dim dv = TryCast(List(), DataView)
            If dv IsNot Nothing AndAlso dataSourceIndex >= 0 AndAlso dataSourceIndex < dv.Table.Rows.Count Then
                Dim row = dv.Table.Rows(dataSourceIndex)
                For i = 0 To dv.Count - 1
                    If dv(i).Row Is row Then Return i
                Next
                Return GridControl.InvalidRowHandle
            End If
            Return dataSourceIndex
        End Function
        Public Function GetRow(rowHandle As Integer) As Object
            If Not IsValidRowHandle(rowHandle) Then Return Nothing
            Return List()(rowHandle)
        End Function
        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Dim drv = TryCast(GetRow(rowHandle), DataRowView)
            Return If(drv Is Nothing, TryCast(GetRow(rowHandle), DataRow), drv.Row)
        End Function
        Public Function GetFocusedRow() As Object
            Return GetRow(FocusedRowHandle)
        End Function
        Public Function GetFocusedDataRow() As DataRow
            Return GetDataRow(FocusedRowHandle)
        End Function
        Public Function GetFocusedDataSourceRowIndex() As Integer
            Return GetDataSourceRowIndex(FocusedRowHandle)
        End Function

        Friend Function FieldType(field As String) As Type
            Dim l = List()
            Dim dv = TryCast(l, DataView)
            If dv IsNot Nothing Then
                If dv.Table.Columns.Contains(field) Then Return dv.Table.Columns(field).DataType
                Return Nothing
            End If
            Dim tl = TryCast(l, ITypedList)
            Dim props = If(tl IsNot Nothing, tl.GetItemProperties(Nothing), If(l IsNot Nothing AndAlso l.Count > 0, TypeDescriptor.GetProperties(l(0)), Nothing))
            If props Is Nothing Then Return Nothing
            Dim p = props.Find(field, True)
            Return If(p Is Nothing, Nothing, p.PropertyType)
        End Function
        Private Function FieldNames() As List(Of String)
            Dim names As New List(Of String)
            Dim l = List()
            Dim dv = TryCast(l, DataView)
            If dv IsNot Nothing Then
                For Each c As DataColumn In dv.Table.Columns
                    names.Add(c.ColumnName)
                Next
                Return names
            End If
            Dim tl = TryCast(l, ITypedList)
            Dim props = If(tl IsNot Nothing, tl.GetItemProperties(Nothing), If(l IsNot Nothing AndAlso l.Count > 0, TypeDescriptor.GetProperties(l(0)), Nothing))
            If props IsNot Nothing Then
                For Each p As PropertyDescriptor In props
                    If p.IsBrowsable Then names.Add(p.Name)
                Next
            End If
            Return names
        End Function

        Private Function ColumnOf(column As Object) As GridColumn
            If TypeOf column Is GridColumn Then Return DirectCast(column, GridColumn)
            Return Columns.ColumnByFieldName(Convert.ToString(column))
        End Function
        Private Shared Function FieldOf(column As Object) As String
            If TypeOf column Is GridColumn Then Return DirectCast(column, GridColumn).FieldName
            Return Convert.ToString(column)
        End Function

        ''' <summary>The value of a field of a row; Nothing when the row or field does not exist.</summary>
        Public Function GetRowCellValue(rowHandle As Integer, column As Object) As Object
            Dim field = FieldOf(column)
            If rowHandle = FocusedRowHandle AndAlso IsEditing() AndAlso _focusedCol IsNot Nothing AndAlso _focusedCol.FieldName = field Then
                ' the value being typed is not in the row yet
            End If
            Return XtraEditors.Repository.DataRows.GetField(GetRow(rowHandle), field)
        End Function
        Public Function GetFocusedRowCellValue(column As Object) As Object
            Return GetRowCellValue(FocusedRowHandle, column)
        End Function
        Public Function GetFocusedValue() As Object
            Return If(_focusedCol Is Nothing, Nothing, GetRowCellValue(FocusedRowHandle, _focusedCol))
        End Function
        Public Function GetRowCellDisplayText(rowHandle As Integer, column As Object) As String
            Dim col = ColumnOf(column)
            Dim v = GetRowCellValue(rowHandle, column)
            Return DisplayText(col, v, rowHandle)
        End Function
        Public Function GetFocusedRowCellDisplayText(column As Object) As String
            Return GetRowCellDisplayText(FocusedRowHandle, column)
        End Function
        Friend Function DisplayText(col As GridColumn, v As Object, rowHandle As Integer) As String
            Dim text As String
            If col IsNot Nothing AndAlso col.ColumnEdit Is Nothing AndAlso col.ColumnType Is GetType(Boolean) Then
                ' a Boolean field is shown by the grid's default check editor: Checked / Unchecked
                text = New RepositoryItemCheckEdit().GetDisplayText(v)
            ElseIf col IsNot Nothing AndAlso col.ColumnEdit IsNot Nothing Then
                text = col.ColumnEdit.GetDisplayText(v)
            ElseIf col IsNot Nothing Then
                text = col.DisplayFormat.GetDisplayText(v)
            Else
                text = If(v Is Nothing OrElse IsDBNull(v), "", Convert.ToString(v))
            End If
            If col IsNot Nothing Then
                Dim e As New CustomColumnDisplayTextEventArgs(col, v, text, GetDataSourceRowIndex(rowHandle), False)
                RaiseEvent CustomColumnDisplayText(Me, e)
                text = e.DisplayText
            End If
            Return text
        End Function

        ''' <summary>Writes a value into the row's field and raises CellValueChanged.</summary>
        Public Sub SetRowCellValue(rowHandle As Integer, column As Object, value As Object)
            Dim row = GetRow(rowHandle)
            If row Is Nothing Then Return
            Dim field = FieldOf(column)
            If Not WriteField(row, field, value) Then Return
            RefreshRow(rowHandle)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, If(ColumnOf(column), New GridColumn() With {.FieldName = field}), value))
        End Sub
        Public Sub SetFocusedRowCellValue(column As Object, value As Object)
            SetRowCellValue(FocusedRowHandle, column, value)
        End Sub
        Public Sub SetFocusedValue(value As Object)
            If _focusedCol IsNot Nothing Then SetRowCellValue(FocusedRowHandle, _focusedCol, value)
        End Sub
        Private Shared Function WriteField(row As Object, field As String, value As Object) As Boolean
            Dim drv = TryCast(row, DataRowView)
            Dim dr = If(drv Is Nothing, TryCast(row, DataRow), drv.Row)
            If dr IsNot Nothing Then
                If Not dr.Table.Columns.Contains(field) Then Return False
                Dim t = dr.Table.Columns(field).DataType
                If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso t IsNot GetType(String)) Then
                    dr(field) = DBNull.Value
                ElseIf IsDBNull(value) OrElse t.IsInstanceOfType(value) Then
                    dr(field) = value
                Else
                    dr(field) = Convert.ChangeType(value, t, Globalization.CultureInfo.CurrentCulture)
                End If
                Return True
            End If
            Dim p = TypeDescriptor.GetProperties(row).Find(field, True)
            If p Is Nothing OrElse p.IsReadOnly Then Return False
            p.SetValue(row, If(value Is Nothing OrElse p.PropertyType.IsInstanceOfType(value), value, Convert.ChangeType(value, If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType))))
            Return True
        End Function

        ' ---- focus ----
        Public Property FocusedRowHandle As Integer
            Get
                Return _focusedRow
            End Get
            Set(value As Integer)
                If value <> GridControl.InvalidRowHandle AndAlso value <> GridControl.AutoFilterRowHandle AndAlso Not IsValidRowHandle(value) Then
                    value = If(RowCount = 0, GridControl.InvalidRowHandle, Math.Max(0, Math.Min(value, RowCount - 1)))
                End If
                SetFocusedRow(value, True)
            End Set
        End Property
        Friend Sub SetFocusedRow(value As Integer, moveGrid As Boolean)
            If value = _focusedRow Then Return
            Dim prev = _focusedRow
            _focusedRow = value
            If moveGrid Then MoveCurrentCell()
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, value))
        End Sub
        Public Property FocusedColumn As GridColumn
            Get
                Return _focusedCol
            End Get
            Set(value As GridColumn)
                SetFocusedColumn(value, True)
            End Set
        End Property
        Friend Sub SetFocusedColumn(value As GridColumn, moveGrid As Boolean)
            If value Is _focusedCol Then Return
            Dim prev = _focusedCol
            _focusedCol = value
            If moveGrid Then MoveCurrentCell()
            RaiseEvent FocusedColumnChanged(Me, New FocusedColumnChangedEventArgs(prev, value))
        End Sub
        Public Sub MoveFirst()
            FocusedRowHandle = 0
        End Sub
        Public Sub MoveLast()
            FocusedRowHandle = RowCount - 1
        End Sub
        Public Sub MoveNext()
            FocusedRowHandle = _focusedRow + 1
        End Sub
        Public Sub MovePrev()
            FocusedRowHandle = Math.Max(0, _focusedRow - 1)
        End Sub
        Public Sub MoveBy(delta As Integer)
            FocusedRowHandle = _focusedRow + delta
        End Sub
        ''' <summary>Focuses the first row whose field holds the value; returns its handle or InvalidRowHandle.</summary>
        Public Function LocateByValue(fieldName As String, value As Object, ParamArray args As Object()) As Integer
            For h = 0 To RowCount - 1
                If Object.Equals(Convert.ToString(GetRowCellValue(h, fieldName)), Convert.ToString(value)) Then Return h
            Next
            Return GridControl.InvalidRowHandle
        End Function
        Public Function LocateByDisplayText(startRowHandle As Integer, column As GridColumn, text As String) As Integer
            For h = Math.Max(0, startRowHandle) To RowCount - 1
                If GetRowCellDisplayText(h, column) = text Then Return h
            Next
            Return GridControl.InvalidRowHandle
        End Function

        ' ---- selection ----
        Public Function GetSelectedRows() As Integer()
            Dim d = Dgv
            If d Is Nothing OrElse Not IsShown Then Return If(IsValidRowHandle(_focusedRow), {_focusedRow}, New Integer() {})
            Dim sel = d.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) r.Index).ToList()
            For Each c As DataGridViewCell In d.SelectedCells
                If Not sel.Contains(c.RowIndex) Then sel.Add(c.RowIndex)
            Next
            If sel.Count = 0 AndAlso IsValidRowHandle(_focusedRow) Then sel.Add(_focusedRow)
            sel.Sort()
            Return sel.ToArray()
        End Function
        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property
        Public Sub SelectRow(rowHandle As Integer)
            If Dgv IsNot Nothing AndAlso IsShown AndAlso IsValidRowHandle(rowHandle) AndAlso rowHandle < Dgv.Rows.Count Then Dgv.Rows(rowHandle).Selected = True
        End Sub
        Public Sub UnselectRow(rowHandle As Integer)
            If Dgv IsNot Nothing AndAlso IsShown AndAlso IsValidRowHandle(rowHandle) AndAlso rowHandle < Dgv.Rows.Count Then Dgv.Rows(rowHandle).Selected = False
        End Sub
        Public Sub SelectAll()
            If Dgv IsNot Nothing AndAlso IsShown Then Dgv.SelectAll()
        End Sub
        Public Sub ClearSelection()
            If Dgv IsNot Nothing AndAlso IsShown Then Dgv.ClearSelection()
        End Sub
        Public Function IsRowSelected(rowHandle As Integer) As Boolean
            Return GetSelectedRows().Contains(rowHandle)
        End Function

        ' ---- columns and layout ----
        ''' <summary>Makes one visible column for each field of the data source (or of the given source).</summary>
        Public Overloads Overrides Sub PopulateColumns()
            Columns.Clear()
            Dim i = 0
            For Each n In FieldNames()
                Dim c As New GridColumn() With {.FieldName = n, .Name = "col" & n}
                Columns.Add(c)
                c.VisibleIndex = i
                i += 1
            Next
        End Sub
        Public Overloads Sub PopulateColumns(dataSource As Object)
            Columns.Clear()
            Dim i = 0
            For Each n In XtraEditors.Repository.DataRows.MemberNames(dataSource)
                Dim c As New GridColumn() With {.FieldName = n, .Name = "col" & n}
                Columns.Add(c)
                c.VisibleIndex = i
                i += 1
            Next
        End Sub
        Friend Function VisibleColumnsOrdered() As List(Of GridColumn)
            Return Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
        End Function
        Public ReadOnly Property VisibleColumns As List(Of GridColumn)
            Get
                Return VisibleColumnsOrdered()
            End Get
        End Property

        Friend Overrides Sub DataSourceChanged()
            _focusedRow = GridControl.InvalidRowHandle
            If OptionsBehavior.AutoPopulateColumns AndAlso Columns.Count = 0 Then PopulateColumns()
            _dirty = True
            LayoutChanged()
            If RowCount > 0 Then SetFocusedRow(0, True)
        End Sub
        Public Overrides Sub BeginUpdate()
            _lock += 1
        End Sub
        Public Overrides Sub EndUpdate()
            If _lock > 0 Then _lock -= 1
            If _lock = 0 Then LayoutChanged()
        End Sub
        Public Overrides Sub RefreshData()
            If FocusedRowHandle >= RowCount Then FocusedRowHandle = RowCount - 1
            LayoutChanged()
        End Sub
        Public Sub RefreshRow(rowHandle As Integer)
            If Dgv IsNot Nothing AndAlso IsShown AndAlso rowHandle >= 0 AndAlso rowHandle < Dgv.Rows.Count Then Dgv.InvalidateRow(rowHandle)
        End Sub
        Public Sub UpdateCurrentRow()
            If Dgv IsNot Nothing AndAlso IsShown Then Dgv.EndEdit()
        End Sub
        Public Function PostEditor() As Boolean
            If Dgv IsNot Nothing AndAlso IsShown Then Return Dgv.EndEdit()
            Return True
        End Function
        Public Sub CloseEditor()
            PostEditor()
        End Sub
        Public Sub HideEditor()
            If Dgv IsNot Nothing AndAlso IsShown Then Dgv.CancelEdit() : Dgv.EndEdit()
        End Sub
        Public Sub ShowEditor()
            If Dgv IsNot Nothing AndAlso IsShown Then Dgv.BeginEdit(True)
        End Sub
        Public Function IsEditing() As Boolean
            Return Dgv IsNot Nothing AndAlso IsShown AndAlso Dgv.IsCurrentCellInEditMode
        End Function
        Public ReadOnly Property IsEditorFocused As Boolean
            Get
                Return IsEditing()
            End Get
        End Property
        ''' <summary>The text box of the cell being edited (Nothing when no cell is edited).</summary>
        Public ReadOnly Property ActiveEditor As ActiveCellEditor
            Get
                If Not IsEditing() Then Return Nothing
                Return New ActiveCellEditor(Dgv)
            End Get
        End Property
        ''' <summary>
        ''' Gives the edit control's text, so the value is a String whatever the column type; the
        ''' library's EditingValue holds the editor's typed value.
        ''' </summary>
        Public ReadOnly Property EditingValue As Object
            Get
                If Not IsEditing() Then Return Nothing
                Return Dgv.EditingControl?.Text
            End Get
        End Property
        Public Sub DeleteRow(rowHandle As Integer)
            Dim row = GetRow(rowHandle)
            If row Is Nothing Then Return
            Dim drv = TryCast(row, DataRowView)
            If drv IsNot Nothing Then
                drv.Delete()
            Else
                List().RemoveAt(rowHandle)
            End If
            RefreshData()
        End Sub
        Public Sub DeleteSelectedRows()
            For Each h In GetSelectedRows().OrderByDescending(Function(x) x)
                DeleteRow(h)
            Next
        End Sub
        Public Sub AddNewRow()
            Dim l = List()
            If l Is Nothing Then Return
            Dim dv = TryCast(l, DataView)
            If dv IsNot Nothing Then
                ' This stub appends the new row to the table at once and then focuses it as the
                ' last handle. The library's AddNewRow instead focuses the new item row
                ' (NewItemRowHandle) and commits it to the data source only when that row is
                ' ended.
                dv.Table.Rows.Add(dv.Table.NewRow())
            Else
                Dim bl = TryCast(l, IBindingList)
                If bl IsNot Nothing AndAlso bl.AllowNew Then bl.AddNew()
            End If
            LayoutChanged()
            FocusedRowHandle = RowCount - 1
        End Sub

        Public Overridable Sub BestFitColumns()
            If Dgv IsNot Nothing AndAlso IsShown Then
                Dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                For Each dc As DataGridViewColumn In Dgv.Columns.Cast(Of DataGridViewColumn)().ToList()
                    Dim gc = TryCast(dc.Tag, GridColumn)
                    If gc IsNot Nothing Then gc.Width = dc.Width
                Next
            End If
        End Sub

        Protected Overridable ReadOnly Property ShowColumnHeaders As Boolean
            Get
                Return True
            End Get
        End Property
        Protected Overridable ReadOnly Property AutoWidth As Boolean
            Get
                Return False
            End Get
        End Property
        Protected Overridable ReadOnly Property ShowFooterPanel As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Builds the grid's columns from the visible view columns and binds the rows.</summary>
        Public Overrides Sub LayoutChanged()
            _dirty = True
            If _lock > 0 OrElse _building OrElse Not IsShown OrElse GridControl.IsLocked Then Return
            _building = True
            Try
                Dim d = Dgv
                Dim keepRow = _focusedRow
                d.DataSource = Nothing
                d.Columns.Clear()
                Dim ro = OptionsBehavior.ReadOnly OrElse Not OptionsBehavior.Editable
                For Each gc In VisibleColumnsOrdered()
                    Dim dc As DataGridViewColumn
                    Dim t = gc.ColumnType
                    Dim chk = TryCast(gc.ColumnEdit, RepositoryItemCheckEdit)
                    If chk IsNot Nothing OrElse (gc.ColumnEdit Is Nothing AndAlso t Is GetType(Boolean)) Then
                        Dim cc As New DataGridViewCheckBoxColumn()
                        If chk IsNot Nothing AndAlso t IsNot GetType(Boolean) Then
                            cc.TrueValue = chk.ValueChecked : cc.FalseValue = chk.ValueUnchecked
                        End If
                        dc = cc
                    Else
                        dc = New DataGridViewTextBoxColumn()
                    End If
                    dc.DataPropertyName = gc.FieldName
                    dc.Name = If(gc.Name = "", gc.FieldName, gc.Name)
                    dc.HeaderText = gc.GetCaption()
                    dc.Width = Math.Max(gc.Width, Math.Max(gc.MinWidth, 20))
                    dc.Tag = gc
                    dc.ReadOnly = ro OrElse Not gc.OptionsColumn.AllowEdit OrElse gc.OptionsColumn.ReadOnly
                    dc.SortMode = If(gc.OptionsColumn.AllowSort = DefaultBoolean.False OrElse Not AllowSorting(), DataGridViewColumnSortMode.NotSortable, DataGridViewColumnSortMode.Automatic)
                    If gc.AppearanceCell.BackColor <> Color.Empty Then dc.DefaultCellStyle.BackColor = gc.AppearanceCell.BackColor
                    If gc.AppearanceCell.ForeColor <> Color.Empty Then dc.DefaultCellStyle.ForeColor = gc.AppearanceCell.ForeColor
                    If gc.AppearanceCell.Options.UseFont Then dc.DefaultCellStyle.Font = gc.AppearanceCell.Font
                    If gc.AppearanceHeader.Options.UseFont Then dc.HeaderCell.Style.Font = gc.AppearanceHeader.Font
                    d.Columns.Add(dc)
                Next
                d.AutoSizeColumnsMode = If(AutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
                d.ColumnHeadersVisible = ShowColumnHeaders
                d.MultiSelect = OptionsSelection.MultiSelect
                d.SelectionMode = If(OptionsSelection.MultiSelect, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
                If Appearance.Row.Options.UseFont Then d.DefaultCellStyle.Font = Appearance.Row.Font
                If Appearance.HeaderPanel.Options.UseFont Then d.ColumnHeadersDefaultCellStyle.Font = Appearance.HeaderPanel.Font
                d.DataSource = List()
                UpdateFooter()
                _dirty = False
                If keepRow <> GridControl.InvalidRowHandle Then
                    _focusedRow = GridControl.InvalidRowHandle
                    If RowCount > 0 Then SetFocusedRow(Math.Max(0, Math.Min(keepRow, RowCount - 1)), True)
                End If
            Finally
                _building = False
            End Try
        End Sub
        Protected Overridable Function AllowSorting() As Boolean
            Return True
        End Function
        ''' <summary>Shows the column footer summaries (and the group summaries over all rows) under the grid.</summary>
        Friend Sub UpdateFooter()
            If Not IsShown Then Return
            Dim f = GridControl.Footer
            Dim parts As New List(Of String)
            If ShowFooterPanel Then
                Dim all = Enumerable.Range(0, RowCount).ToList()
                For Each gc In VisibleColumnsOrdered()
                    For Each s In gc.Summary
                        Dim t = s.GetText(Me, all)
                        If t <> "" Then parts.Add(gc.GetCaption() & ": " & t)
                    Next
                Next
            End If
            f.Text = String.Join("    ", parts)
            f.Visible = parts.Count > 0
        End Sub

        Private Sub MoveCurrentCell()
            Dim d = Dgv
            If d Is Nothing OrElse Not IsShown OrElse _building Then Return
            If _focusedRow < 0 OrElse _focusedRow >= d.Rows.Count OrElse d.Columns.Count = 0 Then Return
            Dim colIdx = 0
            If _focusedCol IsNot Nothing Then
                For Each dc As DataGridViewColumn In d.Columns
                    If dc.Tag Is _focusedCol Then colIdx = dc.Index
                Next
            ElseIf d.CurrentCell IsNot Nothing Then
                colIdx = d.CurrentCell.ColumnIndex
            End If
            _building = True
            Try
                d.CurrentCell = d.Rows(_focusedRow).Cells(colIdx)
            Catch ex As InvalidOperationException
            Finally
                _building = False
            End Try
        End Sub

        ' ---- grid events ----
        Protected Overrides Sub Hook(d As DataGridView)
            MyBase.Hook(d)
            AddHandler d.CurrentCellChanged, AddressOf OnCurrentCellChanged
            AddHandler d.CellBeginEdit, AddressOf OnCellBeginEdit
            AddHandler d.EditingControlShowing, AddressOf OnEditingControlShowing
            AddHandler d.CellValidating, AddressOf OnCellValidating
            AddHandler d.CellValueChanged, AddressOf OnCellValueChanged
            AddHandler d.CellEndEdit, AddressOf OnCellEndEdit
            AddHandler d.RowValidating, AddressOf OnRowValidating
            AddHandler d.CellFormatting, AddressOf OnCellFormatting
            AddHandler d.CurrentCellDirtyStateChanged, AddressOf OnDirtyStateChanged
            AddHandler d.DataError, AddressOf OnDataError
            AddHandler d.SelectionChanged, AddressOf OnSelectionChanged
            AddHandler d.DataBindingComplete, AddressOf OnBindingComplete
            AddHandler d.CellMouseDown, AddressOf OnCellMouseDown
            AddHandler d.CellMouseUp, AddressOf OnCellMouseUp
        End Sub
        Protected Overrides Sub Unhook(d As DataGridView)
            MyBase.Unhook(d)
            RemoveHandler d.CurrentCellChanged, AddressOf OnCurrentCellChanged
            RemoveHandler d.CellBeginEdit, AddressOf OnCellBeginEdit
            RemoveHandler d.EditingControlShowing, AddressOf OnEditingControlShowing
            RemoveHandler d.CellValidating, AddressOf OnCellValidating
            RemoveHandler d.CellValueChanged, AddressOf OnCellValueChanged
            RemoveHandler d.CellEndEdit, AddressOf OnCellEndEdit
            RemoveHandler d.RowValidating, AddressOf OnRowValidating
            RemoveHandler d.CellFormatting, AddressOf OnCellFormatting
            RemoveHandler d.CurrentCellDirtyStateChanged, AddressOf OnDirtyStateChanged
            RemoveHandler d.DataError, AddressOf OnDataError
            RemoveHandler d.SelectionChanged, AddressOf OnSelectionChanged
            RemoveHandler d.DataBindingComplete, AddressOf OnBindingComplete
            RemoveHandler d.CellMouseDown, AddressOf OnCellMouseDown
            RemoveHandler d.CellMouseUp, AddressOf OnCellMouseUp
        End Sub
        Private Sub OnBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs)
            If IsShown AndAlso Not _building Then MoveCurrentCell()
        End Sub
        Private Function ColAt(index As Integer) As GridColumn
            If index < 0 OrElse index >= Dgv.Columns.Count Then Return Nothing
            Return TryCast(Dgv.Columns(index).Tag, GridColumn)
        End Function
        Private Sub OnCurrentCellChanged(sender As Object, e As EventArgs)
            ' moves made by binding (not by the user, who focuses the grid first) keep the view's focused row
            If Not IsShown OrElse _building OrElse Not Dgv.ContainsFocus Then Return
            Dim c = Dgv.CurrentCell
            If c Is Nothing Then Return
            SetFocusedRow(c.RowIndex, False)
            SetFocusedColumn(ColAt(c.ColumnIndex), False)
        End Sub
        Private Sub OnCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            If Not IsShown Then Return
            Dim col = ColAt(e.ColumnIndex)
            If col IsNot Nothing AndAlso Not col.OptionsColumn.AllowFocus Then e.Cancel = True : Return
            ' the editor opens on the focused cell: ShowingEditor sees its row and column focused
            SetFocusedRow(e.RowIndex, False)
            If col IsNot Nothing Then SetFocusedColumn(col, False)
            Dim ce As New CancelEventArgs()
            RaiseEvent ShowingEditor(Me, ce)
            e.Cancel = ce.Cancel
            If Not e.Cancel Then _editValueAtStart = GetRowCellValue(e.RowIndex, col)
        End Sub
        Private Sub OnEditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
            If Not IsShown Then Return
            RemoveHandler e.Control.TextChanged, AddressOf OnEditorTextChanged
            AddHandler e.Control.TextChanged, AddressOf OnEditorTextChanged
            RaiseEvent ShownEditor(Me, EventArgs.Empty)
        End Sub
        Private Sub OnEditorTextChanged(sender As Object, e As EventArgs)
            If Not IsShown OrElse Not IsEditing() OrElse Dgv.CurrentCell Is Nothing Then Return
            ' Value here is the edit control's text, raised on each text change; the library
            ' passes the editor's current typed value with CellValueChanging.
            RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs(Dgv.CurrentCell.RowIndex, ColAt(Dgv.CurrentCell.ColumnIndex), DirectCast(sender, Control).Text))
        End Sub
        ' A click anywhere in a check cell toggles it, as the library's check editor does; the inner grid
        ' toggles only a click on the glyph, so after the click a cell that kept its state is toggled.
        Private _checkAtDown As Object
        Private Sub OnCellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs)
            If IsShown AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then _checkAtDown = Dgv(e.ColumnIndex, e.RowIndex).EditedFormattedValue
        End Sub
        Private Sub OnCellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs)
            If Not IsShown OrElse e.Button <> MouseButtons.Left OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim cell = TryCast(Dgv(e.ColumnIndex, e.RowIndex), DataGridViewCheckBoxCell)
            If cell Is Nothing OrElse cell.ReadOnly Then Return
            Dim atDown = _checkAtDown
            Dgv.BeginInvoke(New MethodInvoker(
                Sub()
                    If Dgv.CurrentCell IsNot cell OrElse Not Object.Equals(cell.EditedFormattedValue, atDown) Then Return
                    If Not Dgv.IsCurrentCellInEditMode AndAlso Not Dgv.BeginEdit(False) Then Return
                    cell.EditingCellFormattedValue = Not Object.Equals(cell.EditedFormattedValue, True)
                    Dgv.NotifyCurrentCellDirty(True)
                    Dgv.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End Sub))
        End Sub
        Private Sub OnDirtyStateChanged(sender As Object, e As EventArgs)
            If IsShown AndAlso TypeOf Dgv.CurrentCell Is DataGridViewCheckBoxCell AndAlso Dgv.IsCurrentCellDirty Then Dgv.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub
        Private Sub OnCellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs)
            If Not IsShown OrElse Not Dgv.IsCurrentCellInEditMode Then Return
            Dim col = ColAt(e.ColumnIndex)
            Dim v As Object = e.FormattedValue
            If col IsNot Nothing AndAlso TypeOf v Is String Then
                Dim t = If(Nullable.GetUnderlyingType(col.ColumnType), col.ColumnType)
                If CStr(v) = "" AndAlso t IsNot GetType(String) Then
                    v = DBNull.Value
                ElseIf t IsNot GetType(String) AndAlso t IsNot GetType(Object) Then
                    Try
                        v = Convert.ChangeType(v, t, Globalization.CultureInfo.CurrentCulture)
                    Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                    End Try
                End If
            End If
            Dim ve As New BaseContainerValidateEditorEventArgs(v)
            RaiseEvent ValidatingEditor(Me, ve)
            If Not ve.Valid Then
                e.Cancel = True
                Dgv.Rows(e.RowIndex).ErrorText = If(ve.ErrorText = "", "Invalid value", ve.ErrorText)
            Else
                Dgv.Rows(e.RowIndex).ErrorText = ""
            End If
        End Sub
        Private Sub OnCellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
            If Not IsShown OrElse _building OrElse e.RowIndex < 0 Then Return
            Dim col = ColAt(e.ColumnIndex)
            If col Is Nothing Then Return
            Dim v = GetRowCellValue(e.RowIndex, col)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(e.RowIndex, col, v))
            UpdateFooter()
        End Sub
        Private Sub OnCellEndEdit(sender As Object, e As DataGridViewCellEventArgs)
            If Not IsShown Then Return
            ' a bound DataRowView keeps the typed value until the row is ended: push it into the row now
            Dim drv = TryCast(GetRow(e.RowIndex), DataRowView)
            If drv IsNot Nothing AndAlso drv.IsEdit Then
                Try
                    drv.EndEdit()
                Catch ex As Exception When TypeOf ex Is ConstraintException OrElse TypeOf ex Is NoNullAllowedException
                End Try
            End If
            RaiseEvent HiddenEditor(Me, EventArgs.Empty)
        End Sub
        Private Sub OnRowValidating(sender As Object, e As DataGridViewCellCancelEventArgs)
            If Not IsShown OrElse _building OrElse e.RowIndex < 0 OrElse e.RowIndex >= RowCount Then Return
            If Not Dgv.IsCurrentRowDirty Then Return
            Dim ve As New ValidateRowEventArgs(e.RowIndex, GetRow(e.RowIndex))
            RaiseEvent ValidateRow(Me, ve)
            If Not ve.Valid Then
                e.Cancel = True
                Dgv.Rows(e.RowIndex).ErrorText = ve.ErrorText
            End If
        End Sub
        Private Sub OnCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If Not IsShown OrElse e.RowIndex < 0 Then Return
            Dim col = ColAt(e.ColumnIndex)
            If col Is Nothing Then Return
            If Not TypeOf Dgv.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
                e.Value = DisplayText(col, e.Value, e.RowIndex)
                e.FormattingApplied = True
            End If
            Dim se As New RowCellStyleEventArgs(e.RowIndex, col)
            RaiseEvent RowCellStyle(Me, se)
            If se.Appearance.BackColor <> Color.Empty Then e.CellStyle.BackColor = se.Appearance.BackColor
            If se.Appearance.ForeColor <> Color.Empty Then e.CellStyle.ForeColor = se.Appearance.ForeColor
            If se.Appearance.Options.UseFont Then e.CellStyle.Font = se.Appearance.Font
        End Sub
        Private Sub OnDataError(sender As Object, e As DataGridViewDataErrorEventArgs)
            If Not IsShown Then Return
            Dgv.Rows(e.RowIndex).ErrorText = e.Exception.Message
            e.ThrowException = False
        End Sub
        Private Sub OnSelectionChanged(sender As Object, e As EventArgs)
            If IsShown AndAlso Not _building Then RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The editor of the cell being edited, as the code reads it.</summary>
    Public Class ActiveCellEditor
        Private ReadOnly _d As DataGridView
        Friend Sub New(d As DataGridView)
            _d = d
        End Sub
        Public Property Text As String
            Get
                Return If(_d.EditingControl Is Nothing, "", _d.EditingControl.Text)
            End Get
            Set(value As String)
                If _d.EditingControl IsNot Nothing Then _d.EditingControl.Text = value
            End Set
        End Property
        ''' <summary>
        ''' In this stub EditValue is the editor's text, so a number or a date comes back as a
        ''' String; the library's ActiveEditor.EditValue holds the typed value.
        ''' </summary>
        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = Convert.ToString(value)
            End Set
        End Property
        Public Property IsModified As Boolean
            Get
                Return _d.IsCurrentCellDirty
            End Get
            Set(value As Boolean)
                If value Then _d.NotifyCurrentCellDirty(True)
            End Set
        End Property
        Public Sub SelectAll()
            Dim tb = TryCast(_d.EditingControl, TextBox)
            If tb IsNot Nothing Then tb.SelectAll()
        End Sub
    End Class

End Namespace
