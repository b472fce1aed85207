' Stand-in for Infragistics (Infragistics.Win.UltraWinToolTip and Infragistics.Win.UltraWinListView),
' written on System.Windows.Forms: a tool-tip manager on a Windows ToolTip and a list view of items
' with images that raises ItemActivated.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinToolTip

    Public Class UltraToolTipInfo
        Public Property ToolTipText As String
        Public Property ToolTipImage As ToolTipImage
        Public Property ToolTipTitle As String
        Public Property Enabled As DefaultableBoolean

        Public Sub New()
            Me.New("", ToolTipImage.Default, Nothing, DefaultableBoolean.Default)
        End Sub

        Public Sub New(ByVal toolTipText As String, ByVal toolTipImage As ToolTipImage, ByVal toolTipTitle As String, ByVal enabled As DefaultableBoolean)
            Me.ToolTipText = toolTipText
            Me.ToolTipImage = toolTipImage
            Me.ToolTipTitle = toolTipTitle
            Me.Enabled = enabled
        End Sub
    End Class

    Public Class UltraToolTipManager
        Inherits Component

        Private ReadOnly mTip As New ToolTip()

        Public Property ContainingControl As ContainerControl
        ''' <summary>
        ''' DisplayStyle and ToolTipImage are stored but never read in this stub, so they change no
        ''' tip, unlike Infragistics, where they set the tip's style and picture.
        ''' </summary>
        Public Property DisplayStyle As ToolTipDisplayStyle
        Public Property ToolTipImage As ToolTipImage

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>Title shown above every tip of this manager.</summary>
        Public Property ToolTipTitle As String
            Get
                Return mTip.ToolTipTitle
            End Get
            Set(ByVal value As String)
                mTip.ToolTipTitle = If(value, "")
            End Set
        End Property

        ''' <summary>Gives the control its tip; a tip whose Enabled is False shows nothing.</summary>
        Public Sub SetUltraToolTip(ByVal control As Control, ByVal info As UltraToolTipInfo)
            ' Only the info's ToolTipText reaches the Windows ToolTip in this stub; its
            ' ToolTipTitle and ToolTipImage are dropped and the manager's one title is shown over
            ' every tip, unlike Infragistics, which shows each info's own title and image.
            If info Is Nothing OrElse info.Enabled = DefaultableBoolean.False Then
                mTip.SetToolTip(control, Nothing)
            Else
                mTip.SetToolTip(control, info.ToolTipText)
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then mTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinListView

    Public Enum UltraListViewStyle
        List
        Details
        Icons
        Thumbnails
        Tiles
    End Enum

    Public Enum ItemAlignment
        LeftToRight
        TopToBottom
    End Enum

    Public Class UltraListViewItem
        Public Property Value As Object
        Public Property Tag As Object
        Public Property Key As String = ""
        Public ReadOnly Property Appearance As New Appearance()
    End Class

    Public Class ItemActivatedEventArgs
        Inherits EventArgs

        Private ReadOnly mItem As UltraListViewItem

        Public Sub New(ByVal item As UltraListViewItem)
            mItem = item
        End Sub

        Public ReadOnly Property Item As UltraListViewItem
            Get
                Return mItem
            End Get
        End Property
    End Class

    Public Class UltraListViewItemSettings
        Public Property AllowEdit As DefaultableBoolean
    End Class

    Public Class UltraListViewViewSettings
        Public Property ImageSize As Size
        Public Property Alignment As ItemAlignment
    End Class

    Public Class UltraListViewItemsCollection
        Implements IEnumerable

        Private ReadOnly mOwner As UltraListView
        Private ReadOnly mList As New List(Of UltraListViewItem)

        Friend Sub New(ByVal owner As UltraListView)
            mOwner = owner
        End Sub

        Public Function Add(ByVal item As UltraListViewItem) As UltraListViewItem
            mList.Add(item)
            mOwner.ShowItem(item)
            Return item
        End Function

        Public Sub Clear()
            mList.Clear()
            mOwner.ClearItems()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraListViewItem
            Get
                Return mList(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' A list of items, each showing its Value as text and its Appearance.Image as picture. Double
    ''' click or Enter on an item raises ItemActivated.
    ''' </summary>
    Public Class UltraListView
        Inherits UserControl
        Implements ISupportInitialize

        Public Event ItemActivated(ByVal sender As Object, ByVal e As ItemActivatedEventArgs)

        Private ReadOnly mList As New ListView()
        Private ReadOnly mLarge As New ImageList()
        Private ReadOnly mSmall As New ImageList()
        Private ReadOnly mItems As UltraListViewItemsCollection
        Private mView As UltraListViewStyle = UltraListViewStyle.Icons

        ''' <summary>
        ''' Appearance and BorderStyle only hold their values in this stub and are never applied to
        ''' the inner ListView, unlike Infragistics, where they set the list's look and border.
        ''' </summary>
        Public Property Appearance As Appearance
        Public Shadows Property BorderStyle As UIElementBorderStyle
        Public ReadOnly Property ItemSettings As New UltraListViewItemSettings()
        Public ReadOnly Property ViewSettingsList As New UltraListViewViewSettings()
        Public ReadOnly Property ViewSettingsThumbnails As New UltraListViewViewSettings()
        Public ReadOnly Property ViewSettingsTiles As New UltraListViewViewSettings()
        Public ReadOnly Property ViewSettingsIcons As New UltraListViewViewSettings()

        Public Sub New()
            mItems = New UltraListViewItemsCollection(Me)
            mLarge.ColorDepth = ColorDepth.Depth32Bit
            mSmall.ColorDepth = ColorDepth.Depth32Bit
            mList.Dock = DockStyle.Fill
            mList.MultiSelect = False
            mList.HideSelection = False
            mList.LargeImageList = mLarge
            mList.SmallImageList = mSmall
            AddHandler mList.ItemActivate, AddressOf List_ItemActivate
            AddHandler mList.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler mList.KeyDown, Sub(s, e) OnKeyDown(e)
            Controls.Add(mList)
            ApplyView()
        End Sub

        Public ReadOnly Property Items As UltraListViewItemsCollection
            Get
                Return mItems
            End Get
        End Property

        Public Property View As UltraListViewStyle
            Get
                Return mView
            End Get
            Set(ByVal value As UltraListViewStyle)
                mView = value
                ApplyView()
            End Set
        End Property

        Private Sub ApplyView()
            Select Case mView
                Case UltraListViewStyle.List : mList.View = Windows.Forms.View.List
                Case UltraListViewStyle.Details : mList.View = Windows.Forms.View.Details
                Case UltraListViewStyle.Tiles : mList.View = Windows.Forms.View.Tile
                Case Else : mList.View = Windows.Forms.View.LargeIcon
            End Select
        End Sub

        Private Function SizeOr(ByVal s As Size, ByVal fallback As Integer) As Size
            If s.Width > 0 AndAlso s.Height > 0 Then Return s
            Return New Size(fallback, fallback)
        End Function

        Public Sub BeginUpdate()
            mList.BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            mList.EndUpdate()
        End Sub

        Friend Sub ShowItem(ByVal item As UltraListViewItem)
            mList.LabelEdit = ItemSettings.AllowEdit = DefaultableBoolean.True
            Dim large As Size = SizeOr(If(mView = UltraListViewStyle.Thumbnails, ViewSettingsThumbnails.ImageSize, If(mView = UltraListViewStyle.Tiles, ViewSettingsTiles.ImageSize, ViewSettingsIcons.ImageSize)), 32)
            If mLarge.Images.Count = 0 AndAlso mLarge.ImageSize <> large Then mLarge.ImageSize = large
            Dim small As Size = SizeOr(ViewSettingsList.ImageSize, 16)
            If mSmall.Images.Count = 0 AndAlso mSmall.ImageSize <> small Then mSmall.ImageSize = small
            Dim lvi As New ListViewItem(If(item.Value Is Nothing, "", item.Value.ToString()))
            lvi.Tag = item
            Dim img As Image = TryCast(item.Appearance.Image, Image)
            If img IsNot Nothing Then
                mLarge.Images.Add(img)
                mSmall.Images.Add(img)
                lvi.ImageIndex = mLarge.Images.Count - 1
            End If
            mList.Items.Add(lvi)
        End Sub

        Friend Sub ClearItems()
            mList.Items.Clear()
            mLarge.Images.Clear()
            mSmall.Images.Clear()
        End Sub

        Private Sub List_ItemActivate(ByVal sender As Object, ByVal e As EventArgs)
            Dim lvi As ListViewItem = mList.FocusedItem
            If lvi Is Nothing AndAlso mList.SelectedItems.Count > 0 Then lvi = mList.SelectedItems(0)
            If lvi Is Nothing Then Return
            RaiseEvent ItemActivated(Me, New ItemActivatedEventArgs(DirectCast(lvi.Tag, UltraListViewItem)))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
