' Stand-in for DevExpress (DevExpress.XtraGrid): GridControl shows the rows of its DataSource through its
' MainView in a WinForms DataGridView; views hold the columns, give and set cell values by row handle
' (= index of the row in the bound list) and raise the view events that the code handles.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid

    Public Enum ColumnFilterMode
        Value = 0
        DisplayText = 1
    End Enum

    Public Class GridSummaryItem
        Public Property FieldName As String = ""
        Public Property SummaryType As SummaryItemType = SummaryItemType.None
        Public Property DisplayFormat As String = ""
        Public Property Tag As Object
        Public Sub New()
        End Sub
        Public Sub New(summaryType As SummaryItemType, fieldName As String, displayFormat As String)
            Me.SummaryType = summaryType : Me.FieldName = fieldName : Me.DisplayFormat = If(displayFormat, "")
        End Sub
        ''' <summary>The summary text over the given rows of a view.</summary>
        Public Function GetText(view As ColumnView, rowHandles As IEnumerable(Of Integer)) As String
            If SummaryType = SummaryItemType.None Then Return ""
            Dim v = SummaryCalc.Compute(SummaryType, rowHandles.Select(Function(h) view.GetRowCellValue(h, FieldName)))
            Return SummaryCalc.Format(If(DisplayFormat = "", "{0}", DisplayFormat), v)
        End Function
    End Class

    Public Class GridColumnSummaryItem
        Inherits GridSummaryItem
        Public Sub New()
        End Sub
        Public Sub New(summaryType As SummaryItemType, fieldName As String, displayFormat As String)
            MyBase.New(summaryType, fieldName, displayFormat)
        End Sub
    End Class

    Public Class GridGroupSummaryItem
        Inherits GridSummaryItem
        Public Property ShowInGroupColumnFooter As GridColumn
        Public Sub New()
        End Sub
        Public Sub New(summaryType As SummaryItemType, fieldName As String, showInColumn As GridColumn, displayFormat As String)
            MyBase.New(summaryType, fieldName, displayFormat)
            ShowInGroupColumnFooter = showInColumn
        End Sub
    End Class

    Public Class GridSummaryItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridSummaryItem)
        Friend Owner As ColumnView
        Public Overloads Function Add(summaryType As SummaryItemType, fieldName As String, displayFormat As String) As GridSummaryItem
            Dim s As New GridColumnSummaryItem(summaryType, fieldName, displayFormat)
            Add(s)
            Return s
        End Function
        Public Overloads Function Add(summaryType As SummaryItemType, fieldName As String) As GridSummaryItem
            Return Add(summaryType, fieldName, "")
        End Function
        Public Sub AddRange(items As GridSummaryItem())
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As GridSummaryItem)
            MyBase.InsertItem(index, item)
            If Owner IsNot Nothing Then Owner.LayoutChanged()
        End Sub
    End Class

    Public Class ViewRepositoryCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseView)
        Friend Grid As GridControl
        Public Sub AddRange(views As BaseView())
            For Each v In views
                If Not Contains(v) Then Add(v)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As BaseView)
            MyBase.InsertItem(index, item)
            If item IsNot Nothing AndAlso item.GridControl Is Nothing Then item.GridControl = Grid
        End Sub
    End Class

    Public Class RepositoryItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of RepositoryItem)
        Public Sub AddRange(items As RepositoryItem())
            For Each i In items
                Add(i)
            Next
        End Sub
    End Class

    Public Class ControlNavigator
        Public Property Margin As Padding
        Public Property Buttons As Object
    End Class

    ''' <summary>The grid control: a DataGridView that shows the rows of DataSource in the main view's columns.</summary>
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Public Const AutoFilterRowHandle As Integer = -2147483646
        Public Const InvalidRowHandle As Integer = -2147483648
        Public Const NewItemRowHandle As Integer = -2147483647

        Friend ReadOnly Dgv As New DataGridView()
        Friend ReadOnly Footer As New Label()
        Private _ds As Object
        Private _member As String = ""
        Private _main As BaseView
        Private _lock As Integer
        Public ReadOnly Property ViewCollection As New ViewRepositoryCollection()
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection()
        Public ReadOnly Property EmbeddedNavigator As New ControlNavigator()
        Public Property UseEmbeddedNavigator As Boolean
        Public Property LookAndFeel As New LookAndFeel.UserLookAndFeel()
        Public Property ShowOnlyPredefinedDetails As Boolean

        Public Sub New()
            ViewCollection.Grid = Me
            Dgv.Dock = DockStyle.Fill
            Dgv.AutoGenerateColumns = False
            Dgv.AllowUserToAddRows = False
            Dgv.AllowUserToDeleteRows = False
            Dgv.RowHeadersWidth = 24
            Dgv.BackgroundColor = SystemColors.Window
            Dgv.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            Footer.Dock = DockStyle.Bottom
            Footer.Height = 20
            Footer.Visible = False
            Footer.TextAlign = ContentAlignment.MiddleLeft
            Footer.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            Controls.Add(Dgv)
            Controls.Add(Footer)
            Size = New Size(400, 200)
            ' the grid control raises the mouse and key events of its inner grid (handlers join the GridControl)
            AddHandler Dgv.Click, Sub(s, e) OnClick(e)
            AddHandler Dgv.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler Dgv.MouseDown, Sub(s, e) OnMouseDown(e)
            AddHandler Dgv.MouseUp, Sub(s, e) OnMouseUp(e)
            AddHandler Dgv.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler Dgv.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler Dgv.KeyUp, Sub(s, e) OnKeyUp(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        Public Property MainView As BaseView
            Get
                If _main Is Nothing Then MainView = New Views.Grid.GridView()
                Return _main
            End Get
            Set(value As BaseView)
                If _main Is value Then Return
                _main = value
                If value IsNot Nothing Then
                    value.GridControl = Me
                    If Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                    value.DataSourceChanged()
                End If
            End Set
        End Property
        Public ReadOnly Property DefaultView As BaseView
            Get
                Return MainView
            End Get
        End Property
        ''' <summary>
        ''' In this stub the getter always returns MainView and setting the property does nothing,
        ''' whereas in DevExpress FocusedView returns whichever view has focus, such as a detail
        ''' view, and setting it moves the focus to that view.
        ''' </summary>
        Public Property FocusedView As BaseView
            Get
                Return MainView
            End Get
            Set(value As BaseView)
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return _ds
            End Get
            Set(value As Object)
                _ds = value
                MainView.DataSourceChanged()
            End Set
        End Property
        Public Property DataMember As String
            Get
                Return _member
            End Get
            Set(value As String)
                _member = If(value, "")
                If _ds IsNot Nothing Then MainView.DataSourceChanged()
            End Set
        End Property

        ''' <summary>The bound list: a DataView for tables, the list itself otherwise.</summary>
        Friend Function BoundList() As IList
            Dim ds = _ds
            If TypeOf ds Is DataSet Then
                Dim set1 = DirectCast(ds, DataSet)
                If _member <> "" AndAlso set1.Tables.Contains(_member) Then
                    ds = set1.Tables(_member)
                ElseIf set1.Tables.Count > 0 Then
                    ds = set1.Tables(0)
                Else
                    Return Nothing
                End If
            End If
            If TypeOf ds Is DataTable Then Return DirectCast(ds, DataTable).DefaultView
            If TypeOf ds Is IListSource Then Return DirectCast(ds, IListSource).GetList()
            Return TryCast(ds, IList)
        End Function

        Public Sub BeginUpdate()
            _lock += 1
        End Sub
        Public Sub EndUpdate()
            If _lock > 0 Then _lock -= 1
            If _lock = 0 AndAlso _main IsNot Nothing Then _main.LayoutChanged()
        End Sub
        Friend ReadOnly Property IsLocked As Boolean
            Get
                Return _lock > 0
            End Get
        End Property
        Public Sub ForceInitialize()
            If _main IsNot Nothing Then _main.LayoutChanged()
        End Sub
        Public Sub RefreshDataSource()
            If _main IsNot Nothing Then _main.RefreshData()
        End Sub

        Public Sub ExportToXls(path As String)
            ExportTable(path, vbTab)
        End Sub
        Public Sub ExportToXlsx(path As String)
            ExportTable(path, vbTab)
        End Sub
        Public Sub ExportToCsv(path As String)
            ExportTable(path, ",")
        End Sub
        Public Sub ExportToText(path As String)
            ExportTable(path, vbTab)
        End Sub
        ''' <summary>Writes the visible columns and rows as delimited text (the spreadsheet formats are not rebuilt).</summary>
        Private Sub ExportTable(path As String, sep As String)
            Dim v = TryCast(MainView, ColumnView)
            If v Is Nothing Then Return
            Dim cols = v.VisibleColumnsOrdered()
            Dim q = Function(s As String) If(sep = "," AndAlso (s.Contains(",") OrElse s.Contains("""")), """" & s.Replace("""", """""") & """", s)
            Using w As New IO.StreamWriter(path, False, System.Text.Encoding.UTF8)
                w.WriteLine(String.Join(sep, cols.Select(Function(c) q(c.GetCaption()))))
                For h = 0 To v.RowCount - 1
                    Dim hh = h
                    w.WriteLine(String.Join(sep, cols.Select(Function(c) q(v.GetRowCellDisplayText(hh, c)))))
                Next
            End Using
        End Sub

        Public Sub ShowPrintPreview()
            Dim v = TryCast(MainView, ColumnView)
            If v Is Nothing Then Return
            Dim ps As New XtraPrinting.PrintingSystem()
            Dim cols = v.VisibleColumnsOrdered()
            Dim lines As New List(Of String())
            lines.Add(cols.Select(Function(c) c.GetCaption()).ToArray())
            For h = 0 To v.RowCount - 1
                Dim hh = h
                lines.Add(cols.Select(Function(c) v.GetRowCellDisplayText(hh, c)).ToArray())
            Next
            ps.Document.AddTable(lines)
            ps.PreviewFormEx.ShowDialog()
        End Sub
        ''' <summary>
        ''' Print only opens the print preview dialog in this stub, whereas in DevExpress
        ''' GridControl.Print sends the grid straight to the printer without showing a preview.
        ''' </summary>
        Public Sub Print()
            ShowPrintPreview()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowFocus As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property AllowSort As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowMerge As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowMove As Boolean = True
        Public Property AllowSize As Boolean = True
        Public Property AllowGroup As DefaultBoolean = DefaultBoolean.Default
        Public Property FixedWidth As Boolean
        Public Property ShowCaption As Boolean = True
        Public Property ShowInCustomizationForm As Boolean = True
        Public Property AllowShowHide As Boolean = True
        Public Property TabStop As Boolean = True
    End Class

    Public Class OptionsColumnFilter
        Public Property AllowFilter As Boolean = True
        Public Property AllowAutoFilter As Boolean = True
        Public Property FilterPopupMode As Integer
        Public Property AutoFilterCondition As Integer
    End Class

    ''' <summary>A grid column: shows the FieldName of each row under its Caption.</summary>
    Public Class GridColumn
        Inherits Component
        Friend View As ColumnView
        Private _visible As Boolean
        Private _visibleIndex As Integer = -1
        Private _caption As String = ""
        Private _width As Integer = 75
        Private _field As String = ""
        Private _edit As RepositoryItem
        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property OptionsColumn As New OptionsColumn()
        Public Property OptionsFilter As New OptionsColumnFilter()
        Public Property AppearanceCell As New AppearanceObject()
        Public Property AppearanceHeader As New AppearanceObject()
        Public Property DisplayFormat As New FormatInfo()
        Public Property MinWidth As Integer
        Public Property MaxWidth As Integer
        Public Property ToolTip As String = ""
        Public Property AllowSummaryMenu As Boolean = True
        Public Property UnboundType As Integer
        Public Property FilterMode As XtraGrid.ColumnFilterMode
        Public Property SortOrder As ColumnSortOrder
        Public Property Fixed As Integer
        Public ReadOnly Property Summary As New XtraGrid.GridSummaryItemCollection()
        Private _group As Integer = -1

        Public Property FieldName As String
            Get
                Return _field
            End Get
            Set(value As String)
                _field = If(value, "")
                Changed()
            End Set
        End Property
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                Changed()
            End Set
        End Property
        Public Function GetCaption() As String
            Return If(_caption = "", _field, _caption)
        End Function
        Public Function GetTextCaption() As String
            Return GetCaption()
        End Function
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                Changed()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If _visible = value Then Return
                _visible = value
                If value AndAlso _visibleIndex < 0 Then _visibleIndex = If(View Is Nothing, 0, View.Columns.Where(Function(c) c.Visible AndAlso c IsNot Me).Select(Function(c) c.VisibleIndex + 1).DefaultIfEmpty(0).Max())
                If Not value Then _visibleIndex = -1
                Changed()
            End Set
        End Property
        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                _visibleIndex = value
                _visible = value >= 0
                Changed()
            End Set
        End Property
        Public Property GroupIndex As Integer
            Get
                Return _group
            End Get
            Set(value As Integer)
                _group = value
                Changed()
            End Set
        End Property
        Public Property ColumnEdit As RepositoryItem
            Get
                Return _edit
            End Get
            Set(value As RepositoryItem)
                _edit = value
                Changed()
            End Set
        End Property
        ''' <summary>The first summary of the column (footer).</summary>
        Public Property SummaryItem As XtraGrid.GridColumnSummaryItem
            Get
                If Summary.Count = 0 Then Summary.Add(New XtraGrid.GridColumnSummaryItem() With {.FieldName = _field})
                Return DirectCast(Summary(0), XtraGrid.GridColumnSummaryItem)
            End Get
            Set(value As XtraGrid.GridColumnSummaryItem)
                Summary.Clear()
                If value IsNot Nothing Then Summary.Add(value)
            End Set
        End Property
        ''' <summary>The type of the bound field (Object when it is not known).</summary>
        Public ReadOnly Property ColumnType As Type
            Get
                If View IsNot Nothing Then
                    Dim t = View.FieldType(_field)
                    If t IsNot Nothing Then Return t
                End If
                Return GetType(Object)
            End Get
        End Property
        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                Return If(View Is Nothing, -1, View.Columns.IndexOf(Me))
            End Get
        End Property
        Public ReadOnly Property ColumnHandle As Integer
            Get
                Return AbsoluteIndex
            End Get
        End Property
        Public Sub BestFit()
            If View IsNot Nothing Then View.BestFitColumns()
        End Sub
        Private Sub Changed()
            If View IsNot Nothing Then View.LayoutChanged()
        End Sub
        Public Overrides Function ToString() As String
            Return GetCaption()
        End Function
    End Class

    Public Class TileViewColumn
        Inherits GridColumn
    End Class

    Public Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)
        Friend ReadOnly Owner As ColumnView
        Friend Sub New(owner As ColumnView)
            Me.Owner = owner
        End Sub
        Public ReadOnly Property View As ColumnView
            Get
                Return Owner
            End Get
        End Property
        ''' <summary>The column bound to the field (or so named); Nothing when there is none.</summary>
        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return ColumnByFieldName(fieldName)
            End Get
        End Property
        Public Function ColumnByFieldName(fieldName As String) As GridColumn
            Dim c = Me.FirstOrDefault(Function(x) String.Equals(x.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
            Return c
        End Function
        Public Function ColumnByName(name As String) As GridColumn
            Return Me.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Overloads Function Add() As GridColumn
            Dim c As New GridColumn()
            Add(c)
            Return c
        End Function
        Public Function AddField(fieldName As String) As GridColumn
            Dim c As New GridColumn() With {.FieldName = fieldName}
            Add(c)
            Return c
        End Function
        Public Function AddVisible(fieldName As String, Optional caption As String = "") As GridColumn
            Dim c As New GridColumn() With {.FieldName = fieldName, .Caption = caption}
            Add(c)
            c.Visible = True
            Return c
        End Function
        Public Sub AddRange(columns As GridColumn())
            For Each c In columns
                Add(c)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            item.View = Owner
            MyBase.InsertItem(index, item)
            Owner.LayoutChanged()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).View = Nothing
            MyBase.RemoveItem(index)
            Owner.LayoutChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            For Each c In Me
                c.View = Nothing
            Next
            MyBase.ClearItems()
            Owner.LayoutChanged()
        End Sub
    End Class

End Namespace
