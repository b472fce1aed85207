' Stand-in for DevExpress (DevExpress.XtraTreeList): a TreeList shown as a WinForms TreeView; nodes hold
' their values by column and show the value of the first column as their text.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Namespace DevExpress.XtraTreeList

    Public Enum DrawFocusRectStyle
        None = 0
        CellFocus = 1
        RowFocus = 2
        RowFullFocus = 3
    End Enum

    Public Enum FindMode
        [Default] = 0
        Always = 1
        FindClick = 2
    End Enum

    Public Class TreeListAppearanceCollection
        Public Property FocusedCell As New AppearanceObject()
        Public Property FocusedRow As New AppearanceObject()
    End Class

    Public Class TreeListOptionsView
        Public Property AutoWidth As Boolean = True
        Public Property FocusRectStyle As DrawFocusRectStyle = DrawFocusRectStyle.CellFocus
        Public Property ShowColumns As Boolean = True
        Public Property ShowCaption As Boolean
        Public Property ShowRoot As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ShowHorzLines As Boolean = True
        Public Property ShowVertLines As Boolean = True
    End Class

    Public Class TreeListOptionsBehavior
        Public Property Editable As Boolean = True
        Public Property AutoNodeHeight As Boolean = True
    End Class

    Public Class TreeListOptionsSelection
        Public Property MultiSelect As Boolean
        Public Property UseIndicatorForSelection As Boolean = True
        Public Property SelectNodesOnRightClick As Boolean
        Public Property InvertSelection As Boolean
        Public Property EnableAppearanceFocusedRow As Boolean = True
        Public Property EnableAppearanceFocusedCell As Boolean = True
    End Class

    Public Class TreeListOptionsFind
        Public Property AllowFindPanel As Boolean = True
        Public Property AllowIncrementalSearch As Boolean
        Public Property AlwaysVisible As Boolean
        Public Property FindMode As FindMode = FindMode.Default
        Public Property HighlightFindResults As Boolean = True
        Public Property ShowClearButton As Boolean = True
        Public Property ShowFindButton As Boolean = True
    End Class

    ''' <summary>Tree of nodes whose values are kept per column; a node shows its first column's value.</summary>
    Public Class TreeList
        Inherits TreeView
        Implements ISupportInitialize

        Private ReadOnly _all As New List(Of TreeListNode)
        Private _nextId As Integer = 0

        Public Sub New()
            Columns = New TreeListColumnCollection(Me)
            HideSelection = False
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Appearance As New TreeListAppearanceCollection()
        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel()
        ''' <summary>
        ''' These option and appearance objects only hold values, and nothing in this stub reads
        ''' them, whereas the DevExpress TreeList uses them to change how rows are drawn, edited,
        ''' selected and searched.
        ''' </summary>
        Public ReadOnly Property OptionsView As New TreeListOptionsView()
        Public ReadOnly Property OptionsBehavior As New TreeListOptionsBehavior()
        Public ReadOnly Property OptionsSelection As New TreeListOptionsSelection()
        Public ReadOnly Property OptionsFind As New TreeListOptionsFind()
        Public ReadOnly Property Columns As TreeListColumnCollection

        ''' <summary>All nodes in the order they were appended.</summary>
        Public ReadOnly Property AllNodes As IList(Of TreeListNode)
            Get
                Return _all.AsReadOnly()
            End Get
        End Property

        Public Sub ClearNodes()
            _all.Clear()
            _nextId = 0
            MyBase.Nodes.Clear()
        End Sub

        ''' <summary>Appends a node under the node whose Id is parentNodeId; with no such node, at the root.</summary>
        Public Function AppendNode(nodeData As Object, parentNodeId As Integer) As TreeListNode
            Dim parent As TreeListNode = _all.Find(Function(n) n.Id = parentNodeId)
            Return AppendNode(nodeData, parent)
        End Function

        Public Function AppendNode(nodeData As Object, parentNode As TreeListNode) As TreeListNode
            Dim node As New TreeListNode(Me, _nextId, parentNode)
            _nextId += 1
            _all.Add(node)
            If parentNode Is Nothing Then MyBase.Nodes.Add(node.ViewNode) Else parentNode.ViewNode.Nodes.Add(node.ViewNode)
            Dim values = TryCast(nodeData, Object())
            If values IsNot Nothing Then
                For i As Integer = 0 To Math.Min(values.Length, Columns.Count) - 1
                    node.SetValue(Columns(i), values(i))
                Next
            End If
            Return node
        End Function

        ''' <summary>
        ''' Only this one column's value ever appears, as the node's text, while the DevExpress
        ''' TreeList draws every visible column as a cell of the node's row.
        ''' </summary>
        Friend Function DisplayColumn() As TreeListColumn
            Dim shown As TreeListColumn = Nothing
            For Each c As TreeListColumn In Columns
                If c.VisibleIndex >= 0 AndAlso (shown Is Nothing OrElse c.VisibleIndex < shown.VisibleIndex) Then shown = c
            Next
            If shown Is Nothing AndAlso Columns.Count > 0 Then shown = Columns(0)
            Return shown
        End Function

        Friend Sub RefreshTexts()
            For Each n In _all
                n.RefreshText()
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraTreeList.Columns

    Public Class TreeListColumn
        Friend Owner As TreeList
        Private _fieldName As String = ""
        Private _visibleIndex As Integer = -1
        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property FilterMode As DevExpress.XtraGrid.ColumnFilterMode
        Public Property FieldName As String
            Get
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = If(value, "")
                If Owner IsNot Nothing Then Owner.RefreshTexts()
            End Set
        End Property
        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                _visibleIndex = value
                If Owner IsNot Nothing Then Owner.RefreshTexts()
            End Set
        End Property
    End Class

    Public Class TreeListColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of TreeListColumn)
        Private ReadOnly _owner As TreeList
        Friend Sub New(owner As TreeList)
            _owner = owner
        End Sub
        Public Overloads Function Add() As TreeListColumn
            Dim c As New TreeListColumn()
            Add(c)
            Return c
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As TreeListColumn)
            item.Owner = _owner
            MyBase.InsertItem(index, item)
        End Sub
        Default Public Overloads ReadOnly Property Item(fieldName As String) As TreeListColumn
            Get
                For Each c In Me
                    If String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Return Nothing
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraTreeList.Nodes

    Public Class TreeListNode
        Private ReadOnly _tree As TreeList
        Private ReadOnly _values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend ReadOnly ViewNode As New TreeNode()

        Friend Sub New(tree As TreeList, id As Integer, parent As TreeListNode)
            _tree = tree : Me.Id = id : ParentNode = parent
            ViewNode.Tag = Me
        End Sub

        Public ReadOnly Property Id As Integer
        Public ReadOnly Property ParentNode As TreeListNode
        Public ReadOnly Property TreeList As TreeList
            Get
                Return _tree
            End Get
        End Property
        Public ReadOnly Property Level As Integer
            Get
                Return If(ParentNode Is Nothing, 0, ParentNode.Level + 1)
            End Get
        End Property

        Private Shared Function KeyOf(column As Object) As String
            Dim c = TryCast(column, TreeListColumn)
            If c IsNot Nothing Then Return c.FieldName
            Return Convert.ToString(column)
        End Function

        ''' <summary>column is a TreeListColumn or its field name.</summary>
        Public Sub SetValue(column As Object, value As Object)
            _values(KeyOf(column)) = value
            RefreshText()
        End Sub

        Public Function GetValue(column As Object) As Object
            Dim v As Object = Nothing
            _values.TryGetValue(KeyOf(column), v)
            Return v
        End Function

        Public Function GetDisplayText(column As Object) As String
            Dim v = GetValue(column)
            Return If(v Is Nothing OrElse IsDBNull(v), "", Convert.ToString(v))
        End Function

        Friend Sub RefreshText()
            Dim c = _tree.DisplayColumn()
            ViewNode.Text = If(c Is Nothing, "", GetDisplayText(c))
        End Sub
    End Class

End Namespace

Namespace DevExpress.Images

    ''' <summary>The gallery images by path ("images/richedit/x_16x16.png"); the stand-in ships none, so GetImage gives Nothing and the image collection puts a blank image in its place.</summary>
    Public Class ImageResourceCache
        Public Shared ReadOnly Property [Default] As New ImageResourceCache()
        ''' <summary>
        ''' For a path it knows, the DevExpress cache returns the image bundled under that path;
        ''' this one returns Nothing for every path.
        ''' </summary>
        Public Function GetImage(path As String) As System.Drawing.Image
            Return Nothing
        End Function
    End Class

End Namespace
