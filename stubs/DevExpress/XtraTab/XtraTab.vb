' Stand-in for DevExpress (DevExpress.XtraTab): tab control and pages on the WinForms TabControl.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel

Namespace DevExpress.XtraTab

    Public Enum TabHeaderLocation
        Top = 0
        Bottom = 1
        Left = 2
        Right = 3
    End Enum

    Public Enum TabButtons
        None = 0
        Prev = 1
        [Next] = 2
        Close = 4
        [Default] = 8
    End Enum

    Public Class PageAppearance
        Public Property Header As New AppearanceObject()
        Public Property HeaderActive As New AppearanceObject()
        Public Property HeaderDisabled As New AppearanceObject()
        Public Property HeaderHotTracked As New AppearanceObject()
        Public Property PageClient As New AppearanceObject()
    End Class

    Public Class TabTransition
        Public Property AllowTransition As DefaultBoolean = DefaultBoolean.Default
        Public Property EasingMode As DevExpress.Data.Utils.EasingMode
        Public Property TransitionType As Object
    End Class

    ''' <summary>A tab page; PageVisible hides its header, PageEnabled disables it.</summary>
    Public Class XtraTabPage
        Inherits TabPage
        Private _visible As Boolean = True
        Private _enabled As Boolean = True
        Friend Owner As XtraTabControl
        ''' <summary>
        ''' Appearance, ImageOptions, Tooltip, ShowCloseButton and TabPageWidth are only held here.
        ''' Unlike a DevExpress page header, no header in this stub draws an image, a tooltip or a
        ''' close button, or takes the given width.
        ''' </summary>
        Public Property Appearance As New PageAppearance()
        Public Property ImageOptions As New DevExpress.XtraEditors.LabelControlImageOptions()
        Public Property Tooltip As String = ""
        Public Property ShowCloseButton As DefaultBoolean
        Public Property TabPageWidth As Integer
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            MyBase.New(text)
        End Sub
        Public Property PageVisible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If _visible = value Then Return
                _visible = value
                Owner?.SyncPages()
            End Set
        End Property
        Public Property PageEnabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                For Each c As Control In Controls
                    c.Enabled = value
                Next
            End Set
        End Property
        Public ReadOnly Property TabControl As XtraTabControl
            Get
                Return Owner
            End Get
        End Property
    End Class

    Public Class XtraTabPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of XtraTabPage)
        Private ReadOnly _owner As XtraTabControl
        Friend Sub New(owner As XtraTabControl)
            _owner = owner
        End Sub
        Public Sub AddRange(pages As XtraTabPage())
            For Each p In pages
                Add(p)
            Next
        End Sub
        Public Overloads Function Add(text As String) As XtraTabPage
            Dim p As New XtraTabPage(text)
            Add(p)
            Return p
        End Function
        Default Public Overloads ReadOnly Property Item(name As String) As XtraTabPage
            Get
                Return Me.FirstOrDefault(Function(p) p.Name = name)
            End Get
        End Property
        Protected Overrides Sub InsertItem(index As Integer, item As XtraTabPage)
            item.Owner = _owner
            MyBase.InsertItem(index, item)
            _owner.SyncPages()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            _owner.SyncPages()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _owner.SyncPages()
        End Sub
    End Class

    Public Class TabPageChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevPage As XtraTabPage
        Public ReadOnly Property Page As XtraTabPage
        Public Sub New(prevPage As XtraTabPage, page As XtraTabPage)
            Me.PrevPage = prevPage : Me.Page = page
        End Sub
    End Class
    Public Delegate Sub TabPageChangedEventHandler(sender As Object, e As TabPageChangedEventArgs)

    Public Class TabPageChangingEventArgs
        Inherits TabPageChangedEventArgs
        Public Property Cancel As Boolean
        Public Sub New(prevPage As XtraTabPage, page As XtraTabPage)
            MyBase.New(prevPage, page)
        End Sub
    End Class
    Public Delegate Sub TabPageChangingEventHandler(sender As Object, e As TabPageChangingEventArgs)

    Public Class TabPageChangeEventArgs
        Inherits EventArgs
        Public Property Page As XtraTabPage
        Public Property PrevPage As XtraTabPage
        Public Sub New(prevPage As XtraTabPage, page As XtraTabPage)
            Me.PrevPage = prevPage : Me.Page = page
        End Sub
    End Class
    Public Delegate Sub TabPageChangeEventHandler(sender As Object, e As TabPageChangeEventArgs)

    ''' <summary>A tab control whose TabPages include hidden pages; switching pages raises SelectedPageChanging/Changed.</summary>
    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize
        Private ReadOnly _pages As XtraTabPageCollection
        Private _syncing As Boolean
        Private _prev As XtraTabPage
        Private _showHeader As DefaultBoolean = DefaultBoolean.Default
        Private _headerLocation As TabHeaderLocation
        ''' <summary>
        ''' These appearance, look-and-feel, transition, border, header-button, auto-fill and
        ''' multiline settings are only stored and never applied to the WinForms TabControl. The
        ''' DevExpress control paints and lays out its headers by them and animates page switches by
        ''' them.
        ''' </summary>
        Public Property AppearancePage As New PageAppearance()
        Public Property Appearance2 As New AppearanceObject()
        Public Property LookAndFeel As New UserLookAndFeel()
        Public Property Transition As New TabTransition()
        Public Property ShowHeaderFocus As DefaultBoolean
        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
        Public Property BorderStylePage As DevExpress.XtraEditors.Controls.BorderStyles
        Public Property ClosePageButtonShowMode As Integer
        Public Property HeaderButtons As TabButtons
        Public Property HeaderAutoFill As DefaultBoolean
        Public Property MultiLine2 As DefaultBoolean
        Public Event SelectedPageChanged As TabPageChangedEventHandler
        Public Event SelectedPageChanging As TabPageChangingEventHandler
        Public Event SelectedPageChangeAnimationCompleted As TabPageChangeEventHandler
        ''' <summary>
        ''' CloseButtonClick is never raised in this stub, since it shows no close buttons. The
        ''' DevExpress control raises it when a header close button is clicked.
        ''' </summary>
        Public Event CloseButtonClick As EventHandler

        Public Sub New()
            _pages = New XtraTabPageCollection(Me)
        End Sub

        Public Shadows Property Appearance As AppearanceObject
            Get
                Return Appearance2
            End Get
            Set(value As AppearanceObject)
                Appearance2 = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            SyncPages()
        End Sub

        Public Shadows ReadOnly Property TabPages As XtraTabPageCollection
            Get
                Return _pages
            End Get
        End Property

        ''' <summary>Shows the visible pages, in order, as WinForms tabs.</summary>
        Friend Sub SyncPages()
            If _pages Is Nothing Then Return
            Dim sel = SelectedTabPage
            _syncing = True
            Try
                Dim wanted = _pages.Where(Function(p) p.PageVisible).ToList()
                Dim current = MyBase.TabPages.Cast(Of TabPage)().ToList()
                If Not wanted.Cast(Of TabPage)().SequenceEqual(current) Then
                    ' Mono hides the selected page when it is removed and never shows the one it
                    ' selects instead: a page that stays is selected before the others go.
                    Dim selBase = TryCast(MyBase.SelectedTab, XtraTabPage)
                    If selBase IsNot Nothing AndAlso Not wanted.Contains(selBase) AndAlso wanted.Count > 0 Then
                        Dim keep = If(sel IsNot Nothing AndAlso wanted.Contains(sel), sel, wanted(0))
                        If Not MyBase.TabPages.Contains(keep) Then MyBase.TabPages.Insert(0, keep)
                        MyBase.SelectedTab = keep
                    End If
                    For Each p In current
                        If Not wanted.Contains(TryCast(p, XtraTabPage)) Then MyBase.TabPages.Remove(p)
                    Next
                    For i = 0 To wanted.Count - 1
                        Dim idx = MyBase.TabPages.IndexOf(wanted(i))
                        If idx <> i Then
                            If idx >= 0 Then MyBase.TabPages.Remove(wanted(i))
                            MyBase.TabPages.Insert(i, wanted(i))
                        End If
                    Next
                End If
                If sel IsNot Nothing AndAlso sel.PageVisible AndAlso MyBase.TabPages.Contains(sel) Then MyBase.SelectedTab = sel
            Finally
                _syncing = False
            End Try
            AfterSelect()
        End Sub

        Public Property SelectedTabPage As XtraTabPage
            Get
                ' Mono keeps the selected index when a disposed control's pages are gone, and its
                ' SelectedTab then throws: the library answers no page (SelectedTabPageIndex -1).
                If MyBase.SelectedIndex >= MyBase.TabPages.Count Then Return Nothing
                Return TryCast(MyBase.SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If value Is Nothing OrElse Not value.PageVisible Then Return
                ' A page put into the slot that is already selected stays hidden under Mono until
                ' the selection moves: leave the slot first so that the page is shown.
                If MyBase.SelectedTab Is value AndAlso Not value.Visible AndAlso IsHandleCreated Then
                    _syncing = True
                    MyBase.SelectedIndex = -1
                    _syncing = False
                End If
                MyBase.SelectedTab = value
            End Set
        End Property

        Public Property SelectedTabPageIndex As Integer
            Get
                Return _pages.IndexOf(SelectedTabPage)
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < _pages.Count Then SelectedTabPage = _pages(value)
            End Set
        End Property

        Protected Overrides Sub OnSelecting(e As TabControlCancelEventArgs)
            MyBase.OnSelecting(e)
            If _syncing OrElse e.Cancel Then Return
            Dim page = TryCast(e.TabPage, XtraTabPage)
            If page IsNot Nothing AndAlso Not page.PageEnabled Then
                e.Cancel = True
                Return
            End If
            Dim args As New TabPageChangingEventArgs(_prev, page)
            RaiseEvent SelectedPageChanging(Me, args)
            If args.Cancel Then e.Cancel = True
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not _syncing Then AfterSelect()
        End Sub

        Private Sub AfterSelect()
            Dim page = SelectedTabPage
            If page Is _prev Then Return
            Dim prev = _prev
            _prev = page
            RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(prev, page))
            ' No transition is played here, so SelectedPageChangeAnimationCompleted follows
            ' SelectedPageChanged at once, with the same pages. DevExpress raises it when the page
            ' switch animation ends.
            RaiseEvent SelectedPageChangeAnimationCompleted(Me, New TabPageChangeEventArgs(prev, page))
        End Sub

        Public Property ShowTabHeader As DefaultBoolean
            Get
                Return _showHeader
            End Get
            Set(value As DefaultBoolean)
                _showHeader = value
                ' DevExpress removes the header row. Here the headers are only shrunk to
                ' fixed-size flat buttons of height 1, so a thin header strip can remain.
                If value = DefaultBoolean.False Then
                    MyBase.Appearance = TabAppearance.FlatButtons
                    ItemSize = New Size(0, 1)
                    SizeMode = TabSizeMode.Fixed
                Else
                    MyBase.Appearance = TabAppearance.Normal
                    SizeMode = TabSizeMode.Normal
                End If
            End Set
        End Property

        Public Property HeaderLocation As TabHeaderLocation
            Get
                Return _headerLocation
            End Get
            Set(value As TabHeaderLocation)
                _headerLocation = value
                Select Case value
                    Case TabHeaderLocation.Bottom : Alignment = TabAlignment.Bottom
                    Case TabHeaderLocation.Left : Alignment = TabAlignment.Left
                    Case TabHeaderLocation.Right : Alignment = TabAlignment.Right
                    Case Else : Alignment = TabAlignment.Top
                End Select
            End Set
        End Property

        Public Sub MakePageVisible(page As XtraTabPage)
            SelectedTabPage = page
        End Sub
    End Class

End Namespace
