' Stand-in for Infragistics (Infragistics.Win.UltraWinTabbedMdi): the tabbed-MDI manager, written on
' System.Windows.Forms. It shows one tab per MDI child of its MdiParent, activates the child whose
' tab is clicked and raises TabActivated whenever a child's tab becomes the active one.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinTabbedMdi

    ''' <summary>The tab that stands for one MDI child form.</summary>
    Public Class MdiTab
        Private ReadOnly mForm As Form
        Friend ReadOnly Page As TabPage
        Friend LastFocused As Control ' the form's control that last lost the focus, given it back when the form comes forward
        Friend LastSelection As Point ' where its text was selected, if it is a text box

        Friend Sub New(ByVal f As Form, ByVal p As TabPage)
            mForm = f
            Page = p
        End Sub

        Public ReadOnly Property Form As Form
            Get
                Return mForm
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Return mForm.Text
            End Get
        End Property
    End Class

    Public Class MdiTabEventArgs
        Inherits EventArgs
        Private ReadOnly mTab As MdiTab

        Public Sub New(ByVal tab As MdiTab)
            mTab = tab
        End Sub

        Public ReadOnly Property Tab As MdiTab
            Get
                Return mTab
            End Get
        End Property
    End Class

    Public Class UltraTabbedMdiManager
        Inherits Component

        Public Event TabActivated(ByVal sender As Object, ByVal e As MdiTabEventArgs)

        Private mParent As Form
        Private ReadOnly mStrip As New TabControl()
        Private ReadOnly mTabs As New List(Of MdiTab)
        Private mSyncing As Boolean
        Private mActive As Form ' the child last brought forward

        Public Sub New()
            mStrip.Dock = DockStyle.Top
            mStrip.Height = 22
            mStrip.Visible = False
            AddHandler mStrip.SelectedIndexChanged, AddressOf Strip_SelectedIndexChanged
            AddHandler mStrip.MouseUp, AddressOf Strip_SelectedIndexChanged ' a click on the selected tab changes no index
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>The MDI container whose children get tabs; setting it joins the manager to the form.</summary>
        Public Property MdiParent As Form
            Get
                Return mParent
            End Get
            Set(ByVal value As Form)
                If mParent Is value Then Return
                If mParent IsNot Nothing Then
                    RemoveHandler mParent.MdiChildActivate, AddressOf Parent_MdiChildActivate
                    mParent.Controls.Remove(mStrip)
                End If
                mParent = value
                If mParent IsNot Nothing Then
                    AddHandler mParent.MdiChildActivate, AddressOf Parent_MdiChildActivate
                    mParent.Controls.Add(mStrip)
                End If
            End Set
        End Property

        ''' <summary>The tabs in the order their forms were first activated.</summary>
        Public ReadOnly Property Tabs As IList(Of MdiTab)
            Get
                Return mTabs.AsReadOnly()
            End Get
        End Property

        Public ReadOnly Property ActiveTab As MdiTab
            Get
                If mParent Is Nothing OrElse mParent.ActiveMdiChild Is Nothing Then Return Nothing
                Return FindTab(mParent.ActiveMdiChild)
            End Get
        End Property

        Private Function FindTab(ByVal f As Form) As MdiTab
            For Each t As MdiTab In mTabs
                If t.Form Is f Then Return t
            Next
            Return Nothing
        End Function

        Private Sub Parent_MdiChildActivate(ByVal sender As Object, ByVal e As EventArgs)
            Dim child As Form = mParent.ActiveMdiChild
            If child Is Nothing Then Return
            Dim tab As MdiTab = FindTab(child)
            If tab Is Nothing Then
                Dim page As New TabPage(child.Text)
                tab = New MdiTab(child, page)
                mTabs.Add(tab)
                AddHandler child.TextChanged, AddressOf Child_TextChanged
                AddHandler child.FormClosed, AddressOf Child_FormClosed
                AddHandler child.Disposed, AddressOf Child_FormClosed ' a window that disposes itself raises no FormClosed
                Watch(child)
                RemoveHandler child.Parent.Layout, AddressOf Client_Layout
                AddHandler child.Parent.Layout, AddressOf Client_Layout
                mSyncing = True
                mStrip.TabPages.Add(page)
                mSyncing = False
            End If
            mStrip.Visible = True
            mSyncing = True
            ' Mono's TabControl takes the focus when its tab changes or is clicked, Mono clears the active control of a
            ' child the focus leaves and gives a child it brings forward its first box: the box the child last lost the
            ' focus from gets it back, unless the child stays in front with the focus in it
            Dim focused As Control = child.ActiveControl
            If child IsNot mActive OrElse Not child.ContainsFocus Then focused = If(tab.LastFocused, focused)
            mActive = child
            mStrip.SelectedTab = tab.Page
            If focused Is Nothing OrElse Not focused.ContainsFocus Then
                If focused Is Nothing OrElse Not focused.Focus() Then child.SelectNextControl(Nothing, True, True, True, True)
                ' Mono raises Enter on it again (Windows does not when a window comes forward): its caret stays where it was
                If focused Is tab.LastFocused AndAlso TypeOf focused Is TextBoxBase AndAlso focused.Focused Then DirectCast(focused, TextBoxBase).Select(tab.LastSelection.X, tab.LastSelection.Y)
            End If
            mSyncing = False
            RaiseEvent TabActivated(Me, New MdiTabEventArgs(tab))
        End Sub

        Private Sub Client_Layout(ByVal sender As Object, ByVal e As LayoutEventArgs)
            ' Mono stacks the work area's scroll bars and size grip under its children when it adds one of them (the grip, the first
            ' time both bars show) or drops a child: they stay hidden, and a window a tab brings forward goes under them. Mono's
            ' SizeScrollBars raises them again without activating a child; a layout for a child that moves (or is scrolled) is left to Mono
            Dim client As Control = DirectCast(sender, Control)
            If TypeOf e.AffectedComponent Is Form AndAlso DirectCast(e.AffectedComponent, Form).Parent Is client Then Return
            Dim raise As Reflection.MethodInfo = GetType(MdiClient).GetMethod("SizeScrollBars", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If raise IsNot Nothing AndAlso client.IsHandleCreated Then client.BeginInvoke(New MethodInvoker(Sub() raise.Invoke(client, Nothing)))
        End Sub

        Private Sub Watch(ByVal c As Control)
            AddHandler c.LostFocus, AddressOf Control_LostFocus
            AddHandler c.ControlAdded, AddressOf Control_ControlAdded
            For Each inner As Control In c.Controls
                Watch(inner)
            Next
        End Sub

        Private Sub Control_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs)
            Watch(e.Control)
        End Sub

        Private Sub Control_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
            If mSyncing Then Return ' a box that loses the focus to the strip while the manager switches
            Dim tab As MdiTab = FindTab(DirectCast(sender, Control).FindForm())
            If tab Is Nothing OrElse TypeOf sender Is ContainerControl Then Return ' a box, not the form or a panel the focus passes
            tab.LastFocused = DirectCast(sender, Control)
            Dim box As TextBoxBase = TryCast(sender, TextBoxBase)
            If box IsNot Nothing Then tab.LastSelection = New Point(box.SelectionStart, box.SelectionLength)
        End Sub

        Private Sub Child_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim tab As MdiTab = FindTab(DirectCast(sender, Form))
            If tab IsNot Nothing Then tab.Page.Text = tab.Form.Text
        End Sub

        Private Sub Child_FormClosed(ByVal sender As Object, ByVal e As EventArgs)
            Dim f As Form = DirectCast(sender, Form)
            Dim tab As MdiTab = FindTab(f)
            RemoveHandler f.TextChanged, AddressOf Child_TextChanged
            RemoveHandler f.FormClosed, AddressOf Child_FormClosed
            RemoveHandler f.Disposed, AddressOf Child_FormClosed
            If tab Is Nothing OrElse mParent.Disposing Then Return ' children go with their parent
            mTabs.Remove(tab)
            mSyncing = True
            mStrip.TabPages.Remove(tab.Page)
            mSyncing = False
            mStrip.Visible = mTabs.Count > 0
            ' Mono raises no MdiChildActivate for the child it activates when one closes, and focuses that child's first box after this
            If ActiveTab IsNot Nothing Then mParent.BeginInvoke(New MethodInvoker(Sub() If ActiveTab IsNot Nothing Then Parent_MdiChildActivate(mParent, e)))
        End Sub

        Private Sub Strip_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mSyncing OrElse mStrip.SelectedTab Is Nothing Then Return
            For Each t As MdiTab In mTabs
                If t.Page Is mStrip.SelectedTab Then
                    If t.Form IsNot mParent.ActiveMdiChild Then t.Form.Activate() Else Parent_MdiChildActivate(mParent, e)
                    Exit For
                End If
            Next
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then MdiParent = Nothing
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
