' Stand-in for Infragistics (Infragistics.Win.UltraWinTabControl): a tab control written on
' System.Windows.Forms. It paints a header strip with one tab per visible UltraTab, shows the page
' of the selected tab below it and raises SelectedTabChanged when the selection moves.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinTabControl

    Public Enum ViewStyle
        [Default]
        Standard
        Office2003
        VisualStudio2005
        Office2007
        Office2010
    End Enum

    Public Enum UltraTabControlStyle
        [Default]
        Flat
        Wizard
        PropertyPage
        Excel
        StateButtons
        Office2010Backstage
    End Enum

    Public Class SelectedTabChangedEventArgs
        Inherits EventArgs

        Private ReadOnly mTab As UltraTab
        Private ReadOnly mPrevious As UltraTab

        Public Sub New(ByVal previousSelectedTab As UltraTab, ByVal tab As UltraTab)
            mPrevious = previousSelectedTab
            mTab = tab
        End Sub

        Public ReadOnly Property Tab As UltraTab
            Get
                Return mTab
            End Get
        End Property

        Public ReadOnly Property PreviousSelectedTab As UltraTab
            Get
                Return mPrevious
            End Get
        End Property
    End Class

    ''' <summary>The page that holds the controls of one tab.</summary>
    Public Class UltraTabPageControl
        Inherits Panel

        Public Property Tab As UltraTab
    End Class

    ''' <summary>The page for controls shared by all tabs; kept out of sight, as the designer places it.</summary>
    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

    Public Class UltraTab
        Friend Owner As UltraTabControl
        Private mPage As UltraTabPageControl
        Private mVisible As Boolean = True
        Private mText As String = ""

        Public Property Key As String = ""
        ''' <summary>
        ''' ToolTipText is stored but no tip is ever shown when the pointer rests on a tab in this
        ''' stub, unlike Infragistics, which shows this text as the tab's tool tip.
        ''' </summary>
        Public Property ToolTipText As String = ""

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        Public Property TabPage As UltraTabPageControl
            Get
                Return mPage
            End Get
            Set(ByVal value As UltraTabPageControl)
                mPage = value
                If mPage IsNot Nothing Then mPage.Tab = Me
                If Owner IsNot Nothing Then Owner.PerformLayout()
            End Set
        End Property

        ''' <summary>Position of the tab in its control's Tabs collection, -1 when in none.</summary>
        Public ReadOnly Property Index As Integer
            Get
                If Owner Is Nothing Then Return -1
                Return Owner.Tabs.IndexOf(Me)
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                If mVisible = value Then Return
                mVisible = value
                If Owner IsNot Nothing Then Owner.TabVisibilityChanged(Me)
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.SelectedTab Is Me
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Owner IsNot Nothing Then Owner.SelectedTab = Me
            End Set
        End Property
    End Class

    Public Class UltraTabsCollection
        Implements IEnumerable

        Private ReadOnly mOwner As UltraTabControl
        Private ReadOnly mList As New List(Of UltraTab)

        Friend Sub New(ByVal owner As UltraTabControl)
            mOwner = owner
        End Sub

        Public Sub Add(ByVal tab As UltraTab)
            tab.Owner = mOwner
            mList.Add(tab)
            mOwner.TabsChanged()
        End Sub

        Public Sub AddRange(ByVal tabs As UltraTab())
            For Each t As UltraTab In tabs
                t.Owner = mOwner
                mList.Add(t)
            Next
            mOwner.TabsChanged()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraTab
            Get
                Return mList(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As String) As UltraTab
            Get
                For Each t As UltraTab In mList
                    If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Throw New ArgumentException("No tab has the key '" & key & "'.")
            End Get
        End Property

        Public Function IndexOf(ByVal tab As UltraTab) As Integer
            Return mList.IndexOf(tab)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    Public Class UltraTabControl
        Inherits Control
        Implements ISupportInitialize

        Public Event SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs)

        Private ReadOnly mTabs As UltraTabsCollection
        Private mSelected As UltraTab
        Private ReadOnly mHeaderRects As New Dictionary(Of UltraTab, Rectangle)

        ''' <summary>
        ''' ViewStyle, Style, the five appearance properties, CloseButtonLocation and TabButtonStyle
        ''' only hold their values in this stub; painting never reads them, so every tab is drawn as
        ''' the same plain box with no close button, unlike Infragistics, where these settings
        ''' change the look.
        ''' </summary>
        Public Property ViewStyle As ViewStyle
        Public Property Style As UltraTabControlStyle
        Public Property Appearance As Appearance
        Public Property ClientAreaAppearance As Appearance
        Public Property TabHeaderAreaAppearance As Appearance
        Public Property SelectedTabAppearance As Appearance
        Public Property HotTrackAppearance As Appearance
        Public Property CloseButtonLocation As UltraWinTabs.TabCloseButtonLocation
        Public Property TabButtonStyle As UIElementButtonStyle
        ''' <summary>
        ''' UseMnemonics is never read in this stub: tab text is always drawn with NoPrefix, so an
        ''' ampersand shows as itself even when UseMnemonics is True, unlike Infragistics, where it
        ''' would mark the next letter as the tab's access key.
        ''' </summary>
        Public Property UseMnemonics As DefaultableBoolean
        Public Property SharedControlsPage As UltraTabSharedControlsPage

        Public Sub New()
            mTabs = New UltraTabsCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection
            Get
                Return mTabs
            End Get
        End Property

        Public Property SelectedTab As UltraTab
            Get
                Return mSelected
            End Get
            Set(ByVal value As UltraTab)
                If value Is mSelected Then Return
                Dim previous As UltraTab = mSelected
                mSelected = value
                PerformLayout()
                Invalidate()
                RaiseEvent SelectedTabChanged(Me, New SelectedTabChangedEventArgs(previous, value))
            End Set
        End Property

        Private ReadOnly Property HeaderHeight As Integer
            Get
                Return Font.Height + 8
            End Get
        End Property

        Friend Sub TabsChanged()
            If mSelected Is Nothing Then
                For Each t As UltraTab In mTabs
                    If t.Visible Then SelectedTab = t : Exit For
                Next
            End If
            PerformLayout()
            Invalidate()
        End Sub

        ''' <summary>A hidden selected tab hands the selection to the first visible tab.</summary>
        Friend Sub TabVisibilityChanged(ByVal tab As UltraTab)
            If Not tab.Visible AndAlso tab Is mSelected Then
                Dim nextTab As UltraTab = Nothing
                For Each t As UltraTab In mTabs
                    If t.Visible Then nextTab = t : Exit For
                Next
                SelectedTab = nextTab
            ElseIf tab.Visible AndAlso mSelected Is Nothing Then
                SelectedTab = tab
            End If
            PerformLayout()
            Invalidate()
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim area As New Rectangle(1, HeaderHeight, Math.Max(0, Width - 2), Math.Max(0, Height - HeaderHeight - 1))
            For Each c As Control In Controls
                If TypeOf c Is UltraTabPageControl Then
                    Dim page As UltraTabPageControl = DirectCast(c, UltraTabPageControl)
                    page.Bounds = area
                    page.Visible = mSelected IsNot Nothing AndAlso mSelected.TabPage Is page
                ElseIf TypeOf c Is UltraTabSharedControlsPage Then
                    ' The shared controls page is always hidden in this stub, so any control
                    ' placed on it never appears, unlike Infragistics, which shows the shared
                    ' page's controls on every tab.
                    c.Visible = False
                End If
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            mHeaderRects.Clear()
            Dim x As Integer = 2
            For Each t As UltraTab In mTabs
                If Not t.Visible Then Continue For
                Dim w As Integer = TextRenderer.MeasureText(g, t.Text, Font).Width + 16
                Dim r As New Rectangle(x, 2, w, HeaderHeight - 2)
                mHeaderRects(t) = r
                Dim sel As Boolean = t Is mSelected
                Using b As New SolidBrush(If(sel, SystemColors.Window, SystemColors.Control))
                    g.FillRectangle(b, r)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, r)
                Using f As New Font(Font, If(sel, FontStyle.Bold, FontStyle.Regular))
                    TextRenderer.DrawText(g, t.Text, f, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix)
                End Using
                x += w + 1
            Next
            g.DrawRectangle(SystemPens.ControlDark, 0, HeaderHeight, Width - 1, Height - HeaderHeight - 1)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            For Each kv As KeyValuePair(Of UltraTab, Rectangle) In mHeaderRects
                If kv.Value.Contains(e.Location) Then
                    SelectedTab = kv.Key
                    Exit For
                End If
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
    End Class

End Namespace
