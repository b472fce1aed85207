' Stand-in for DevExpress (DevExpress.XtraNavBar): a navigation bar of groups and links shown as a tree.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraNavBar

    Public Enum NavBarDragDrop
        [Default] = 0
        None = 1
        AllowDrag = 2
        AllowDrop = 4
        AllowOutsideDrop = 8
    End Enum

    Public Enum NavBarViewKind
        [Default] = 0
        ExplorerBar = 1
        SideBar = 2
        NavigationPane = 3
    End Enum

    ''' <summary>Base of groups and items: caption and tag.</summary>
    Public Class NavElement
        Inherits Component
        Private _caption As String = ""
        Friend OwnerBar As NavBarControl
        Public Property Name As String = ""
        Public Property Tag As Object
        ''' <summary>
        ''' Hint is never shown as a tooltip in this stub, unlike the real control. Only the Caption
        ''' setter calls Rebuild, so changing Visible or Enabled after adding does not redraw until
        ''' something else rebuilds. The real control updates at once.
        ''' </summary>
        Public Property Hint As String = ""
        Public Property Visible As Boolean = True
        Public Property Appearance As New AppearanceObject()
        Public Property ImageOptions As New DevExpress.XtraEditors.LabelControlImageOptions()
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                OwnerBar?.Rebuild()
            End Set
        End Property
    End Class

    Public Class NavBarItem
        Inherits NavElement
        Public Property Enabled As Boolean = True
        Public Event LinkClicked As NavBarLinkEventHandler
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub
        Friend Sub RaiseLinkClicked(e As NavBarLinkEventArgs)
            RaiseEvent LinkClicked(Me, e)
        End Sub
    End Class

    Public Class NavBarItemLink
        Public ReadOnly Property Item As NavBarItem
        Public ReadOnly Property Caption As String
            Get
                Return Item.Caption
            End Get
        End Property
        Public Sub New(item As NavBarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class NavLinkCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavBarItemLink)
        Friend Owner As NavBarGroup
        Public Overloads Function Add(item As NavBarItem) As NavBarItemLink
            Dim l As New NavBarItemLink(item)
            MyBase.Add(l)
            If Owner?.OwnerBar IsNot Nothing AndAlso Not Owner.OwnerBar.Items.Contains(item) Then Owner.OwnerBar.Items.Add(item)
            Owner?.OwnerBar?.Rebuild()
            Return l
        End Function
        Public Sub AddRange(links As NavBarItemLink())
            For Each l In links
                Add(l.Item)
            Next
        End Sub
    End Class

    Public Class NavBarGroup
        Inherits NavElement
        Public ReadOnly Property ItemLinks As New NavLinkCollection()
        Public Property Expanded As Boolean = True
        Public Property NavigationPaneVisible As Boolean = True
        Public Property GroupStyle As Integer
        Public Sub New()
            ItemLinks.Owner = Me
        End Sub
        Public Sub New(caption As String)
            Me.New()
            Me.Caption = caption
        End Sub
    End Class

    Public Class NavBarLinkEventArgs
        Inherits EventArgs
        Public ReadOnly Property Link As NavBarItemLink
        Public Sub New(link As NavBarItemLink)
            Me.Link = link
        End Sub
    End Class
    Public Delegate Sub NavBarLinkEventHandler(sender As Object, e As NavBarLinkEventArgs)

    Public Class NavGroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavBarGroup)
        Friend Owner As NavBarControl
        Public Overloads Function Add() As NavBarGroup
            Dim g As New NavBarGroup()
            Add(g)
            Return g
        End Function
        Public Sub AddRange(groups As NavBarGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As NavBarGroup)
            item.OwnerBar = Owner
            MyBase.InsertItem(index, item)
            Owner?.Rebuild()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner?.Rebuild()
        End Sub
    End Class

    Public Class NavItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavBarItem)
        Friend Owner As NavBarControl
        Public Sub AddRange(items As NavBarItem())
            For Each it In items
                Add(it)
            Next
        End Sub
        Public Overloads Function Add(caption As String) As NavBarItem
            Dim it As New NavBarItem(caption)
            Add(it)
            Return it
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As NavBarItem)
            item.OwnerBar = Owner
            MyBase.InsertItem(index, item)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner?.Rebuild()
        End Sub
    End Class

    Public Class NavBarAppearances
        Public Property Background As New AppearanceObject()
        Public Property Button As New AppearanceObject()
        Public Property ButtonDisabled As New AppearanceObject()
        Public Property ButtonHotTracked As New AppearanceObject()
        Public Property ButtonPressed As New AppearanceObject()
        Public Property GroupBackground As New AppearanceObject()
        Public Property GroupHeader As New AppearanceObject()
        Public Property GroupHeaderActive As New AppearanceObject()
        Public Property GroupHeaderHotTracked As New AppearanceObject()
        Public Property GroupHeaderPressed As New AppearanceObject()
        Public Property Hint As New AppearanceObject()
        Public Property Item As New AppearanceObject()
        Public Property ItemActive As New AppearanceObject()
        Public Property ItemDisabled As New AppearanceObject()
        Public Property ItemHotTracked As New AppearanceObject()
        Public Property ItemPressed As New AppearanceObject()
        Public Property LinkDropTarget As New AppearanceObject()
        Public Property NavigationPaneHeader As New AppearanceObject()
    End Class

    Public Class OptionsNavPane
        Public Property ExpandedWidth As Integer
        Public Property ShowOverflowPanel As Boolean = True
        Public Property ShowExpandButton As Boolean = True
    End Class

    ''' <summary>Groups with their item links in a tree; clicking a link raises LinkClicked.</summary>
    Public Class NavBarControl
        Inherits Control
        Implements ISupportInitialize
        Private ReadOnly _tree As New TreeView() With {.Dock = DockStyle.Fill, .HideSelection = False, .FullRowSelect = True}
        Private _lock As Integer
        Public ReadOnly Property Groups As New NavGroupCollection()
        Public ReadOnly Property Items As New NavItemCollection()
        ''' <summary>
        ''' Appearance, BorderStyle, DragDropFlags, PaintStyleKind, OptionsNavPane and LookAndFeel
        ''' are only stored in this stub and never read. The real control uses them to choose its
        ''' view and to style and lay out what it draws. This stub always shows a plain TreeView.
        ''' </summary>
        Public Property Appearance As New NavBarAppearances()
        ''' <summary>
        ''' ActiveGroup is only stored here. Selecting a group node does not set it, and setting it
        ''' changes nothing on screen. In the real control it is the group the user opens.
        ''' </summary>
        Public Property ActiveGroup As NavBarGroup
        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
        Public Property DragDropFlags As NavBarDragDrop
        Public Property PaintStyleKind As NavBarViewKind
        Public Property StoreDefaultPaintStyleName As Boolean
        Public Property OptionsNavPane As New OptionsNavPane()
        Public Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel()
        Public Event LinkClicked As NavBarLinkEventHandler
        Public Event LinkPressed As NavBarLinkEventHandler
        Public Sub New()
            Groups.Owner = Me
            Items.Owner = Me
            Controls.Add(_tree)
            AddHandler _tree.NodeMouseClick, Sub(s, e) Activate(e.Node)
            AddHandler _tree.KeyDown, Sub(s, e)
                                          If e.KeyCode = Keys.Enter AndAlso _tree.SelectedNode IsNot Nothing Then Activate(_tree.SelectedNode)
                                      End Sub
        End Sub
        Private Sub Activate(node As TreeNode)
            Dim link = TryCast(node.Tag, NavBarItemLink)
            If link Is Nothing OrElse Not link.Item.Enabled Then Return
            Dim args As New NavBarLinkEventArgs(link)
            RaiseEvent LinkPressed(Me, args)
            link.Item.RaiseLinkClicked(args)
            RaiseEvent LinkClicked(Me, args)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _lock += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub
        Public Sub BeginUpdate()
            _lock += 1
        End Sub
        Public Sub EndUpdate()
            If _lock > 0 Then _lock -= 1
            Rebuild()
        End Sub
        Friend Sub Rebuild()
            If _lock > 0 Then Return
            _tree.BeginUpdate()
            _tree.Nodes.Clear()
            For Each g In Groups
                If Not g.Visible Then Continue For
                Dim gn As New TreeNode(g.Caption) With {.Tag = g}
                For Each l In g.ItemLinks
                    If l.Item.Visible Then gn.Nodes.Add(New TreeNode(l.Item.Caption) With {.Tag = l, .ForeColor = If(l.Item.Enabled, SystemColors.WindowText, SystemColors.GrayText)})
                Next
                _tree.Nodes.Add(gn)
                ' Expanded is only read while rebuilding. When a user collapses or expands a node,
                ' the change is not written back to the group. In the real control, a user toggle
                ' changes Expanded.
                If g.Expanded Then gn.Expand()
            Next
            _tree.EndUpdate()
        End Sub
    End Class

End Namespace
