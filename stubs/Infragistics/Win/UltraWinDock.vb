' Stand-in for Infragistics (Infragistics.Win.UltraWinDock): dock manager with unpinned (auto-hide)
' panes, written on System.Windows.Forms. Each unpinned pane has a tab in the unpinned tab area of its
' side; Activate or a click on that tab flies the pane's window out of that side of the host, and
' FlyIn puts it away again. Caption, window and animation styles are accepted and stored.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinDock

    Public Enum DockedLocation
        Floating
        DockedLeft
        DockedRight
        DockedTop
        DockedBottom
    End Enum

    Public Enum ChildPaneStyle
        HorizontalSplit
        VerticalSplit
        TabGroup
        SlidingGroup
    End Enum

    Public Enum AnimationSpeed
        StandardSpeed
        Fastest
        Fast
        Slow
        Slowest
    End Enum

    Public Enum CaptionStyle
        [Default]
        Standard
        VisualStudio2005
        Office2007
        Hidden
    End Enum

    Public Enum DragWindowStyle
        Standard
        Outline
        OutlineWithIndicators
        LayeredWindow
        LayeredWindowWithIndicators
    End Enum

    Public Enum WindowStyle
        [Default]
        Standard
        Office2003
        VisualStudio2005
        Office2007
        WindowsVista
    End Enum

    Public Class DockPaneSettings
        Public Property Appearance As Appearance
        Public Property ActiveCaptionAppearance As Appearance
        Public Property ActivePaneAppearance As Appearance
        Public Property ActiveSlidingGroupAppearance As Appearance
        Public Property ActiveTabAppearance As Appearance
        Public Property CaptionAppearance As Appearance
        Public Property PaneAppearance As Appearance
        Public Property TabAppearance As Appearance
        Public Property ShowCaption As DefaultableBoolean
    End Class

    Public MustInherit Class DockablePaneBase
        Friend ParentGroup As DockableGroupPane

        Public Property Key As String = ""
        Public Property Text As String = ""
        Public Property Size As Size

        Public ReadOnly Property Manager As UltraDockManager
            Get
                Dim g As DockableGroupPane = If(TypeOf Me Is DockableGroupPane, DirectCast(Me, DockableGroupPane), ParentGroup)
                While g IsNot Nothing AndAlso g.ParentGroup IsNot Nothing
                    g = g.ParentGroup
                End While
                If g Is Nothing Then Return Nothing
                Return g.OwnerManager
            End Get
        End Property

        Public MustOverride Sub Activate()
    End Class

    Public Class DockablePanesCollection
        Implements IEnumerable

        Private ReadOnly mOwner As DockableGroupPane
        Private ReadOnly mList As New List(Of DockablePaneBase)

        Friend Sub New(ByVal owner As DockableGroupPane)
            mOwner = owner
        End Sub

        Public Sub AddRange(ByVal panes As DockablePaneBase())
            For Each p As DockablePaneBase In panes
                p.ParentGroup = mOwner
                mList.Add(p)
            Next
            Dim m As UltraDockManager = mOwner.Manager
            If m IsNot Nothing Then m.PanesChanged()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As DockablePaneBase
            Get
                Return mList(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As String) As DockablePaneBase
            Get
                For Each p As DockablePaneBase In mList
                    If String.Equals(p.Key, key, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Throw New ArgumentException("No pane has the key '" & key & "'.")
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    Public Class DockableGroupPane
        Inherits DockablePaneBase

        Friend OwnerManager As UltraDockManager
        Private ReadOnly mPanes As DockablePanesCollection

        Public Property ChildPaneStyle As ChildPaneStyle
        Public ReadOnly Property DefaultPaneSettings As New DockPaneSettings()

        Public Sub New()
            mPanes = New DockablePanesCollection(Me)
        End Sub

        Public ReadOnly Property Panes As DockablePanesCollection
            Get
                Return mPanes
            End Get
        End Property

        ''' <summary>Activates the first pane of the group.</summary>
        Public Overrides Sub Activate()
            If mPanes.Count > 0 Then mPanes(0).Activate()
        End Sub
    End Class

    Public Class DockAreaPane
        Inherits DockableGroupPane

        Private ReadOnly mLocation As DockedLocation

        Public Property DockedBefore As Guid

        ''' <summary>
        ''' The id is ignored, and DockedBefore is only stored. Infragistics uses these Guids to
        ''' identify the area and restore its place in the layout.
        ''' </summary>
        Public Sub New(ByVal location As DockedLocation, ByVal id As Guid)
            mLocation = location
        End Sub

        Public ReadOnly Property DockedLocation As DockedLocation
            Get
                Return mLocation
            End Get
        End Property
    End Class

    Public Class DockableControlPane
        Inherits DockablePaneBase

        Private mPinned As Boolean = True

        Public Property Control As Control
        Public Property FlyoutSize As Size
        Public Property OriginalControlBounds As Rectangle
        Public Property TextTab As String = ""
        Public Property ToolTipCaption As String = ""
        Public Property ToolTipTab As String = ""

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Every argument is ignored here, so the pane gets no id and no floating or docked parent
        ''' from this constructor. Its group comes only from Panes.AddRange. Infragistics keeps
        ''' these values as the pane's id and its parents' places.
        ''' </summary>
        Public Sub New(ByVal id As Guid, ByVal floatingParentId As Guid, ByVal floatingIndex As Integer, ByVal dockedParentId As Guid, ByVal dockedIndex As Integer)
        End Sub

        ''' <summary>An unpinned pane lives behind a tab and flies out when activated.</summary>
        Public Property Pinned As Boolean
            Get
                Return mPinned
            End Get
            Set(ByVal value As Boolean)
                mPinned = value
                Dim m As UltraDockManager = Manager
                If m IsNot Nothing Then m.PanesChanged()
            End Set
        End Property

        Friend ReadOnly Property Location As DockedLocation
            Get
                Dim g As DockableGroupPane = ParentGroup
                While g IsNot Nothing AndAlso Not TypeOf g Is DockAreaPane
                    g = g.ParentGroup
                End While
                If g Is Nothing Then Return DockedLocation.DockedBottom
                Return DirectCast(g, DockAreaPane).DockedLocation
            End Get
        End Property

        ''' <summary>Shows the pane: an unpinned pane flies out, a pinned one gets the focus.</summary>
        Public Overrides Sub Activate()
            Dim m As UltraDockManager = Manager
            If m Is Nothing OrElse Control Is Nothing Then Return
            If mPinned Then
                Control.Visible = True
                Control.Focus()
            Else
                m.FlyOut(Me)
            End If
        End Sub
    End Class

    Public Class DockAreasCollection
        Implements IEnumerable

        Private ReadOnly mOwner As UltraDockManager
        Private ReadOnly mList As New List(Of DockAreaPane)

        Friend Sub New(ByVal owner As UltraDockManager)
            mOwner = owner
        End Sub

        Public Sub AddRange(ByVal areas As DockAreaPane())
            For Each a As DockAreaPane In areas
                a.OwnerManager = mOwner
                mList.Add(a)
            Next
            mOwner.PanesChanged()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As DockAreaPane
            Get
                Return mList(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As String) As DockAreaPane
            Get
                For Each a As DockAreaPane In mList
                    If String.Equals(a.Key, key, StringComparison.OrdinalIgnoreCase) Then Return a
                Next
                Throw New ArgumentException("No dock area has the key '" & key & "'.")
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    Public Class UltraDockManager
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly mAreas As DockAreasCollection
        Private mHost As Control
        Private mFlyout As DockableControlPane
        Friend ReadOnly TabAreas As New List(Of UnpinnedTabArea)
        Friend AutoHide As AutoHideControl

        Public Property AnimationSpeed As AnimationSpeed
        Public Property CaptionStyle As CaptionStyle
        Public Property CompressUnpinnedTabs As Boolean
        Public Property DragWindowStyle As DragWindowStyle
        ''' <summary>
        ''' Only stored, along with ShowPinButton. The stub draws no pane captions, so it shows no
        ''' close or pin button, unlike Infragistics, which shows these buttons in pane captions.
        ''' </summary>
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowPinButton As Boolean = True
        Public Property SplitterBarWidth As Integer = 4
        Public Property UnpinnedTabAreaAppearance As Appearance
        Public Property UnpinnedTabStyle As UltraWinTabs.TabStyle
        Public Property WindowStyle As WindowStyle

        Public Sub New()
            mAreas = New DockAreasCollection(Me)
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property DockAreas As DockAreasCollection
            Get
                Return mAreas
            End Get
        End Property

        Public Property HostControl As Control
            Get
                Return mHost
            End Get
            Set(ByVal value As Control)
                mHost = value
            End Set
        End Property

        ''' <summary>The pane that is flown out, or Nothing.</summary>
        Public ReadOnly Property FlyoutPane As DockableControlPane
            Get
                Return mFlyout
            End Get
        End Property

        Friend Iterator Function ControlPanes() As IEnumerable(Of DockableControlPane)
            Dim stack As New Stack(Of DockablePaneBase)
            For i As Integer = mAreas.Count - 1 To 0 Step -1
                stack.Push(mAreas(i))
            Next
            While stack.Count > 0
                Dim p As DockablePaneBase = stack.Pop()
                If TypeOf p Is DockableControlPane Then
                    Yield DirectCast(p, DockableControlPane)
                ElseIf TypeOf p Is DockableGroupPane Then
                    Dim g As DockableGroupPane = DirectCast(p, DockableGroupPane)
                    For i As Integer = g.Panes.Count - 1 To 0 Step -1
                        stack.Push(g.Panes(i))
                    Next
                End If
            End While
        End Function

        Friend Sub PanesChanged()
            For Each t As UnpinnedTabArea In TabAreas
                t.RebuildTabs()
            Next
        End Sub

        Public Sub UnpinAll()
            For Each p As DockableControlPane In ControlPanes()
                p.Pinned = False
            Next
        End Sub

        ''' <summary>
        ''' Shows the pane's window on its side of the host, sized by FlyoutSize, over the other
        ''' controls; the window is the pane control's DockableWindow when it has one.
        ''' </summary>
        Friend Sub FlyOut(ByVal pane As DockableControlPane)
            If mFlyout IsNot Nothing AndAlso mFlyout IsNot pane Then FlyIn(False)
            Dim host As Control = If(mHost, pane.Control.FindForm())
            If host Is Nothing Then Return
            Dim win As Control = pane.Control
            If TypeOf win.Parent Is DockableWindow Then win = win.Parent
            If AutoHide Is Nothing Then
                AutoHide = New AutoHideControl()
                AutoHide.Owner = Me
            End If
            If AutoHide.Parent IsNot host Then host.Controls.Add(AutoHide)
            If win.Parent IsNot AutoHide Then AutoHide.Controls.Add(win)
            For Each c As Control In AutoHide.Controls
                c.Visible = c Is win
            Next
            pane.Control.Visible = True
            pane.Control.Dock = DockStyle.Fill
            win.Dock = DockStyle.Fill
            Dim client As Rectangle = host.ClientRectangle
            Dim fw As Integer = If(pane.FlyoutSize.Width > 0, pane.FlyoutSize.Width, pane.OriginalControlBounds.Width)
            Dim fh As Integer = If(pane.FlyoutSize.Height > 0, pane.FlyoutSize.Height, pane.OriginalControlBounds.Height)
            Dim tabH As Integer = 0
            For Each t As UnpinnedTabArea In TabAreas
                If t.Side = pane.Location AndAlso t.Visible Then tabH = If(t.Side = DockedLocation.DockedLeft OrElse t.Side = DockedLocation.DockedRight, t.Width, t.Height)
            Next
            AutoHide.Dock = DockStyle.None
            Select Case pane.Location
                Case DockedLocation.DockedTop
                    AutoHide.Bounds = New Rectangle(client.Left, client.Top + tabH, client.Width, Math.Min(fh, client.Height))
                Case DockedLocation.DockedLeft
                    AutoHide.Bounds = New Rectangle(client.Left + tabH, client.Top, Math.Min(fw, client.Width), client.Height)
                Case DockedLocation.DockedRight
                    AutoHide.Bounds = New Rectangle(client.Right - tabH - Math.Min(fw, client.Width), client.Top, Math.Min(fw, client.Width), client.Height)
                Case Else
                    AutoHide.Bounds = New Rectangle(client.Left, client.Bottom - tabH - Math.Min(fh, client.Height), client.Width, Math.Min(fh, client.Height))
            End Select
            AutoHide.Visible = True
            AutoHide.BringToFront()
            mFlyout = pane
            pane.Control.Focus()
            pane.Control.SelectNextControl(pane.Control, True, True, True, True)
        End Sub

        ''' <summary>Puts the flown-out pane away.</summary>
        Public Sub FlyIn(Optional ByVal animate As Boolean = True)
            ' The animate argument is ignored, and the pane is hidden at once with no slide,
            ' unlike Infragistics, which animates the fly-in. The window stays inside AutoHide,
            ' and FlyOut reuses it the next time.
            If AutoHide IsNot Nothing Then AutoHide.Visible = False
            mFlyout = Nothing
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PanesChanged()
        End Sub
    End Class

    ''' <summary>The window that carries one pane's control.</summary>
    Public Class DockableWindow
        Inherits Panel

        Public Property Owner As UltraDockManager
    End Class

    ''' <summary>The area docked on a side of the host for pinned panes.</summary>
    Public Class WindowDockingArea
        Inherits Panel

        Public Property Owner As UltraDockManager
    End Class

    ''' <summary>The host-side container in which unpinned panes fly out; hidden until one does.</summary>
    Public Class AutoHideControl
        Inherits Panel

        Private mOwner As UltraDockManager

        Public Sub New()
            Visible = False
        End Sub

        Public Property Owner As UltraDockManager
            Get
                Return mOwner
            End Get
            Set(ByVal value As UltraDockManager)
                mOwner = value
                If mOwner IsNot Nothing Then mOwner.AutoHide = Me
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The strip along one side of the host that shows a tab (TextTab) for each unpinned pane docked on
    ''' that side; clicking a tab flies the pane out, clicking it again puts it away.
    ''' </summary>
    Public Class UnpinnedTabArea
        Inherits Panel

        Private mOwner As UltraDockManager
        Private ReadOnly mTip As New ToolTip()

        Public Property Owner As UltraDockManager
            Get
                Return mOwner
            End Get
            Set(ByVal value As UltraDockManager)
                If mOwner IsNot Nothing Then mOwner.TabAreas.Remove(Me)
                mOwner = value
                If mOwner IsNot Nothing Then mOwner.TabAreas.Add(Me)
                RebuildTabs()
            End Set
        End Property

        Friend ReadOnly Property Side As DockedLocation
            Get
                Select Case Dock
                    Case DockStyle.Left : Return DockedLocation.DockedLeft
                    Case DockStyle.Right : Return DockedLocation.DockedRight
                    Case DockStyle.Top : Return DockedLocation.DockedTop
                    Case Else : Return DockedLocation.DockedBottom
                End Select
            End Get
        End Property

        Protected Overrides Sub OnDockChanged(ByVal e As EventArgs)
            MyBase.OnDockChanged(e)
            RebuildTabs()
        End Sub

        Friend Sub RebuildTabs()
            Controls.Clear()
            If mOwner Is Nothing Then Return
            Dim vertical As Boolean = Side = DockedLocation.DockedLeft OrElse Side = DockedLocation.DockedRight
            Dim count As Integer = 0
            For Each p As DockableControlPane In mOwner.ControlPanes()
                If p.Pinned OrElse p.Location <> Side Then Continue For
                ' Each tab is a flat Button docked in a row, not a drawn Infragistics tab.
                ' UnpinnedTabStyle and UnpinnedTabAreaAppearance have no effect on it.
                Dim b As New Button()
                b.Text = If(p.TextTab.Length > 0, p.TextTab, p.Text)
                b.FlatStyle = FlatStyle.Flat
                b.TabStop = False
                b.AutoSize = True
                b.Dock = If(vertical, DockStyle.Top, DockStyle.Left)
                Dim pane As DockableControlPane = p
                AddHandler b.Click, Sub(s, e)
                                        If mOwner.FlyoutPane Is pane Then mOwner.FlyIn() Else pane.Activate()
                                    End Sub
                If p.ToolTipTab.Length > 0 Then mTip.SetToolTip(b, p.ToolTipTab)
                Controls.Add(b)
                b.BringToFront()
                count += 1
            Next
            If count > 0 Then
                If vertical Then
                    If Width = 0 Then Width = 21
                ElseIf Height = 0 Then
                    Height = 21
                End If
            End If
        End Sub
    End Class

End Namespace
