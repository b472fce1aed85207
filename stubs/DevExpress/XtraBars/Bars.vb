' Stand-in for DevExpress (DevExpress.XtraBars): bar manager, bars and bar items shown as WinForms menu and tool strips.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraBars

    ''' <summary>
    ''' Imitates the DevExpress bar manager by turning each bar into a WinForms MenuStrip,
    ''' StatusStrip or ToolStrip, and each bar item link into a tool strip item. Adding bars, dock
    ''' controls or links, setting Form, and EndInit or EndUpdate all call BarManager.RequestBuild.
    ''' While BeginInit or BeginUpdate holds the lock, or no form is set, nothing is built. Each
    ''' build throws away every strip and every item's list of views and makes them again, so items
    ''' push later caption, enabled, visibility, shortcut and check changes only into the views of
    ''' the latest build. A click on a view runs PerformClick, which lets the subclass react in
    ''' OnClick, then raises the item's events and the manager's ItemClick.
    ''' </summary>
    Public Enum BarItemVisibility
        Always = 0
        Never = 1
        OnlyInCustomizing = 2
        OnlyInRuntime = 3
    End Enum

    Public Enum BarDockStyle
        None = 0
        Left = 1
        Top = 2
        Right = 3
        Bottom = 4
        Standalone = 5
    End Enum

    <Flags>
    Public Enum BarCanDockStyle
        None = 0
        Floating = 1
        Left = 2
        Top = 4
        Right = 8
        Bottom = 16
        Standalone = 32
        All = 63
    End Enum

    Public Enum BarButtonStyle
        [Default] = 0
        Check = 1
        DropDown = 2
        CheckDropDown = 3
    End Enum

    Public Enum BarItemLinkAlignment
        [Default] = 0
        Left = 1
        Right = 2
    End Enum

    Public Enum BarItemPaintStyle
        Standard = 0
        Caption = 1
        CaptionInMenu = 2
        CaptionGlyph = 3
    End Enum

    <Flags>
    Public Enum BarLinkUserDefines
        None = 0
        Caption = 1
        Glyph = 2
        PaintStyle = 4
        Width = 8
        KeyTip = 16
    End Enum

    Public Enum BarItemBorderStyle
        [Default] = 0
        None = 1
        [Single] = 2
        Lowered = 3
        Raised = 4
    End Enum

    ''' <summary>A keyboard shortcut of a bar item.</summary>
    Public Class BarShortcut
        Public Shared ReadOnly Empty As New BarShortcut(Keys.None)
        Public ReadOnly Property Key As Keys
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
        ''' <summary>
        ''' The second key of a two-key shortcut is dropped in this stub, while DevExpress keeps it
        ''' as the second key of a chord.
        ''' </summary>
        Public Sub New(key1 As Keys, key2 As Keys)
            Me.Key = key1
        End Sub
        Public ReadOnly Property IsExist As Boolean
            Get
                Return Key <> Keys.None
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return If(Key = Keys.None, "", New KeysConverter().ConvertToString(Key))
        End Function
    End Class

    Public Class BarItemImageOptions
        Public Property Image As Image
        Public Property LargeImage As Image
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property ImageIndex As Integer = -1
        Public Property LargeImageIndex As Integer = -1
        Public Property Images As Object
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
        Public Sub New(item As BarItem, link As BarItemLink)
            Me.Item = item : Me.Link = link
        End Sub
    End Class
    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    ''' <summary>A place of an item on a bar or sub menu.</summary>
    Public Class BarItemLink
        Public ReadOnly Property Item As BarItem
        Public Property BeginGroup As Boolean
        Public Property Caption As String
            Get
                Return Item.Caption
            End Get
            Set(value As String)
                Item.Caption = value
            End Set
        End Property
        Public Property Visible As Boolean = True
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class BarItemLinkCollection
        Inherits List(Of BarItemLink)
        Private ReadOnly _changed As Action
        Friend Sub New(changed As Action)
            _changed = changed
        End Sub
        Public Overloads Function Add(item As BarItem) As BarItemLink
            Return Add(item, False)
        End Function
        Public Overloads Function Add(item As BarItem, beginGroup As Boolean) As BarItemLink
            Dim l As New BarItemLink(item) With {.BeginGroup = beginGroup}
            MyBase.Add(l)
            _changed?.Invoke()
            Return l
        End Function
        Public Overloads Sub Clear()
            MyBase.Clear()
            _changed?.Invoke()
        End Sub
    End Class

    ''' <summary>The designer's list of links of a bar or sub item.</summary>
    Public Class LinkPersistInfo
        Public Property Item As BarItem
        Public Property BeginGroup As Boolean
        Public Property UserDefine As BarLinkUserDefines
        Public Property UserCaption As String = ""
        Public Property Visible As Boolean = True
        Public Property UserPaintStyle As BarItemPaintStyle
        Public Sub New()
        End Sub
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
        Public Sub New(item As BarItem, beginGroup As Boolean)
            Me.Item = item : Me.BeginGroup = beginGroup
        End Sub
        Public Sub New(userDefine As BarLinkUserDefines, item As BarItem, paintStyle As BarItemPaintStyle)
            Me.UserDefine = userDefine : Me.Item = item : Me.UserPaintStyle = paintStyle
        End Sub
        Public Sub New(userDefine As BarLinkUserDefines, item As BarItem, beginGroup As Boolean)
            Me.UserDefine = userDefine : Me.Item = item : Me.BeginGroup = beginGroup
        End Sub
        Public Sub New(userDefine As BarLinkUserDefines, item As BarItem, userCaption As String, beginGroup As Boolean, visible As Boolean, userVisible As Boolean, userWidth As Integer, userGlyph As Image, paintStyle As BarItemPaintStyle)
            Me.UserDefine = userDefine : Me.Item = item : Me.UserCaption = userCaption : Me.BeginGroup = beginGroup : Me.Visible = visible : Me.UserPaintStyle = paintStyle
        End Sub
    End Class

    Public Class LinksInfo
        Inherits List(Of LinkPersistInfo)
        Private ReadOnly _changed As Action
        Friend Sub New(changed As Action)
            _changed = changed
        End Sub
        Public Overloads Sub AddRange(links As LinkPersistInfo())
            MyBase.AddRange(links.Where(Function(l) l IsNot Nothing AndAlso l.Item IsNot Nothing))
            _changed?.Invoke()
        End Sub
    End Class

    ''' <summary>Base of bar items: caption, visibility, shortcut; shown as menu or tool strip items and raising ItemClick.</summary>
    Public Class BarItem
        Inherits Component
        Private _caption As String = ""
        Private _enabled As Boolean = True
        Private _visibility As BarItemVisibility
        Private _shortcut As BarShortcut
        Friend ReadOnly Views As New List(Of ToolStripItem)
        Public Property Manager As BarManager
        Public Property Name As String = ""
        Public Property Id As Integer
        Public Property Tag As Object
        Public Property Hint As String = ""
        Public Property Description As String = ""
        Public Property Alignment As BarItemLinkAlignment
        Public Property PaintStyle As BarItemPaintStyle
        Public Property ImageOptions As New BarItemImageOptions()
        Public Property Glyph As Image
        Public Property ImageIndex As Integer = -1
        Public Property SuperTip As SuperToolTip
        Public Property ItemAppearance As New StateAppearances()
        Public Property Appearance As New AppearanceObject()
        Public Property Width As Integer
        Public Property AllowHtmlText As DefaultBoolean
        Public Property Border As BarItemBorderStyle
        Public Property CategoryGuid As Guid
        Public Event ItemClick As ItemClickEventHandler
        Public Event ItemPress As ItemClickEventHandler
        Public Event ItemDoubleClick As ItemClickEventHandler

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                For Each v In Views
                    v.Text = _caption
                Next
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                For Each v In Views
                    v.Enabled = value
                Next
            End Set
        End Property
        Public Property Visibility As BarItemVisibility
            Get
                Return _visibility
            End Get
            Set(value As BarItemVisibility)
                _visibility = value
                For Each v In Views
                    v.Visible = IsShown
                Next
            End Set
        End Property
        Friend ReadOnly Property IsShown As Boolean
            Get
                Return _visibility = BarItemVisibility.Always OrElse _visibility = BarItemVisibility.OnlyInRuntime
            End Get
        End Property
        Public Property ItemShortcut As BarShortcut
            Get
                Return _shortcut
            End Get
            Set(value As BarShortcut)
                _shortcut = value
                For Each v In Views
                    ApplyShortcut(v)
                Next
            End Set
        End Property
        ''' <summary>
        ''' Nothing in this stub ever adds to this list, so it stays empty, while in DevExpress it
        ''' lists the links that show the item.
        ''' </summary>
        Public ReadOnly Property Links As New List(Of BarItemLink)

        Friend Sub ApplyShortcut(v As ToolStripItem)
            Dim mi = TryCast(v, ToolStripMenuItem)
            If mi Is Nothing OrElse _shortcut Is Nothing OrElse Not _shortcut.IsExist Then Return
            Try
                mi.ShortcutKeys = _shortcut.Key
            Catch ex As InvalidEnumArgumentException
                mi.ShortcutKeyDisplayString = _shortcut.ToString()
            End Try
        End Sub

        ''' <summary>Raises ItemClick on the item and on its manager.</summary>
        Public Overridable Sub PerformClick()
            PerformClick(Nothing)
        End Sub
        Public Sub PerformClick(link As BarItemLink)
            If Not _enabled Then Return
            Dim e As New ItemClickEventArgs(Me, link)
            OnClick(e)
            RaiseEvent ItemPress(If(CType(Manager, Object), Me), e)
            RaiseEvent ItemClick(If(CType(Manager, Object), Me), e)
            Manager?.RaiseItemClick(e)
        End Sub
        Protected Overridable Sub OnClick(e As ItemClickEventArgs)
        End Sub

        ''' <summary>Makes the WinForms item that shows this bar item on a menu (inMenu) or tool strip.</summary>
        Friend Overridable Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim v As ToolStripItem
            If inMenu Then
                v = New ToolStripMenuItem(_caption)
            Else
                v = New ToolStripButton(_caption)
            End If
            Dim img = If(ImageOptions.Image, Glyph)
            If img IsNot Nothing Then v.Image = img
            AddHandler v.Click, Sub(s, e) PerformClick()
            Return v
        End Function

        Friend Function MakeView(inMenu As Boolean) As ToolStripItem
            Dim v = CreateView(inMenu)
            v.Enabled = _enabled
            v.Visible = IsShown
            v.Tag = Me
            If Not String.IsNullOrEmpty(Hint) Then v.ToolTipText = Hint
            If Alignment = BarItemLinkAlignment.Right Then v.Alignment = ToolStripItemAlignment.Right
            ApplyShortcut(v)
            Views.Add(v)
            Return v
        End Function

        Public Sub Refresh()
            Caption = Caption
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
        Private _down As Boolean
        Public Property ButtonStyle As BarButtonStyle
        Public Property AllowAllUp As Boolean
        ''' <summary>
        ''' GroupIndex and AllowAllUp are ignored in this stub, so checked buttons with the same
        ''' group index do not uncheck each other as they do in DevExpress.
        ''' </summary>
        Public Property GroupIndex As Integer
        Public Property DropDownControl As Object
        Public Property ActAsDropDown As Boolean
        Public Event DownChanged As ItemClickEventHandler
        Public Sub New()
        End Sub
        Public Sub New(manager As BarManager, caption As String)
            Me.Manager = manager : Me.Caption = caption
            manager?.Items.Add(Me)
        End Sub
        Public Property Down As Boolean
            Get
                Return _down
            End Get
            Set(value As Boolean)
                _down = value
                For Each v In Views
                    If TypeOf v Is ToolStripMenuItem Then DirectCast(v, ToolStripMenuItem).Checked = value
                    If TypeOf v Is ToolStripButton Then DirectCast(v, ToolStripButton).Checked = value
                Next
            End Set
        End Property
        Protected Overrides Sub OnClick(e As ItemClickEventArgs)
            If ButtonStyle = BarButtonStyle.Check OrElse ButtonStyle = BarButtonStyle.CheckDropDown Then
                Down = Not Down
                RaiseEvent DownChanged(Me, e)
            End If
        End Sub
    End Class

    Public Class BarLargeButtonItem
        Inherits BarButtonItem
    End Class

    Public Class BarCheckItem
        Inherits BarItem
        Private _checked As Boolean
        Public Event CheckedChanged As ItemClickEventHandler
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value
                For Each v In Views
                    ' Only menu views show the check mark in this stub, while a DevExpress check
                    ' item also shows its checked state on a tool bar.
                    If TypeOf v Is ToolStripMenuItem Then DirectCast(v, ToolStripMenuItem).Checked = value
                Next
            End Set
        End Property
        Protected Overrides Sub OnClick(e As ItemClickEventArgs)
            Checked = Not Checked
            RaiseEvent CheckedChanged(Me, e)
        End Sub
    End Class

    Public Class BarToggleSwitchItem
        Inherits BarCheckItem
        Public Property BindableChecked As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
    End Class

    ''' <summary>A static caption on a bar (a status text).</summary>
    Public Class BarStaticItem
        Inherits BarItem
        Public Property AutoSize As Integer
        Public Property TextAlignment As StringAlignment
        Public Property LeftIndent As Integer
        Public Property RightIndent As Integer
        Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            If inMenu Then Return MyBase.CreateView(True)
            Return New ToolStripStatusLabel(Caption)
        End Function
    End Class

    ''' <summary>A sub menu listing its links.</summary>
    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As LinksInfo
        Public ReadOnly Property ItemLinks As BarItemLinkCollection
        Public Property MultiColumn As DefaultBoolean
        Public Property MenuDrawMode As Integer
        Public Property MenuCaption As String = ""
        Public Property ShowMenuCaption As Boolean
        Public Event Popup As EventHandler
        Public Event CloseUp As EventHandler
        Public Sub New()
            LinksPersistInfo = New LinksInfo(AddressOf LinksChanged)
            ItemLinks = New BarItemLinkCollection(AddressOf LinksChanged)
        End Sub
        Public Sub AddItem(item As BarItem)
            ItemLinks.Add(item)
        End Sub
        Public Sub AddItems(items As BarItem())
            For Each it In items
                ItemLinks.Add(it)
            Next
        End Sub
        Private Sub LinksChanged()
            Manager?.RequestBuild()
        End Sub
        ''' <summary>The links of this menu, from the designer list and from code.</summary>
        Friend Function AllLinks() As List(Of BarItemLink)
            Dim list As New List(Of BarItemLink)
            For Each p In LinksPersistInfo
                list.Add(New BarItemLink(p.Item) With {.BeginGroup = p.BeginGroup, .Visible = p.Visible})
            Next
            list.AddRange(ItemLinks)
            Return list
        End Function
        Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim mi As New ToolStripMenuItem(Caption)
            If ImageOptions.Image IsNot Nothing Then mi.Image = ImageOptions.Image
            BarManager.FillMenu(mi.DropDownItems, AllLinks(), Me)
            AddHandler mi.DropDownOpening, Sub(s, e) RaiseEvent Popup(Me, EventArgs.Empty)
            AddHandler mi.DropDownClosed, Sub(s, e) RaiseEvent CloseUp(Me, EventArgs.Empty)
            ' Off a menu, the built items move to a new drop-down button, but the Popup and
            ' CloseUp handlers stay on the menu item that is not shown, so in this stub these
            ' events are not raised for a sub item on a tool bar, while DevExpress raises them
            ' whenever the sub menu opens and closes.
            If Not inMenu Then
                Dim dd As New ToolStripDropDownButton(Caption)
                For Each it As ToolStripItem In mi.DropDownItems.Cast(Of ToolStripItem)().ToList()
                    dd.DropDownItems.Add(it)
                Next
                Return dd
            End If
            Return mi
        End Function
    End Class

    ''' <summary>Links shown in place of this item.</summary>
    Public Class BarLinkContainerItem
        Inherits BarSubItem
    End Class

    Public Class BarLinkContainerExItem
        Inherits BarLinkContainerItem
    End Class

    ''' <summary>The list of MDI child windows of the manager's form.</summary>
    Public Class BarMdiChildrenListItem
        Inherits BarItem
        Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim mi As New ToolStripMenuItem(Caption)
            AddHandler mi.DropDownOpening, Sub(s, e)
                                               mi.DropDownItems.Clear()
                                               Dim f = TryCast(Manager?.Form, Form)
                                               If f Is Nothing Then Return
                                               For Each child In f.MdiChildren
                                                   Dim c = child
                                                   Dim it As New ToolStripMenuItem(c.Text) With {.Checked = c Is f.ActiveMdiChild}
                                                   AddHandler it.Click, Sub() c.Activate()
                                                   mi.DropDownItems.Add(it)
                                               Next
                                           End Sub
            mi.DropDownItems.Add(New ToolStripMenuItem("(none)") With {.Enabled = False})
            Return mi
        End Function
    End Class

    ''' <summary>A list of the manager's bars with check marks to show or hide them.</summary>
    Public Class BarToolbarsListItem
        Inherits BarItem
        Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim mi As New ToolStripMenuItem(Caption)
            AddHandler mi.DropDownOpening, Sub(s, e)
                                               mi.DropDownItems.Clear()
                                               If Manager Is Nothing Then Return
                                               For Each b In Manager.Bars
                                                   Dim bar = b
                                                   Dim it As New ToolStripMenuItem(bar.Text) With {.Checked = bar.Visible}
                                                   AddHandler it.Click, Sub() bar.Visible = Not bar.Visible
                                                   mi.DropDownItems.Add(it)
                                               Next
                                           End Sub
            mi.DropDownItems.Add(New ToolStripMenuItem("(none)") With {.Enabled = False})
            Return mi
        End Function
    End Class

    ''' <summary>An editor on a bar; EditValue is the shown value.</summary>
    Public Class BarEditItem
        Inherits BarItem
        Private _value As Object
        Public Property Edit As DevExpress.XtraEditors.Repository.RepositoryItem
        Public Property EditWidth As Integer = 100
        Public Property EditHeight As Integer
        Public Event EditValueChanged As EventHandler
        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                For Each v In Views
                    Dim tb = TryCast(v, ToolStripTextBox)
                    If tb IsNot Nothing Then tb.Text = Convert.ToString(value)
                Next
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            ' The Edit repository item is ignored in this stub and every editor is a plain text
            ' box, while DevExpress shows the editor that Edit describes.
            Dim tb As New ToolStripTextBox() With {.Text = Convert.ToString(_value), .Width = EditWidth, .ToolTipText = Caption}
            AddHandler tb.TextChanged, Sub(s, e)
                                           _value = tb.Text
                                           RaiseEvent EditValueChanged(Me, EventArgs.Empty)
                                       End Sub
            Return tb
        End Function
    End Class

    Public Class BarHeaderItem
        Inherits BarStaticItem
    End Class

    Public Class OptionsBar
        Public Property MultiLine As Boolean
        Public Property UseWholeRow As Boolean
        Public Property AllowQuickCustomization As Boolean = True
        Public Property DrawDragBorder As Boolean = True
        Public Property DrawBorder As Boolean = True
        Public Property DrawSizeGrip As Boolean
        Public Property AllowDelete As Boolean
        Public Property DisableClose As Boolean
        Public Property DisableCustomization As Boolean
        Public Property AllowRename As Boolean
        Public Property RotateWhenVertical As Boolean = True
    End Class

    ''' <summary>A bar (main menu, status bar or tool bar) of a BarManager.</summary>
    Public Class Bar
        Private _visible As Boolean = True
        Friend Strip As ToolStrip
        Public Property Manager As BarManager
        Public Property BarName As String = ""
        Public Property Text As String = ""
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle = BarDockStyle.Top
        Public Property CanDockStyle As BarCanDockStyle = BarCanDockStyle.All
        Public Property FloatLocation As Point
        Public Property FloatSize As Size
        Public Property Offset As Integer
        Public Property StandaloneBarDockControl As Control
        Public ReadOnly Property OptionsBar As New OptionsBar()
        Public ReadOnly Property BarAppearance As New StateAppearances()
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property LinksPersistInfo As LinksInfo
        Public ReadOnly Property ItemLinks As BarItemLinkCollection
        Public Sub New()
            LinksPersistInfo = New LinksInfo(AddressOf Changed)
            ItemLinks = New BarItemLinkCollection(AddressOf Changed)
        End Sub
        Public Sub New(manager As BarManager)
            Me.New()
            manager?.Bars.Add(Me)
        End Sub
        Public Sub New(manager As BarManager, name As String)
            Me.New(manager)
            BarName = name : Text = name
        End Sub
        Private Sub Changed()
            Manager?.RequestBuild()
        End Sub
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Strip IsNot Nothing Then Strip.Visible = value
            End Set
        End Property
        Public Sub AddItem(item As BarItem)
            ItemLinks.Add(item)
        End Sub
        Public Sub AddItems(items As BarItem())
            For Each it In items
                ItemLinks.Add(it)
            Next
        End Sub
        Friend Function AllLinks() As List(Of BarItemLink)
            Dim list As New List(Of BarItemLink)
            For Each p In LinksPersistInfo
                list.Add(New BarItemLink(p.Item) With {.BeginGroup = p.BeginGroup, .Visible = p.Visible})
            Next
            list.AddRange(ItemLinks)
            Return list
        End Function
    End Class

    Public Class BarCollection
        Inherits System.Collections.ObjectModel.Collection(Of Bar)
        Private ReadOnly _owner As BarManager
        Friend Sub New(owner As BarManager)
            _owner = owner
        End Sub
        Public Sub AddRange(bars As Bar())
            For Each b In bars
                Add(b)
            Next
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As Bar
            Get
                Return Me.FirstOrDefault(Function(b) b.BarName = name)
            End Get
        End Property
        Protected Overrides Sub InsertItem(index As Integer, item As Bar)
            item.Manager = _owner
            MyBase.InsertItem(index, item)
            _owner.RequestBuild()
        End Sub
    End Class

    Public Class BarItems
        Inherits System.Collections.ObjectModel.Collection(Of BarItem)
        Private ReadOnly _owner As BarManager
        Friend Sub New(owner As BarManager)
            _owner = owner
        End Sub
        Public Sub AddRange(items As BarItem())
            For Each it In items
                Add(it)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As BarItem)
            item.Manager = _owner
            MyBase.InsertItem(index, item)
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As BarItem
            Get
                Return Me.FirstOrDefault(Function(i) i.Name = name)
            End Get
        End Property
        Public Function FindById(id As Integer) As BarItem
            Return Me.FirstOrDefault(Function(i) i.Id = id)
        End Function
    End Class

    ''' <summary>Where bars dock on the form.</summary>
    Public Class BarDockControl
        Inherits Control
        Public Property Manager As BarManager
        Public Property Appearance As New AppearanceObject()
        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            TabStop = False
        End Sub
        ''' <summary>The bars of the manager move into the dock control of their side once it has one.</summary>
        Protected Overrides Sub OnDockChanged(e As EventArgs)
            MyBase.OnDockChanged(e)
            Manager?.RequestBuild()
        End Sub
    End Class

    Public Class StandaloneBarDockControl
        Inherits BarDockControl
        Public Property AutoSize2 As Boolean
    End Class

    ''' <summary>The dock controls of a manager; one added joins the manager, and its bars are placed in it.</summary>
    Public Class BarDockControls
        Inherits System.Collections.ObjectModel.Collection(Of BarDockControl)
        Private ReadOnly _owner As BarManager
        Friend Sub New(owner As BarManager)
            _owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As BarDockControl)
            MyBase.InsertItem(index, item)
            If item.Manager Is Nothing Then item.Manager = _owner
            _owner.RequestBuild()
        End Sub
    End Class

    Public Class BarAndDockingAppearances
        Public Property Bar As New AppearanceObject()
        Public Property BarAppearance As New StateAppearances()
        Public Property MainMenuAppearance As New StateAppearances()
        Public Property StatusBarAppearance As New StateAppearances()
        Public Property Dock As New AppearanceObject()
        Public Property ItemsFont As Font
        Public Property SubMenu As New SubMenuAppearances()
    End Class

    Public Class SubMenuAppearances
        Public Property AppearanceMenu As New StateAppearances()
        Public Property HeaderItemAppearance As New AppearanceObject()
        Public Property MenuBar As New AppearanceObject()
        Public Property MenuCaption As New AppearanceObject()
        Public Property SideStrip As New AppearanceObject()
        Public Property SideStripNonRecent As New AppearanceObject()
    End Class

    Public Class BarAndDockingController
        Inherits Component
        Implements ISupportInitialize
        Public Property AppearancesBar As New BarAndDockingAppearances()
        Public Property AppearancesDocking As New BarAndDockingAppearances()
        Public Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel()
        Public Property PropertiesBar As New Object()
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Owns bars and items of a form. Each bar becomes a WinForms strip (MainMenu a MenuStrip, StatusBar a
    ''' StatusStrip, others a ToolStrip) placed in the matching BarDockControl; clicking an item raises ItemClick.
    ''' </summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize
        Private _lock As Integer
        Private _form As Control
        Public ReadOnly Property Bars As BarCollection
        Public ReadOnly Property Items As BarItems
        Public ReadOnly Property DockControls As BarDockControls
        Public Property MainMenu As Bar
        Public Property StatusBar As Bar
        Public Property Controller As BarAndDockingController
        Public Property MaxItemId As Integer
        Public Property AllowCustomization As Boolean = True
        Public Property AllowHtmlText As Boolean
        Public Property AllowQuickCustomization As Boolean = True
        Public Property AllowShowToolbarsPopup As Boolean = True
        Public Property CloseButtonAffectAllTabs As Boolean = True
        Public Property DockWindowTabFont As Font
        Public Property UseF10KeyForMenu As Boolean = True
        Public Property UseAltKeyForMenu As Boolean = True
        Public Property ShowFullMenus As Boolean
        Public Property Images As Object
        Public Property LargeImages As Object
        Public Property DockingEnabled As Boolean = True
        Public Property AllowGlyphSkinning As Boolean
        Public Property RightToLeft As RightToLeft
        Public Property TransparentEditors As Boolean
        Public Event ItemClick As ItemClickEventHandler

        Public Sub New()
            Bars = New BarCollection(Me)
            Items = New BarItems(Me)
            DockControls = New BarDockControls(Me)
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property Form As Control
            Get
                Return _form
            End Get
            Set(value As Control)
                _form = value
                RequestBuild()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _lock += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _lock > 0 Then _lock -= 1
            RequestBuild()
        End Sub
        Public Sub BeginUpdate()
            _lock += 1
        End Sub
        Public Sub EndUpdate()
            EndInit()
        End Sub

        Friend Sub RaiseItemClick(e As ItemClickEventArgs)
            RaiseEvent ItemClick(Me, e)
        End Sub

        Friend Sub RequestBuild()
            If _lock > 0 OrElse _form Is Nothing Then Return
            Build()
        End Sub

        ''' <summary>(Re)creates the strips of all bars.</summary>
        Private Sub Build()
            For Each it In Items
                it.Views.Clear()
            Next
            For Each b In Bars
                If b.Strip IsNot Nothing Then
                    b.Strip.Parent?.Controls.Remove(b.Strip)
                    b.Strip.Dispose()
                    b.Strip = Nothing
                End If
            Next
            For Each b In Bars
                Dim strip As ToolStrip
                If b Is MainMenu Then
                    strip = New MenuStrip()
                ElseIf b Is StatusBar Then
                    strip = New StatusStrip()
                Else
                    strip = New ToolStrip()
                End If
                strip.Text = b.Text
                strip.Visible = b.Visible
                ' a multi-line tool bar wraps its items onto further lines
                If b.OptionsBar.MultiLine AndAlso Not (TypeOf strip Is MenuStrip OrElse TypeOf strip Is StatusStrip) Then strip.LayoutStyle = ToolStripLayoutStyle.Flow
                FillStrip(strip, b.AllLinks(), TypeOf strip Is MenuStrip)
                b.Strip = strip
                Dim host As Control = Nothing
                Dim wanted = If(b.DockStyle = BarDockStyle.Bottom, DockStyle.Bottom, If(b.DockStyle = BarDockStyle.Left, DockStyle.Left, If(b.DockStyle = BarDockStyle.Right, DockStyle.Right, DockStyle.Top)))
                If b.DockStyle = BarDockStyle.Standalone AndAlso b.StandaloneBarDockControl IsNot Nothing Then
                    host = b.StandaloneBarDockControl
                Else
                    host = DockControls.FirstOrDefault(Function(d) d.Dock = wanted)
                End If
                If host Is Nothing Then host = _form
                strip.Dock = If(TypeOf host Is BarDockControl, DockStyle.Top, wanted)
                If b.DockStyle = BarDockStyle.Left OrElse b.DockStyle = BarDockStyle.Right Then strip.Dock = DockStyle.Fill
                host.Controls.Add(strip)
                If TypeOf host Is BarDockControl AndAlso (wanted = DockStyle.Top OrElse wanted = DockStyle.Bottom) Then
                    Dim dock = host
                    FitDock(dock)
                    If strip.LayoutStyle = ToolStripLayoutStyle.Flow Then AddHandler strip.SizeChanged, Sub(s, e) FitDock(dock)
                End If
                Dim f = TryCast(_form, Form)
                If f IsNot Nothing AndAlso TypeOf strip Is MenuStrip Then
                    f.MainMenuStrip = DirectCast(strip, MenuStrip)
                    Dim mdiList = strip.Items.OfType(Of ToolStripMenuItem)().FirstOrDefault(Function(m) TypeOf m.Tag Is BarMdiChildrenListItem)
                    If mdiList IsNot Nothing Then DirectCast(strip, MenuStrip).MdiWindowListItem = mdiList
                End If
            Next
        End Sub

        ''' <summary>A top or bottom dock control as high as its bars, a wrapped bar as high as its lines.</summary>
        Private Shared Sub FitDock(host As Control)
            host.Height = host.Controls.Cast(Of Control)().Where(Function(c) c.Visible OrElse Not host.Visible).
                Sum(Function(c) If(TypeOf c Is ToolStrip AndAlso DirectCast(c, ToolStrip).LayoutStyle = ToolStripLayoutStyle.Flow, c.Height, c.PreferredSize.Height))
        End Sub

        Private Shared Sub FillStrip(strip As ToolStrip, links As List(Of BarItemLink), inMenu As Boolean)
            FillMenu(strip.Items, links, Nothing, inMenu)
        End Sub

        Friend Shared Sub FillMenu(target As ToolStripItemCollection, links As List(Of BarItemLink), owner As BarItem, Optional inMenu As Boolean = True)
            For Each l In links
                If l.Item Is Nothing OrElse Not l.Visible Then Continue For
                If l.BeginGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator())
                If TypeOf l.Item Is BarLinkContainerItem Then
                    FillMenu(target, DirectCast(l.Item, BarLinkContainerItem).AllLinks(), l.Item, inMenu)
                    Continue For
                End If
                target.Add(l.Item.MakeView(inMenu))
            Next
        End Sub

        Public Function GetBarByName(name As String) As Bar
            Return Bars(name)
        End Function
    End Class

    ''' <summary>A context menu of bar items.</summary>
    Public Class PopupMenu
        Inherits Component
        Public Property Manager As BarManager
        Public ReadOnly Property LinksPersistInfo As LinksInfo
        Public ReadOnly Property ItemLinks As BarItemLinkCollection
        Public Property MenuCaption As String = ""
        Public Property ShowCaption As Boolean
        Public Event Popup As EventHandler
        Public Event CloseUp As EventHandler
        Public Sub New()
            LinksPersistInfo = New LinksInfo(Nothing)
            ItemLinks = New BarItemLinkCollection(Nothing)
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub AddItem(item As BarItem)
            ItemLinks.Add(item)
        End Sub
        Public Sub ShowPopup(p As Point)
            Dim menu As New ContextMenuStrip()
            Dim links As New List(Of BarItemLink)
            For Each li In LinksPersistInfo
                ' The Visible flag of the designer links is not copied here, so hidden designer
                ' links still show in this stub's popup, while DevExpress leaves them out.
                links.Add(New BarItemLink(li.Item) With {.BeginGroup = li.BeginGroup})
            Next
            links.AddRange(ItemLinks)
            BarManager.FillMenu(menu.Items, links, Nothing)
            AddHandler menu.Closed, Sub(s, e) RaiseEvent CloseUp(Me, EventArgs.Empty)
            RaiseEvent Popup(Me, EventArgs.Empty)
            menu.Show(p)
        End Sub
        Public Sub ShowPopup(manager As BarManager, p As Point)
            Me.Manager = manager
            ShowPopup(p)
        End Sub
    End Class

End Namespace
