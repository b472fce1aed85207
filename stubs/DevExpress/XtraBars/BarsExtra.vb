' Stand-in for DevExpress (DevExpress.XtraBars.Navigation, .FluentDesignSystem, .Docking, .Docking2010, .Alerter, .Ribbon): on System.Windows.Forms.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel

Namespace DevExpress.XtraBars.Navigation

    Public Enum ElementStyle
        Group = 0
        Item = 1
    End Enum
    Public Enum ScrollBarMode
        [Default] = 0
        Auto = 1
        Touch = 2
        Fluent = 3
        Hidden = 4
    End Enum
    Public Enum AccordionControlViewType
        Standard = 0
        HamburgerMenu = 1
    End Enum
    Public Enum AccordionControlDisplayMode
        [Default] = 0
        Inline = 1
        Overlay = 2
        Minimal = 3
    End Enum
    Public Enum AccordionControlState
        Normal = 0
        Minimized = 1
    End Enum
    Public Enum AnimationType
        [Default] = 0
        Simple = 1
        Spline = 2
        None = 3
    End Enum
    Public Enum HeaderElementType
        HeaderControl = 0
        Image = 1
        Text = 2
        ContextButtons = 3
    End Enum
    Public Enum HeaderElementAlignment
        [Default] = 0
        Left = 1
        Right = 2
    End Enum

    Public Class HeaderElementInfo
        Public Property Type As HeaderElementType
        Public Property Alignment As HeaderElementAlignment
        Public Sub New(type As HeaderElementType)
            Me.Type = type
        End Sub
        Public Sub New(type As HeaderElementType, alignment As HeaderElementAlignment)
            Me.Type = type : Me.Alignment = alignment
        End Sub
    End Class

    Public Class AccordionElementAppearance
        Public Property Normal As New AppearanceObject()
        Public Property Hovered As New AppearanceObject()
        Public Property Pressed As New AppearanceObject()
        Public Property Disabled As New AppearanceObject()
    End Class

    Public Class AccordionControlAppearances
        Public Property Group As New AccordionElementAppearance()
        Public Property Item As New AccordionElementAppearance()
        Public Property AccordionControl As New AppearanceObject()
        Public Property Hint As New AppearanceObject()
    End Class

    Public Class AccordionOptionsHamburgerMenu
        Public Property DisplayMode As AccordionControlDisplayMode
    End Class

    Public Class AccordionOptionsMinimizing
        Public Property State As AccordionControlState
    End Class

    Public Class AccordionControlElementCollection
        Inherits System.Collections.ObjectModel.Collection(Of AccordionControlElement)
        Friend Changed As Action
        Public Sub AddRange(items As AccordionControlElement())
            For Each it In items
                Add(it)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As AccordionControlElement)
            MyBase.InsertItem(index, item)
            ' Only insertion calls Changed, so removing or clearing elements leaves the shown tree
            ' as it was until the next insert or EndInit. DevExpress updates the accordion when
            ' elements are removed.
            Changed?.Invoke()
        End Sub
    End Class

    ''' <summary>A group or item of an accordion; clicking it raises Click.</summary>
    Public Class AccordionControlElement
        Inherits Component
        Private _text As String = ""
        Private _enabled As Boolean = True
        Private _visible As Boolean = True
        Friend Node As TreeNode
        Public ReadOnly Property Elements As New AccordionControlElementCollection()
        Public ReadOnly Property HeaderTemplate As New List(Of HeaderElementInfo)
        Public Property Name As String = ""
        Public Property Style As ElementStyle
        Public Property Expanded As Boolean
        Public Property Tag As Object
        Public Property Hint As String = ""
        Public Property ImageOptions As New DevExpress.XtraEditors.LabelControlImageOptions()
        Public Property Appearance As New AccordionElementAppearance()
        Public Event Click As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(style As ElementStyle)
            Me.Style = style
        End Sub
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                If Node IsNot Nothing Then Node.Text = _text
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                If Node IsNot Nothing Then Node.ForeColor = If(value, SystemColors.WindowText, SystemColors.GrayText)
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                ' Setting Visible only stores the flag and rebuilds nothing, so an element already
                ' in the tree stays shown until the next rebuild. In DevExpress the element is
                ' hidden at once.
                _visible = value
            End Set
        End Property
        Public Sub PerformClick()
            If _enabled Then RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>An accordion menu shown as a tree; clicking an element raises its Click.</summary>
    Public Class AccordionControl
        Inherits Control
        Implements ISupportInitialize
        Private ReadOnly _tree As New TreeView() With {.Dock = DockStyle.Fill, .HideSelection = False, .FullRowSelect = True, .ShowLines = False}
        Private _lock As Integer
        Public ReadOnly Property Elements As New AccordionControlElementCollection()
        Public Property Appearance As New AccordionControlAppearances()
        Public Property ScrollBarMode As ScrollBarMode
        Public Property ViewType As AccordionControlViewType
        Public Property AnimationType As AnimationType
        Public Property Images As Object
        Public Property LookAndFeel As New UserLookAndFeel()
        Public Property OptionsHamburgerMenu As New AccordionOptionsHamburgerMenu()
        Public Property OptionsMinimizing As New AccordionOptionsMinimizing()
        Public Property StyleController As DevExpress.XtraEditors.IStyleController
        Public Property AllowItemSelection As Boolean
        Public Property SelectedElement As AccordionControlElement
        Public Event ElementClick As EventHandler
        Public Sub New()
            Controls.Add(_tree)
            Elements.Changed = AddressOf Rebuild
            AddHandler _tree.NodeMouseClick, Sub(s, e)
                                                 Dim el = TryCast(e.Node.Tag, AccordionControlElement)
                                                 If el Is Nothing Then Return
                                                 SelectedElement = el
                                                 el.PerformClick()
                                                 RaiseEvent ElementClick(el, EventArgs.Empty)
                                             End Sub
            AddHandler _tree.KeyDown, Sub(s, e)
                                          If e.KeyCode = Keys.Enter AndAlso _tree.SelectedNode IsNot Nothing Then
                                              TryCast(_tree.SelectedNode.Tag, AccordionControlElement)?.PerformClick()
                                          End If
                                      End Sub
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _lock += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _lock > 0 Then _lock -= 1
            Rebuild()
        End Sub
        Private Sub Rebuild()
            If _lock > 0 Then Return
            _tree.BeginUpdate()
            _tree.Nodes.Clear()
            AddNodes(_tree.Nodes, Elements)
            _tree.EndUpdate()
        End Sub
        Private Sub AddNodes(target As TreeNodeCollection, items As AccordionControlElementCollection)
            For Each el In items
                If Not el.Visible Then Continue For
                ' Each element becomes a plain tree node with only its text. Images, hints, header
                ' templates and appearances are not drawn, unlike the DevExpress accordion.
                Dim n As New TreeNode(el.Text) With {.Tag = el}
                If Not el.Enabled Then n.ForeColor = SystemColors.GrayText
                el.Node = n
                el.Elements.Changed = AddressOf Rebuild
                AddNodes(n.Nodes, el.Elements)
                target.Add(n)
                If el.Expanded Then n.Expand()
            Next
        End Sub
    End Class

    Public Class OfficeNavigationBar
        Inherits Control
    End Class

    Public Class TileNavPane
        Inherits Control
    End Class

End Namespace

Namespace DevExpress.XtraBars.FluentDesignSystem

    Public Class FluentDesignForm
        Inherits DevExpress.XtraEditors.XtraForm
        Public Property FluentDesignFormControl As FluentDesignFormControl
        Public Property NavigationControl As Object
        Public Property ControlContainer As FluentDesignFormContainer
    End Class

    ''' <summary>The content area of a fluent form.</summary>
    Public Class FluentDesignFormContainer
        Inherits Panel
    End Class

    ''' <summary>The title bar of a fluent form: shows the form's caption.</summary>
    Public Class FluentDesignFormControl
        Inherits Control
        Implements ISupportInitialize
        Public Property FluentDesignForm As Form
        Public Property Manager As Object
        Public ReadOnly Property TitleItemLinks As New List(Of Object)
        Public ReadOnly Property Items As New List(Of Object)
        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
            Height = 31
        End Sub
        ''' <summary>
        ''' Only the form's caption is drawn. Items and TitleItemLinks are kept but never shown,
        ''' unlike the DevExpress title bar.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim f = If(FluentDesignForm, FindForm())
            If f IsNot Nothing Then TextRenderer.DrawText(e.Graphics, f.Text, Font, ClientRectangle, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class FluentFormDefaultManager
        Inherits DevExpress.XtraBars.BarManager
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking

    Public Enum DockingStyle
        Float = 0
        Top = 1
        Bottom = 2
        Left = 3
        Right = 4
        Fill = 5
    End Enum

    Public Enum DockVisibility
        Visible = 0
        Hidden = 1
        AutoHide = 2
    End Enum

    Public Class BaseDockOptions
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowMaximizeButton As Boolean = True
        Public Property ShowAutoHideButton As Boolean = True
        Public Property AllowDockBottom As Boolean = True
        Public Property AllowDockFill As Boolean = True
        Public Property AllowDockLeft As Boolean = True
        Public Property AllowDockTop As Boolean = True
        Public Property AllowDockRight As Boolean = True
        Public Property AllowFloating As Boolean = True
        Public Property FloatOnDblClick As Boolean = True
        Public Property HideImmediatelyOnAutoHide As Boolean
    End Class

    ''' <summary>Keeps the dock panels of a form.</summary>
    Public Class DockManager
        Inherits Component
        Implements ISupportInitialize
        Public Property Form As Control
        Public ReadOnly Property DockingOptions As New BaseDockOptions()
        Public ReadOnly Property RootPanels As New PanelCollection()
        Public ReadOnly Property HiddenPanels As New PanelCollection()
        Public ReadOnly Property AutoHideContainers As New List(Of AutoHideContainer)
        Public ReadOnly Property TopZIndexControls As New List(Of String)
        Public Property Controller As Object
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property Panels As List(Of DockPanel)
            Get
                ' Only panels put in RootPanels or HiddenPanels are listed, so any other panel is
                ' left out. DevExpress's Panels lists every panel of the manager.
                Return RootPanels.Concat(HiddenPanels).ToList()
            End Get
        End Property
    End Class

    Public Class PanelCollection
        Inherits List(Of DockPanel)
        Public Overloads Sub AddRange(panels As DockPanel())
            MyBase.AddRange(panels)
        End Sub
    End Class

    ''' <summary>A docked panel with a caption; Visibility Hidden hides it.</summary>
    Public Class DockPanel
        Inherits Panel
        Private _dock As DockingStyle
        Private _visibility As DockVisibility
        Public Property ID As Guid
        Public Property OriginalSize As Size
        Public Property SavedDock As DockingStyle
        Public Property SavedIndex As Integer
        Public Property Appearance As New AppearanceObject()
        Public ReadOnly Property Options As New BaseDockOptions()
        Public Property FloatSize As Size
        Public Property FloatLocation As Point
        Public Property TabText As String = ""
        Public Property Tabbed As Boolean
        Public Shadows Property Dock As DockingStyle
            Get
                Return _dock
            End Get
            Set(value As DockingStyle)
                _dock = value
                Select Case value
                    Case DockingStyle.Top : MyBase.Dock = DockStyle.Top
                    Case DockingStyle.Bottom : MyBase.Dock = DockStyle.Bottom
                    Case DockingStyle.Left : MyBase.Dock = DockStyle.Left
                    Case DockingStyle.Right : MyBase.Dock = DockStyle.Right
                    Case DockingStyle.Fill : MyBase.Dock = DockStyle.Fill
                    Case Else : MyBase.Dock = DockStyle.None
                End Select
            End Set
        End Property
        Private _home As AutoHideContainer
        Public Sub New()
            Padding = New Padding(2, 22, 2, 2)
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As New Rectangle(0, 0, ClientSize.Width, 20)
            e.Graphics.FillRectangle(SystemBrushes.ControlLight, r)
            TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(4, 0, r.Width - 8, r.Height), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
        End Sub
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
            Parent?.Invalidate()
        End Sub
        ''' <summary>Visible docks it; Hidden hides it; AutoHide keeps it in its AutoHideContainer until slid out.</summary>
        Public Property Visibility As DockVisibility
            Get
                Return _visibility
            End Get
            Set(value As DockVisibility)
                If _visibility = DockVisibility.AutoHide AndAlso value <> DockVisibility.AutoHide AndAlso _home IsNot Nothing AndAlso Parent Is _home Then
                    Dim host = _home.Parent
                    If host IsNot Nothing Then host.Controls.Add(Me)
                End If
                _visibility = value
                ' Setting AutoHide on a panel that is not yet in an AutoHideContainer just hides
                ' it and does not move it anywhere. In DevExpress, AutoHide collapses the panel
                ' into the strip at its form edge.
                Visible = value = DockVisibility.Visible
            End Set
        End Property
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            If TypeOf Parent Is AutoHideContainer Then _home = DirectCast(Parent, AutoHideContainer)
        End Sub
        Public Shadows Sub Show()
            If _visibility = DockVisibility.AutoHide Then
                ShowSliding()
            Else
                Visibility = DockVisibility.Visible
                BringToFront()
            End If
        End Sub
        ''' <summary>Slides an auto-hidden panel out: shows it docked on its side of the form.</summary>
        Public Sub ShowSliding()
            If _home IsNot Nothing AndAlso _home.Parent IsNot Nothing AndAlso Parent Is _home Then
                _home.Parent.Controls.Add(Me)
                Dock = _dock
                If OriginalSize.Width > 0 AndAlso Width < 50 Then Width = OriginalSize.Width
            End If
            Visible = True
            BringToFront()
        End Sub
        ''' <summary>Slides an auto-hidden panel back into its container.</summary>
        Public Sub HideSliding()
            If _visibility <> DockVisibility.AutoHide Then Return
            If _home IsNot Nothing AndAlso Parent IsNot _home Then _home.Controls.Add(Me)
            Visible = False
        End Sub
        Public Shadows Sub Close()
            Visibility = DockVisibility.Hidden
        End Sub
        Public ReadOnly Property ControlContainer As ControlContainer
            Get
                Return Controls.OfType(Of ControlContainer)().FirstOrDefault()
            End Get
        End Property
    End Class

    Public Class ControlContainer
        Inherits Panel
        Public Sub New()
            Dock = DockStyle.Fill
        End Sub
    End Class

    ''' <summary>The strip at a form edge naming its auto-hidden panels; clicking raises Click.</summary>
    Public Class AutoHideContainer
        Inherits Panel
        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim captions = String.Join("   ", Controls.OfType(Of DockPanel)().Select(Function(p) p.Text))
            If Width < Height Then
                Using sf As New StringFormat(StringFormatFlags.DirectionVertical), b As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(captions, Font, b, New RectangleF(0, 4, Width, Height - 8), sf)
                End Using
            Else
                TextRenderer.DrawText(e.Graphics, captions, Font, ClientRectangle, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End If
        End Sub
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            e.Control.Visible = False
            Invalidate()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking2010

    Public Enum ButtonStyle
        PushButton = 0
        CheckButton = 1
    End Enum

    Public Class WindowsUIButtonImageOptions
        Public Property Image As Image
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property ImageUri As String
    End Class

    ''' <summary>A button of a WindowsUIButtonPanel.</summary>
    Public Class WindowsUIButton
        Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton
        Public Property Caption As String = "" Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Caption
        Public Property Tag As Object Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Tag
        Public Property Enabled As Boolean = True Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Enabled
        Public Property Visible As Boolean = True Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Visible
        Public Property ImageOptions As New WindowsUIButtonImageOptions()
        Public Property Style As ButtonStyle
        Public Property ToolTip As String = ""
        Public Property Checked As Boolean
        Public Property UseCaption As Boolean = True
        Public Property GroupIndex As Integer = -1
        Public Sub New()
        End Sub
        ''' <summary>
        ''' The width, superTip, useImage and isLeft arguments are ignored in this stub, so the
        ''' button sizes itself and has no super tip.
        ''' </summary>
        Public Sub New(caption As String, useCaption As Boolean, imageOptions As WindowsUIButtonImageOptions, style As ButtonStyle, toolTip As String, width As Integer, enabled As Boolean, superTip As SuperToolTip, visible As Boolean, isChecked As Boolean, useImage As Boolean, tag As Object, groupIndex As Integer, isLeft As Boolean)
            Me.Caption = caption : Me.UseCaption = useCaption : Me.ImageOptions = If(imageOptions, New WindowsUIButtonImageOptions())
            Me.Style = style : Me.ToolTip = toolTip : Me.Enabled = enabled : Me.Visible = visible : Me.Checked = isChecked : Me.Tag = tag : Me.GroupIndex = groupIndex
        End Sub
    End Class

    Public Class WindowsUISeparator
        Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton
        Public Property Caption As String = "" Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Caption
        Public Property Tag As Object Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Tag
        Public Property Enabled As Boolean = True Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Enabled
        Public Property Visible As Boolean = True Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Visible
    End Class

    Public Class ButtonEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As DevExpress.XtraEditors.ButtonPanel.IBaseButton
        Public Sub New(button As DevExpress.XtraEditors.ButtonPanel.IBaseButton)
            Me.Button = button
        End Sub
    End Class
    Public Delegate Sub ButtonEventHandler(sender As Object, e As ButtonEventArgs)

    Public Class ButtonAppearances
        Public Property Normal As New AppearanceObject()
        Public Property Hovered As New AppearanceObject()
        Public Property Pressed As New AppearanceObject()
    End Class

    Public Class ButtonCollection
        Inherits System.Collections.ObjectModel.Collection(Of DevExpress.XtraEditors.ButtonPanel.IBaseButton)
        Friend Changed As Action
        Public Sub AddRange(buttons As DevExpress.XtraEditors.ButtonPanel.IBaseButton())
            For Each b In buttons
                Add(b)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As DevExpress.XtraEditors.ButtonPanel.IBaseButton)
            MyBase.InsertItem(index, item)
            ' Only insertion rebuilds the panel. Removing a button, or later changes to the
            ' Caption, Enabled, Visible or image of a button already added, do not reach the shown
            ' controls. The DevExpress panel reflects such changes.
            Changed?.Invoke()
        End Sub
    End Class

    ''' <summary>A row of buttons; clicking one raises ButtonClick with it.</summary>
    Public Class WindowsUIButtonPanel
        Inherits FlowLayoutPanel
        Public ReadOnly Property Buttons As New ButtonCollection()
        Public Property AppearanceButton As New ButtonAppearances()
        Public Property EnableImageTransparency As Boolean
        Public Property UseButtonBackgroundImages As Boolean
        Public Event ButtonClick As ButtonEventHandler
        Public Event ButtonChecked As ButtonEventHandler
        Public Sub New()
            Buttons.Changed = AddressOf Rebuild
            WrapContents = False
        End Sub
        Private Sub Rebuild()
            Controls.Clear()
            For Each b In Buttons
                If TypeOf b Is WindowsUISeparator Then
                    Controls.Add(New Label() With {.Width = 8, .Height = 1})
                    Continue For
                End If
                If Not b.Visible Then Continue For
                Dim ub = TryCast(b, WindowsUIButton)
                Dim btn As New Button() With {.Text = b.Caption, .Enabled = b.Enabled, .AutoSize = True, .Tag = b}
                ' Each button is a plain Windows Forms Button, so ToolTip, Checked state and the
                ' appearances are not shown, unlike DevExpress's buttons.
                If ub IsNot Nothing AndAlso ub.ImageOptions.Image IsNot Nothing Then btn.Image = ub.ImageOptions.Image : btn.TextImageRelation = TextImageRelation.ImageAboveText
                AddHandler btn.Click, Sub(s, e) PerformClick(DirectCast(DirectCast(s, Button).Tag, DevExpress.XtraEditors.ButtonPanel.IBaseButton))
                Controls.Add(btn)
            Next
        End Sub
        Public Sub PerformClick(button As DevExpress.XtraEditors.ButtonPanel.IBaseButton)
            If button Is Nothing OrElse Not button.Enabled Then Return
            Dim ub = TryCast(button, WindowsUIButton)
            ' ButtonChecked is raised on each toggle, whether the button becomes checked or
            ' unchecked, and GroupIndex is ignored. DevExpress raises ButtonUnchecked when a check
            ' button is cleared, and it unchecks the other buttons of the same group.
            If ub IsNot Nothing AndAlso ub.Style = ButtonStyle.CheckButton Then
                ub.Checked = Not ub.Checked
                RaiseEvent ButtonChecked(Me, New ButtonEventArgs(button))
            End If
            RaiseEvent ButtonClick(Me, New ButtonEventArgs(button))
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Alerter

    Public Enum AlertFormLocation
        TopLeft = 0
        TopRight = 1
        BottomLeft = 2
        BottomRight = 3
    End Enum

    Public Enum AlertFormShowingEffect
        FadeIn = 0
        MoveHorizontal = 1
        MoveVertical = 2
        SlideHorizontal = 3
        SlideVertical = 4
    End Enum

    Public Class AlertInfo
        Public Property Caption As String
        Public Property Text As String
        Public Property Image As Image
        Public Property Tag As Object
        Public Sub New(caption As String, text As String)
            Me.Caption = caption : Me.Text = text
        End Sub
        Public Sub New(caption As String, text As String, image As Image)
            Me.New(caption, text)
            Me.Image = image
        End Sub
    End Class

    ''' <summary>Shows a small message window in a screen corner that closes by itself.</summary>
    Public Class AlertControl
        Inherits Component
        Public Property AllowHotTrack As Boolean = True
        Public Property AppearanceCaption As New AppearanceObject()
        Public Property AppearanceText As New AppearanceObject()
        Public Property AppearanceHotTrackedText As New AppearanceObject()
        Public Property AutoHeight As Boolean
        Public Property FormLocation As AlertFormLocation = AlertFormLocation.BottomRight
        Public Property FormShowingEffect As AlertFormShowingEffect
        Public Property ShowPinButton As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowToolTips As Boolean = True
        Public Property AutoFormDelay As Integer = 7000
        Public Event AlertClick As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub Show(owner As Form, caption As String, text As String)
            Show(owner, New AlertInfo(caption, text))
        End Sub
        Public Sub Show(owner As Form, caption As String, text As String, image As Image)
            Show(owner, New AlertInfo(caption, text, image))
        End Sub
        Public Sub Show(owner As Form, info As AlertInfo)
            ' Only the caption and text are shown. The image, ShowPinButton, ShowCloseButton,
            ' FormShowingEffect, hot tracking and the appearance settings are not read, unlike
            ' DevExpress's alert window.
            Dim f As New Form() With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .Text = info.Caption, .TopMost = True, .ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual, .Size = New Size(320, 110)}
            Dim lbl As New Label() With {.Text = info.Text, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
            AddHandler lbl.Click, Sub(s, e) RaiseEvent AlertClick(Me, EventArgs.Empty)
            f.Controls.Add(lbl)
            Dim wa = Screen.PrimaryScreen.WorkingArea
            Select Case FormLocation
                Case AlertFormLocation.TopLeft : f.Location = New Point(wa.Left + 8, wa.Top + 8)
                Case AlertFormLocation.TopRight : f.Location = New Point(wa.Right - f.Width - 8, wa.Top + 8)
                Case AlertFormLocation.BottomLeft : f.Location = New Point(wa.Left + 8, wa.Bottom - f.Height - 8)
                Case Else : f.Location = New Point(wa.Right - f.Width - 8, wa.Bottom - f.Height - 8)
            End Select
            Dim t As New Timer() With {.Interval = Math.Max(1000, AutoFormDelay)}
            AddHandler t.Tick, Sub(s, e)
                                   t.Stop()
                                   t.Dispose()
                                   f.Dispose()
                               End Sub
            ' The library's alert shows and goes without taking the focus. Mono focuses a form it
            ' shows, so the focused control gets it back; and a form closed by Close moves the
            ' focus through its owner (ending a grid's edit), so the alert is disposed instead.
            Dim focused As Control = FocusedIn(owner)
            f.Show(owner)
            If focused IsNot Nothing Then focused.Focus()
            t.Start()
        End Sub
        Private Shared Function FocusedIn(c As Control) As Control
            While c IsNot Nothing AndAlso Not c.Focused
                c = c.Controls.Cast(Of Control)().FirstOrDefault(Function(x) x.ContainsFocus)
            End While
            Return c
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraBars.Ribbon
    Public Class BackstageViewTabItem
        Inherits Component
        Public Property Caption As String = ""
        Public Property Name As String = ""
        Public Property ContentControl As Control
    End Class
End Namespace
