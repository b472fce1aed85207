' Stand-in for DevExpress (DevExpress.XtraLayout): a layout control that places its items' controls where the designer put them.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Utils

Namespace DevExpress.XtraLayout.Utils

    ''' <summary>Item padding; note the DevExpress order (left, right, top, bottom).</summary>
    <Serializable>
    Public Structure Padding
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
        Public Sub New(all As Integer)
            Left = all : Right = all : Top = all : Bottom = all
        End Sub
        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left : Me.Right = right : Me.Top = top : Me.Bottom = bottom
        End Sub
        Public Property All As Integer
            Get
                Return If(Left = Right AndAlso Right = Top AndAlso Top = Bottom, Left, -1)
            End Get
            Set(value As Integer)
                Left = value : Right = value : Top = value : Bottom = value
            End Set
        End Property
        Public ReadOnly Property Width As Integer
            Get
                Return Left + Right
            End Get
        End Property
        Public ReadOnly Property Height As Integer
            Get
                Return Top + Bottom
            End Get
        End Property
        Public Shared ReadOnly Property Empty As Padding
            Get
                Return New Padding(0)
            End Get
        End Property
    End Structure

    Public Enum LayoutVisibility
        Always = 0
        Never = 1
        OnlyInCustomization = 2
        OnlyInRuntime = 3
    End Enum

    Public Enum LayoutMode
        Regular = 0
        Flow = 1
        Table = 2
    End Enum

    Public Enum LayoutType
        Horizontal = 0
        Vertical = 1
    End Enum

    Public Enum InsertType
        Left = 0
        Right = 1
        Top = 2
        Bottom = 3
    End Enum

    ''' <summary>The items of a group.</summary>
    Public Class BaseItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseLayoutItem)
        Friend Owner As LayoutGroup
        Public Sub AddRange(items As BaseLayoutItem())
            For Each it In items
                If it IsNot Nothing AndAlso Not Contains(it) Then Add(it)
            Next
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As BaseLayoutItem
            Get
                Return Me.FirstOrDefault(Function(i) i.Name = name)
            End Get
        End Property
        Public Function FindByName(name As String) As BaseLayoutItem
            Return Item(name)
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As BaseLayoutItem)
            item.Parent = Owner
            MyBase.InsertItem(index, item)
            Owner?.Changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
            Owner?.Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            For Each it In Me
                it.Parent = Nothing
            Next
            MyBase.ClearItems()
            Owner?.Changed()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraLayout

    Public Enum SizeConstraintsType
        [Default] = 0
        SupportHorzAlignment = 1
        Custom = 2
    End Enum

    Public Enum TextAlignModeItem
        UseParentOptions = 0
        CustomSize = 1
        AutoSize = 2
        UseDefaultSettings = 3
    End Enum

    Public Enum TextAlignModeGroup
        UseParentOptions = 0
        AlignLocal = 1
        AlignWithChildren = 2
        AutoSize = 3
        CustomSize = 4
    End Enum

    Public Enum ItemDragDropMode
        [Default] = 0
        Disable = 1
        Allow = 2
    End Enum

    Public Enum SizeType
        Absolute = 0
        Percent = 1
        AutoSize = 2
    End Enum

    Public Class OptionsTableLayoutItem
        Public Property RowIndex As Integer
        Public Property ColumnIndex As Integer
        Public Property RowSpan As Integer = 1
        Public Property ColumnSpan As Integer = 1
    End Class

    Public Class RowDefinition
        Public Property Height As Double
        Public Property SizeType As SizeType
        Public Sub New()
        End Sub
        Public Sub New(height As Double, sizeType As SizeType)
            Me.Height = height : Me.SizeType = sizeType
        End Sub
    End Class

    Public Class ColumnDefinition
        Public Property Width As Double
        Public Property SizeType As SizeType
        Public Sub New()
        End Sub
        Public Sub New(width As Double, sizeType As SizeType)
            Me.Width = width : Me.SizeType = sizeType
        End Sub
    End Class

    Public Class DefinitionCollection(Of T)
        Inherits List(Of T)
    End Class

    Public Class OptionsTableLayoutGroup
        Public ReadOnly Property RowDefinitions As New DefinitionCollection(Of RowDefinition)
        Public ReadOnly Property ColumnDefinitions As New DefinitionCollection(Of ColumnDefinition)
    End Class

    Public Class OptionsToolTip
        Public Property ToolTip As String = ""
        Public Property ToolTipTitle As String = ""
        Public Property ToolTipIconType As ToolTipIconType
        Public Property IconToolTip As String = ""
    End Class

    Public Class OptionsItemText
        Public Property TextAlignMode As TextAlignModeGroup
        Public Property TextToControlDistance As Integer = 3
    End Class

    Public Class OptionsCustomization
        Public Property AllowDrag As ItemDragDropMode
        Public Property AllowDrop As ItemDragDropMode
    End Class

    Public Class CaptionImageOptions
        Public Property Image As Image
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property Location As GroupElementLocation
    End Class

    ''' <summary>Base of layout items: a rectangle inside its group, with an optional caption.</summary>
    Public Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize
        Private _text As String = ""
        Private _visibility As LayoutVisibility
        Private _textVisible As Boolean = True
        Private _location As Point
        Private _size As Size
        Private _enabled As Boolean = True
        Friend Parent As LayoutGroup
        Public Property Name As String = ""
        Public Property CustomizationFormText As String = ""
        Public Property Tag As Object
        Public Property AppearanceItemCaption As New AppearanceObject()
        Public Property AppearanceItemCaptionDisabled As New AppearanceObject()
        Public Property Padding As Utils.Padding = New Utils.Padding(2)
        Public Property Spacing As Utils.Padding = New Utils.Padding(0)
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType
        Public Property TextSize As Size
        Public Property TextToControlDistance As Integer = 3
        Public Property TextAlignMode As TextAlignModeItem
        Public Property TextLocation As Locations
        Public Property AllowHotTrack As Boolean
        Public Property ShowInCustomizationForm As Boolean = True
        Public Property AllowHide As Boolean = True
        Public Property AllowHtmlStringInCaption As Boolean
        Public Property OptionsTableLayoutItem As New OptionsTableLayoutItem()
        Public Property OptionsToolTip As New OptionsToolTip()

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Changed()
            End Set
        End Property
        Public Property TextVisible As Boolean
            Get
                Return _textVisible
            End Get
            Set(value As Boolean)
                _textVisible = value
                Changed()
            End Set
        End Property
        Public Property Location As Point
            Get
                Return _location
            End Get
            Set(value As Point)
                _location = value
                Changed()
            End Set
        End Property
        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(value As Size)
                _size = value
                Changed()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return _size.Width
            End Get
            Set(value As Integer)
                Size = New Size(value, _size.Height)
            End Set
        End Property
        Public Property Height As Integer
            Get
                Return _size.Height
            End Get
            Set(value As Integer)
                Size = New Size(_size.Width, value)
            End Set
        End Property
        Public ReadOnly Property X As Integer
            Get
                Return _location.X
            End Get
        End Property
        Public ReadOnly Property Y As Integer
            Get
                Return _location.Y
            End Get
        End Property
        Public ReadOnly Property Bounds As Rectangle
            Get
                Return New Rectangle(_location, _size)
            End Get
        End Property
        Public Property Visibility As LayoutVisibility
            Get
                Return _visibility
            End Get
            Set(value As LayoutVisibility)
                _visibility = value
                Changed()
            End Set
        End Property
        Public Overridable Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Changed()
            End Set
        End Property
        ''' <summary>Shown at run time (its own visibility and that of its groups).</summary>
        Public Property Visible As Boolean
            Get
                Return IsShown()
            End Get
            Set(value As Boolean)
                Visibility = If(value, LayoutVisibility.Always, LayoutVisibility.Never)
            End Set
        End Property
        Public ReadOnly Property IsHidden As Boolean
            Get
                Return Not IsShown()
            End Get
        End Property
        Friend Overridable Function IsShown() As Boolean
            If _visibility = LayoutVisibility.Never OrElse _visibility = LayoutVisibility.OnlyInCustomization Then Return False
            If Parent IsNot Nothing Then Return Parent.ChildrenShown(Me)
            Return True
        End Function
        Public ReadOnly Property Owner As LayoutControl
            Get
                Dim g As BaseLayoutItem = Me
                While g.Parent IsNot Nothing
                    g = g.Parent
                End While
                Dim grp = TryCast(g, LayoutGroup)
                Return If(grp Is Nothing, Nothing, grp.OwnerControl)
            End Get
        End Property
        Public ReadOnly Property ParentGroup As LayoutGroup
            Get
                Return Parent
            End Get
        End Property
        ''' <summary>Asks the layout control to place its controls again.</summary>
        Protected Friend Sub Changed()
            Dim o = Owner
            If o IsNot Nothing Then o.RequestLayout()
        End Sub
        ''' <summary>
        ''' HideToCustomization and RestoreFromCustomization only switch Visibility between
        ''' OnlyInCustomization and Always. The item stays in its group and is not added to
        ''' LayoutControl.HiddenItems, unlike DevExpress, which takes the item out of the layout and
        ''' lists it among the hidden items.
        ''' </summary>
        Public Sub HideToCustomization()
            Visibility = LayoutVisibility.OnlyInCustomization
        End Sub
        Public Sub RestoreFromCustomization()
            Visibility = LayoutVisibility.Always
        End Sub
    End Class

    ''' <summary>An item that holds one control, with its caption at the left or top.</summary>
    Public Class LayoutControlItem
        Inherits BaseLayoutItem
        Private _control As Control
        Public Property ControlAlignment As ContentAlignment = ContentAlignment.TopLeft
        Public Property TrimClientAreaToControl As Boolean = True
        Public Property FillControlToClientArea As Boolean = True
        Public Property ContentVisible As Boolean = True
        Public Property ImageOptions As New CaptionImageOptions()
        Public Sub New()
        End Sub
        Public Sub New(parent As LayoutControlGroup, control As Control)
            Me.Control = control
            If parent IsNot Nothing Then parent.Items.Add(Me)
        End Sub
        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(value As Control)
                _control = value
                Changed()
            End Set
        End Property
        Public Overrides Property Enabled As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(value As Boolean)
                MyBase.Enabled = value
                If _control IsNot Nothing Then _control.Enabled = value
            End Set
        End Property
    End Class

    Public Class EmptySpaceItem
        Inherits LayoutControlItem
        Public Sub New()
            TextVisible = False
        End Sub
    End Class

    Public Class SimpleSeparator
        Inherits EmptySpaceItem
        Public Sub New()
            TextVisible = False
        End Sub
    End Class

    Public Class SplitterItem
        Inherits BaseLayoutItem
        Public Sub New()
            TextVisible = False
        End Sub
    End Class

    ''' <summary>A caption with no control.</summary>
    Public Class SimpleLabelItem
        Inherits EmptySpaceItem
        Public Sub New()
            TextVisible = True
        End Sub
    End Class

    Public Class LayoutItemContainer
        Inherits BaseLayoutItem
        Public Property AppearanceGroup As New AppearanceObject()
        Public Property AppearanceTabPage As New AppearanceObject()
    End Class

    ''' <summary>A group of items, with or without a captioned border.</summary>
    Public Class LayoutGroup
        Inherits LayoutItemContainer
        Private _expanded As Boolean = True
        Private _borders As Boolean = True
        Friend OwnerControl As LayoutControl
        Public ReadOnly Property Items As New BaseItemCollection()
        Public Property EnableIndentsWithoutBorders As DefaultBoolean = DefaultBoolean.Default
        Public Property ExpandButtonVisible As Boolean
        Public Property ExpandOnDoubleClick As Boolean
        Public Property ExpandButtonLocation As GroupElementLocation
        Public Property HeaderButtonsLocation As GroupElementLocation
        Public Property GroupStyle As GroupStyle
        ''' <summary>
        ''' LayoutMode is stored but Arrange never reads it. Flow and Table groups are therefore
        ''' placed like Regular ones, from each item's Location and Size, and OptionsTableLayoutItem
        ''' and OptionsTableLayoutGroup have no effect. DevExpress instead positions such groups by
        ''' flow order or by their row and column definitions.
        ''' </summary>
        Public Property LayoutMode As LayoutMode
        Public Property CaptionImageOptions As New CaptionImageOptions()
        Public Property OptionsItemText As New OptionsItemText()
        Public Property OptionsCustomization As New OptionsCustomization()
        Public Property OptionsTableLayoutGroup As New OptionsTableLayoutGroup()
        Public Property DefaultLayoutType As LayoutType = LayoutType.Vertical

        Public Sub New()
            Items.Owner = Me
            Padding = New Utils.Padding(5)
        End Sub

        Public Property GroupBordersVisible As Boolean
            Get
                Return _borders
            End Get
            Set(value As Boolean)
                _borders = value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' Expanded = False here only hides the group's children through ChildrenShown; the group
        ''' keeps its designed frame size. DevExpress shrinks a collapsed group down to its caption
        ''' and lets the other items take the freed space.
        ''' </summary>
        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                _expanded = value
                Changed()
            End Set
        End Property

        Friend Overridable Function ChildrenShown(child As BaseLayoutItem) As Boolean
            Return _expanded AndAlso IsShown()
        End Function

        ''' <summary>Offset of the group's content from its top-left corner.</summary>
        Friend Overridable Function ContentOffset() As Point
            If GroupBordersVisible AndAlso Parent IsNot Nothing Then
                Return New Point(Padding.Left + 1, If(TextVisible, 24, 1) + Padding.Top)
            End If
            Return New Point(Padding.Left, Padding.Top)
        End Function

        Public Function AddItem() As LayoutControlItem
            Dim it As New LayoutControlItem()
            Items.Add(it)
            Return it
        End Function
        Public Function AddItem(text As String) As LayoutControlItem
            Dim it = AddItem()
            it.Text = text
            Return it
        End Function
        Public Function AddItem(text As String, control As Control) As LayoutControlItem
            Dim it As New LayoutControlItem() With {.Text = text}
            it.Control = control
            Items.Add(it)
            Return it
        End Function
        Public Function AddItem(item As BaseLayoutItem) As BaseLayoutItem
            Items.Add(item)
            Return item
        End Function
        Public Function AddGroup() As LayoutControlGroup
            Dim g As New LayoutControlGroup()
            Items.Add(g)
            Return g
        End Function
        Public Function AddGroup(text As String) As LayoutControlGroup
            Dim g = AddGroup()
            g.Text = text
            Return g
        End Function
        Public Sub Remove(item As BaseLayoutItem)
            Items.Remove(item)
        End Sub
        Public Sub BeginUpdate()
            OwnerOrRoot()?.BeginUpdate()
        End Sub
        Public Sub EndUpdate()
            OwnerOrRoot()?.EndUpdate()
        End Sub
        Private Function OwnerOrRoot() As LayoutControl
            Return Owner
        End Function
    End Class

    Public Class LayoutControlGroup
        Inherits LayoutGroup
    End Class

    ''' <summary>A group that shows one of its pages at a time, chosen by clicking its header.</summary>
    Public Class TabbedGroup
        Inherits LayoutGroup
        Private _selected As Integer
        Public ReadOnly Property TabPages As New BaseItemCollection()
        Public Event SelectedPageChanged As EventHandler
        Public Sub New()
            TabPages.Owner = Me
        End Sub
        Public Property SelectedTabPageIndex As Integer
            Get
                Return _selected
            End Get
            Set(value As Integer)
                If value = _selected Then Return
                _selected = value
                Changed()
                RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property SelectedTabPage As LayoutGroup
            Get
                Return If(_selected >= 0 AndAlso _selected < TabPages.Count, TryCast(TabPages(_selected), LayoutGroup), Nothing)
            End Get
            Set(value As LayoutGroup)
                SelectedTabPageIndex = TabPages.IndexOf(value)
            End Set
        End Property
        Friend Overrides Function ChildrenShown(child As BaseLayoutItem) As Boolean
            If TabPages.Contains(child) Then Return IsShown() AndAlso TabPages.IndexOf(child) = _selected
            Return MyBase.ChildrenShown(child)
        End Function
        Friend Overrides Function ContentOffset() As Point
            Return New Point(Padding.Left + 2, 24 + Padding.Top)
        End Function
        Public Function AddTabPage(text As String) As LayoutControlGroup
            Dim g As New LayoutControlGroup() With {.Text = text}
            TabPages.Add(g)
            Return g
        End Function
    End Class

    Public Class TabbedControlGroup
        Inherits TabbedGroup
    End Class

    Public Class LayoutAppearanceCollection
        Public Property Control As New AppearanceObject()
        Public Property ControlFocused As New AppearanceObject()
        Public Property ControlDisabled As New AppearanceObject()
        Public Property ControlReadOnly As New AppearanceObject()
        Public Property ControlDropDown As New AppearanceObject()
        Public Property ControlDropDownHeader As New AppearanceObject()
        Public Property DisabledLayoutGroupCaption As New AppearanceObject()
        Public Property DisabledLayoutItem As New AppearanceObject()
    End Class

    Public Class OptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Object
        Public Property ShowPropertyGrid As Boolean
        Public Property EnableUndoManager As Boolean = True
    End Class

    Public Class OptionsFocus
        Public Property EnableAutoTabOrder As Boolean = True
        Public Property AllowFocusControlOnLabelClick As Boolean
        Public Property AllowFocusReadonlyEditors As Boolean = True
        Public Property AllowFocusGroups As Boolean = True
        Public Property AllowFocusTabbedGroups As Boolean = True
        Public Property MoveFocusRightToLeft As Boolean
        Public Property ActivateSelectedControlOnGotFocus As Boolean = True
    End Class

    Public Class OptionsView
        Public Property UseDefaultDragAndDropRendering As Boolean = True
        Public Property AlwaysScrollActiveControlIntoView As Boolean = True
        Public Property EnableIndentsInGroupsWithoutBorders As Boolean
        Public Property ShareLookAndFeelWithChildren As Boolean = True
        Public Property HighlightFocusedItem As Boolean
        Public Property DrawItemBorders As Boolean
        Public Property AllowItemSkinning As Boolean = True
        Public Property UseParentAutoScaleFactor As Boolean
        Public Property AutoSizeInLayoutControl As Integer
    End Class

    ''' <summary>
    ''' Holds controls and places each at the rectangle of its LayoutControlItem (as laid out by the designer,
    ''' stretched when the control is larger than designed), drawing item captions and group frames.
    ''' Items without a size follow the others top to bottom.
    ''' </summary>
    Public Class LayoutControl
        Inherits ContainerControl
        Implements ISupportInitialize, IStyleController
        Private _root As LayoutControlGroup
        Private _lock As Integer
        Private _arranging As Boolean
        Private ReadOnly _captions As New List(Of Tuple(Of Rectangle, String, Font, Color, Boolean))
        Private ReadOnly _frames As New List(Of Tuple(Of Rectangle, String, Font))
        Private ReadOnly _tabHeaders As New List(Of Tuple(Of Rectangle, TabbedGroup, Integer))
        ' Controls hidden because their item is hidden (shown again with the item); controls the code hid stay hidden.
        Private ReadOnly _hiddenByLayout As New HashSet(Of Control)
        Public Property Appearance As New LayoutAppearanceCollection()
        Public Property OptionsCustomizationForm As New OptionsCustomizationForm()
        Public Property OptionsFocus As New OptionsFocus()
        Public Property OptionsView As New OptionsView()
        Public Property OptionsItemText As New OptionsItemText()
        ''' <summary>
        ''' AllowCustomization is only stored, and this stub offers no customization form or context
        ''' menu. DevExpress opens customization from a right-click when this is true.
        ''' </summary>
        Public Property AllowCustomization As Boolean = True
        Public Property StyleController As IStyleController
        Public Property MenuManager As Object
        ''' <summary>
        ''' This stub never fills HiddenItems, so it stays empty unless code adds to it. In
        ''' DevExpress it lists the items hidden to the customization form.
        ''' </summary>
        Public ReadOnly Property HiddenItems As New BaseItemCollection()
        Private ReadOnly _laf As New UserLookAndFeel()

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
            AutoScroll = True
            Root = New LayoutControlGroup() With {.Name = "Root", .GroupBordersVisible = False, .TextVisible = False}
        End Sub

        Private ReadOnly Property StyleAppearance As AppearanceObject Implements IStyleController.Appearance
            Get
                Return Appearance.Control
            End Get
        End Property
        Public ReadOnly Property LookAndFeel As UserLookAndFeel Implements IStyleController.LookAndFeel
            Get
                Return _laf
            End Get
        End Property

        Public Property Root As LayoutControlGroup
            Get
                Return _root
            End Get
            Set(value As LayoutControlGroup)
                If _root IsNot Nothing Then _root.OwnerControl = Nothing
                _root = value
                If _root IsNot Nothing Then _root.OwnerControl = Me
                RequestLayout()
            End Set
        End Property

        ''' <summary>All items of the layout, groups included.</summary>
        Public ReadOnly Property Items As List(Of BaseLayoutItem)
            Get
                Dim list As New List(Of BaseLayoutItem)
                If _root IsNot Nothing Then Collect(_root, list)
                Return list
            End Get
        End Property

        Private Shared Sub Collect(g As LayoutGroup, list As List(Of BaseLayoutItem))
            list.Add(g)
            Dim all = g.Items.ToList()
            Dim tg = TryCast(g, TabbedGroup)
            If tg IsNot Nothing Then all.AddRange(tg.TabPages)
            For Each it In all
                Dim sub1 = TryCast(it, LayoutGroup)
                If sub1 IsNot Nothing Then Collect(sub1, list) Else list.Add(it)
            Next
        End Sub

        Public Function GetItemByControl(control As Control) As LayoutControlItem
            Return Items.OfType(Of LayoutControlItem)().FirstOrDefault(Function(i) i.Control Is control)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _lock += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _lock > 0 Then _lock -= 1
            RequestLayout()
        End Sub
        Public Sub BeginUpdate()
            _lock += 1
        End Sub
        Public Sub EndUpdate()
            If _lock > 0 Then _lock -= 1
            RequestLayout()
        End Sub
        ''' <summary>
        ''' BestFit here only lays the items out again at their current sizes. DevExpress resizes
        ''' items to fit their controls and captions.
        ''' </summary>
        Public Sub BestFit()
            RequestLayout()
        End Sub

        Friend Sub RequestLayout()
            If _lock > 0 OrElse _arranging Then Return
            PerformLayout()
            Invalidate()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If _lock = 0 AndAlso Not _arranging Then Arrange()
        End Sub

        ''' <summary>Places every item's control and records captions and frames to draw.</summary>
        Private Sub Arrange()
            If _root Is Nothing Then Return
            _arranging = True
            Try
                _captions.Clear() : _frames.Clear() : _tabHeaders.Clear()
                Dim design = _root.Size
                Dim avail = ClientSize
                ' The items fill the client area: they grow with it and, as the library shrinks them toward their
                ' minimum sizes, shrink with it down to 85 % of the designed size; below that the layout scrolls.
                Dim fx = 1.0, fy = 1.0
                ' Both factors scale every item rectangle uniformly, so extra or missing space is
                ' shared in proportion to the designed sizes and MinSize is ignored. DevExpress
                ' instead distributes space among items within their size constraints. For
                ' example, a 400-wide design in a 300-wide client gives fx = max(0.75, 0.85) =
                ' 0.85, so the layout is 340 wide and scrolls.
                If design.Width > 0 AndAlso avail.Width > 0 Then fx = Math.Max(avail.Width / design.Width, 0.85)
                If design.Height > 0 AndAlso avail.Height > 0 Then fy = Math.Max(avail.Height / design.Height, 0.85)
                Dim flowY = 0
                ArrangeGroup(_root, Point.Empty, fx, fy, flowY, True)
            Finally
                _arranging = False
            End Try
        End Sub

        Private Function ScaleRect(r As Rectangle, fx As Double, fy As Double) As Rectangle
            Dim x = CInt(r.X * fx), y = CInt(r.Y * fy)
            Return New Rectangle(x, y, CInt((r.X + r.Width) * fx) - x, CInt((r.Y + r.Height) * fy) - y)
        End Function

        Private Sub ArrangeGroup(g As LayoutGroup, origin As Point, fx As Double, fy As Double, ByRef flowY As Integer, shown As Boolean)
            Dim off = g.ContentOffset()
            Dim content As New Point(origin.X + off.X, origin.Y + off.Y)
            Dim tg = TryCast(g, TabbedGroup)
            Dim children As New List(Of BaseLayoutItem)(g.Items)
            If tg IsNot Nothing Then
                Dim hx = origin.X + 2
                For i = 0 To tg.TabPages.Count - 1
                    Dim page = tg.TabPages(i)
                    If page.Visibility = LayoutVisibility.Never Then Continue For
                    Dim w = TextRenderer.MeasureText(page.Text, Font).Width + 16
                    _tabHeaders.Add(Tuple.Create(New Rectangle(hx, origin.Y + 2, w, 20), tg, i))
                    hx += w + 2
                Next
                children.AddRange(tg.TabPages)
            End If
            For Each it In children
                Dim itShown = shown AndAlso it.Visibility <> LayoutVisibility.Never AndAlso it.Visibility <> LayoutVisibility.OnlyInCustomization AndAlso (g.ChildrenShown(it) OrElse g Is _root)
                Dim r As Rectangle
                If it.Size.IsEmpty Then
                    Dim pref = PreferredItemSize(it)
                    ' An item with an empty Size is stacked under the previous empty-sized items,
                    ' at least as wide as the client area less twice the content's left offset.
                    ' DevExpress has no such fallback and positions every item in its layout tree.
                    r = New Rectangle(content.X, content.Y + flowY, Math.Max(pref.Width, ClientSize.Width - content.X * 2), pref.Height)
                    If itShown Then flowY += pref.Height
                Else
                    r = ScaleRect(New Rectangle(it.Location, it.Size), fx, fy)
                    r.Offset(content)
                    If tg IsNot Nothing AndAlso tg.TabPages.Contains(it) Then r = New Rectangle(content.X, content.Y, Math.Max(r.Width, 1), Math.Max(r.Height, 1))
                End If
                Dim sub1 = TryCast(it, LayoutGroup)
                If sub1 IsNot Nothing Then
                    If itShown AndAlso sub1.GroupBordersVisible Then _frames.Add(Tuple.Create(r, If(sub1.TextVisible, sub1.Text, Nothing), CaptionFont(sub1)))
                    Dim subFlow = 0
                    ArrangeGroup(sub1, r.Location, fx, fy, subFlow, itShown)
                    Continue For
                End If
                PlaceItem(it, r, itShown)
            Next
        End Sub

        Private Function PreferredItemSize(it As BaseLayoutItem) As Size
            Dim ci = TryCast(it, LayoutControlItem)
            If ci IsNot Nothing AndAlso ci.Control IsNot Nothing Then Return New Size(ci.Control.Width + it.Padding.Width + CaptionWidth(it), ci.Control.Height + it.Padding.Height)
            Return New Size(20, 20)
        End Function

        Private Function CaptionFont(it As BaseLayoutItem) As Font
            Dim ap = If(TypeOf it Is LayoutItemContainer, DirectCast(it, LayoutItemContainer).AppearanceGroup, it.AppearanceItemCaption)
            If ap.Options.UseFont AndAlso ap.Font IsNot Nothing Then Return ap.Font
            If it.AppearanceItemCaption.Options.UseFont Then Return it.AppearanceItemCaption.Font
            Return Font
        End Function

        Private Function CaptionWidth(it As BaseLayoutItem) As Integer
            If Not it.TextVisible OrElse String.IsNullOrEmpty(it.Text) Then Return 0
            If it.TextLocation = Locations.Top OrElse it.TextLocation = Locations.Bottom Then Return 0
            Dim w = it.TextSize.Width
            If w <= 0 OrElse it.TextAlignMode = TextAlignModeItem.AutoSize Then w = Math.Max(w, TextRenderer.MeasureText(it.Text, CaptionFont(it)).Width)
            Return w + it.TextToControlDistance
        End Function

        Private Sub PlaceItem(it As BaseLayoutItem, r As Rectangle, shown As Boolean)
            Dim ci = TryCast(it, LayoutControlItem)
            Dim inner As New Rectangle(r.X + it.Padding.Left, r.Y + it.Padding.Top, Math.Max(0, r.Width - it.Padding.Width), Math.Max(0, r.Height - it.Padding.Height))
            Dim hasCaption = it.TextVisible AndAlso Not String.IsNullOrEmpty(it.Text) AndAlso (Not TypeOf it Is EmptySpaceItem OrElse TypeOf it Is SimpleLabelItem) AndAlso Not TypeOf it Is SimpleSeparator
            Dim ctlRect = inner
            If hasCaption Then
                Dim f = CaptionFont(it)
                Dim color = If(it.AppearanceItemCaption.ForeColor.IsEmpty, ForeColor, it.AppearanceItemCaption.ForeColor)
                If TypeOf it Is SimpleLabelItem OrElse ci Is Nothing Then
                    If shown Then _captions.Add(Tuple.Create(inner, it.Text, f, color, it.Enabled))
                ElseIf it.TextLocation = Locations.Top Then
                    Dim h = If(it.TextSize.Height > 0, it.TextSize.Height, TextRenderer.MeasureText(it.Text, f).Height)
                    If shown Then _captions.Add(Tuple.Create(New Rectangle(inner.X, inner.Y, inner.Width, h), it.Text, f, color, it.Enabled))
                    ctlRect = New Rectangle(inner.X, inner.Y + h + it.TextToControlDistance, inner.Width, Math.Max(0, inner.Height - h - it.TextToControlDistance))
                Else
                    Dim cw = CaptionWidth(it)
                    If shown Then _captions.Add(Tuple.Create(New Rectangle(inner.X, inner.Y, Math.Max(0, cw - it.TextToControlDistance), inner.Height), it.Text, f, color, it.Enabled))
                    ctlRect = New Rectangle(inner.X + cw, inner.Y, Math.Max(0, inner.Width - cw), inner.Height)
                End If
            End If
            If TypeOf it Is SimpleSeparator AndAlso shown Then _captions.Add(Tuple.Create(r, CStr(Nothing), Font, ForeColor, True))
            If ci Is Nothing OrElse ci.Control Is Nothing Then Return
            Dim c = ci.Control
            If c.Parent IsNot Me AndAlso c.Parent Is Nothing Then Controls.Add(c)
            If Not shown Then
                If c.Visible Then _hiddenByLayout.Add(c)
                c.Visible = False
                Return
            End If
            Dim target = ctlRect
            ' Only SizeConstraintsType.Custom with a positive MaxSize.Width narrows the control.
            ' MinSize and MaxSize.Height are never applied here, unlike DevExpress, which enforces
            ' both constraints on width and height.
            If it.SizeConstraintsType = SizeConstraintsType.Custom AndAlso it.MaxSize.Width > 0 Then target.Width = Math.Min(target.Width, Math.Max(1, it.MaxSize.Width - it.Padding.Width - CaptionWidth(it)))
            If Not ci.FillControlToClientArea Then target.Size = New Size(Math.Min(target.Width, c.Width), Math.Min(target.Height, c.Height))
            target.Offset(AutoScrollPosition)
            c.Bounds = target
            If _hiddenByLayout.Remove(c) Then c.Visible = True
        End Sub

        ''' <summary>
        ''' Frames, tab headers, captions and separators are drawn with fixed system colors and
        ''' plain lines, ignoring LookAndFeel and the skin options in OptionsView. DevExpress paints
        ''' these elements with the active skin.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim scroll = AutoScrollPosition
            For Each fr In _frames
                Dim r = fr.Item1
                r.Offset(scroll)
                Using p As New Pen(SystemColors.ControlDark)
                    g.DrawRectangle(p, r.X, r.Y, Math.Max(0, r.Width - 1), Math.Max(0, r.Height - 1))
                End Using
                If fr.Item2 IsNot Nothing Then
                    Dim hr As New Rectangle(r.X + 1, r.Y + 1, Math.Max(0, r.Width - 2), 20)
                    Using b As New SolidBrush(SystemColors.ControlLight)
                        g.FillRectangle(b, hr)
                    End Using
                    TextRenderer.DrawText(g, fr.Item2, fr.Item3, New Rectangle(hr.X + 4, hr.Y, hr.Width - 8, hr.Height), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                End If
            Next
            For Each th In _tabHeaders
                Dim r = th.Item1
                r.Offset(scroll)
                Dim selected = th.Item2.SelectedTabPageIndex = th.Item3
                Using b As New SolidBrush(If(selected, SystemColors.Window, SystemColors.ControlLight))
                    g.FillRectangle(b, r)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, r)
                TextRenderer.DrawText(g, th.Item2.TabPages(th.Item3).Text, Font, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
            For Each cap In _captions
                Dim r = cap.Item1
                r.Offset(scroll)
                If cap.Item2 Is Nothing Then
                    If r.Width >= r.Height Then
                        g.DrawLine(SystemPens.ControlDark, r.Left, r.Top + r.Height \ 2, r.Right, r.Top + r.Height \ 2)
                    Else
                        g.DrawLine(SystemPens.ControlDark, r.Left + r.Width \ 2, r.Top, r.Left + r.Width \ 2, r.Bottom)
                    End If
                    Continue For
                End If
                TextRenderer.DrawText(g, cap.Item2, cap.Item3, r, If(cap.Item5, cap.Item4, SystemColors.GrayText), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis Or TextFormatFlags.WordBreak)
            Next
        End Sub

        ''' <summary>
        ''' Only a mouse click on a header switches tab pages here. Tab headers take no keyboard
        ''' focus, unlike DevExpress tabbed groups.
        ''' </summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim p = e.Location
            p.Offset(-AutoScrollPosition.X, -AutoScrollPosition.Y)
            For Each th In _tabHeaders
                If th.Item1.Contains(p) Then
                    th.Item2.SelectedTabPageIndex = th.Item3
                    Return
                End If
            Next
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            RequestLayout()
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then RequestLayout()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            RequestLayout()
        End Sub
    End Class

End Namespace
