' Stand-in for DevExpress (DevExpress.XtraTabbedMdi, DevExpress.XtraPdfViewer): MDI tabs and a PDF viewer pane on System.Windows.Forms.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraTabbedMdi

    Public Enum CloseTabOnMiddleClick
        [Default] = 0
        Never = 1
        OnMouseDown = 2
        OnMouseUp = 3
    End Enum

    ''' <summary>Shows a tab per MDI child of its MdiParent; choosing a tab activates that child.</summary>
    Public Class XtraTabbedMdiManager
        Inherits Component
        Implements ISupportInitialize
        Private _parent As Form
        Private _tabs As TabControl
        Private _syncing As Boolean
        Public Property Appearance As New AppearanceObject()
        Public Property AppearancePage As New DevExpress.XtraTab.PageAppearance()
        Public Property CloseTabOnMiddleClick As CloseTabOnMiddleClick
        Public Property Controller As Object
        ''' <summary>
        ''' These two flags are stored only in this stub; DevExpress uses them to float a tab's form
        ''' out of the tab strip.
        ''' </summary>
        Public Property FloatOnDoubleClick As DefaultBoolean
        Public Property FloatOnDrag As DefaultBoolean
        Public Property HeaderLocation As DevExpress.XtraTab.TabHeaderLocation
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property MdiParent As Form
            Get
                Return _parent
            End Get
            Set(value As Form)
                If _parent IsNot Nothing Then RemoveHandler _parent.MdiChildActivate, AddressOf Sync
                _parent = value
                If _parent Is Nothing Then Return
                If _tabs Is Nothing Then
                    _tabs = New TabControl() With {.Dock = DockStyle.Top, .Height = 24}
                    AddHandler _tabs.SelectedIndexChanged, Sub(s, e)
                                                               If _syncing OrElse _tabs.SelectedTab Is Nothing Then Return
                                                               Dim f = TryCast(_tabs.SelectedTab.Tag, Form)
                                                               If f IsNot Nothing AndAlso Not f.IsDisposed Then f.Activate()
                                                           End Sub
                    AddHandler _tabs.MouseUp, Sub(s, e)
                                                  If e.Button <> MouseButtons.Middle OrElse CloseTabOnMiddleClick = CloseTabOnMiddleClick.Never Then Return
                                                  For i = 0 To _tabs.TabCount - 1
                                                      If _tabs.GetTabRect(i).Contains(e.Location) Then TryCast(_tabs.TabPages(i).Tag, Form)?.Close()
                                                  Next
                                              End Sub
                End If
                _parent.Controls.Add(_tabs)
                AddHandler _parent.MdiChildActivate, AddressOf Sync
                Sync(Nothing, EventArgs.Empty)
            End Set
        End Property
        Private Sub Sync(sender As Object, e As EventArgs)
            If _parent Is Nothing OrElse _tabs Is Nothing Then Return
            _syncing = True
            Try
                Dim children = _parent.MdiChildren.Where(Function(f) Not f.IsDisposed AndAlso f.Visible).ToList()
                For Each p In _tabs.TabPages.Cast(Of TabPage)().ToList()
                    If Not children.Contains(TryCast(p.Tag, Form)) Then _tabs.TabPages.Remove(p)
                Next
                For Each f In children
                    Dim page = _tabs.TabPages.Cast(Of TabPage)().FirstOrDefault(Function(p) p.Tag Is f)
                    If page Is Nothing Then
                        page = New TabPage(f.Text) With {.Tag = f}
                        _tabs.TabPages.Add(page)
                        Dim frm = f
                        AddHandler frm.TextChanged, Sub() page.Text = frm.Text
                        AddHandler frm.FormClosed, Sub() Sync(Nothing, EventArgs.Empty)
                    End If
                    If f Is _parent.ActiveMdiChild Then _tabs.SelectedTab = page
                Next
                _tabs.Visible = _tabs.TabCount > 0
            Finally
                _syncing = False
            End Try
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraPdfViewer

    Public Enum PdfZoomMode
        Custom = 0
        ActualSize = 1
        PageLevel = 2
        FitToWidth = 3
        FitToVisible = 4
    End Enum

    Public Enum PdfNavigationPaneVisibility
        [Default] = 0
        Hidden = 1
        Visible = 2
        Expanded = 3
    End Enum

    Public Enum PdfNavigationPanePageVisibility
        [Default] = 0
        None = 1
        All = 2
    End Enum

    ''' <summary>
    ''' A PDF pane. Rendering PDF is not available in WinForms, so it names the loaded document and opens it in
    ''' the system viewer on request.
    ''' </summary>
    Public Class PdfViewer
        Inherits Control
        Private _path As String
        Private ReadOnly _link As New LinkLabel() With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        ''' <summary>
        ''' ZoomMode, the navigation pane settings and ZoomFactor are stored only, because no page
        ''' is drawn here; in DevExpress they set the page zoom and the navigation pane.
        ''' </summary>
        Public Property ZoomMode As PdfZoomMode
        Public Property NavigationPaneInitialVisibility As PdfNavigationPaneVisibility
        Public Property NavigationPanePageVisibility As PdfNavigationPanePageVisibility
        Public Property ZoomFactor As Single = 100
        Public Sub New()
            Controls.Add(_link)
            AddHandler _link.LinkClicked, Sub(s, e)
                                              If String.IsNullOrEmpty(_path) Then Return
                                              Try
                                                  Process.Start(_path)
                                              Catch ex As Exception
                                                  MessageBox.Show(FindForm(), ex.Message)
                                              End Try
                                          End Sub
        End Sub
        Public ReadOnly Property DocumentFilePath As String
            Get
                Return _path
            End Get
        End Property
        Public Sub LoadDocument(path As String)
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("PDF file not found.", path)
            _path = path
            _link.Text = "Open " & IO.Path.GetFileName(path)
        End Sub
        ''' <summary>
        ''' DevExpress reads the document straight from the stream. This stub instead copies it to a
        ''' new .pdf file in the temp folder and then loads that path.
        ''' </summary>
        Public Sub LoadDocument(stream As IO.Stream)
            Dim tmp = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
            Using fs = IO.File.Create(tmp)
                stream.CopyTo(fs)
            End Using
            LoadDocument(tmp)
        End Sub
        Public Sub CloseDocument()
            _path = Nothing
            _link.Text = ""
        End Sub
    End Class

End Namespace

Namespace DevExpress.Xpo
    ''' <summary>A unit of persistent objects (kept in memory by the stand-in).</summary>
    Public Class Session
        Inherits Component
        Public Shared ReadOnly Property DefaultSession As New Session()
        Public ReadOnly Property Objects As New List(Of Object)
    End Class

    ''' <summary>A persistent object bound to a session, with an integer key.</summary>
    Public Class XPObject
        Private Shared _nextOid As Integer
        Public ReadOnly Property Session As Session
        Public ReadOnly Property Oid As Integer
        Public Sub New()
            Me.New(Session.DefaultSession)
        End Sub
        Public Sub New(session As Session)
            Me.Session = If(session, Session.DefaultSession)
            _nextOid += 1
            Oid = _nextOid
            Me.Session.Objects.Add(Me)
        End Sub
        ''' <summary>
        ''' The constructors here never call AfterConstruction, whereas XPO calls it for each newly
        ''' created object, so set-up put in an override does not run in this stub.
        ''' </summary>
        Public Overridable Sub AfterConstruction()
        End Sub
        ''' <summary>
        ''' Only removes the object from the session's in-memory list; XPO deletes it from the data
        ''' store.
        ''' </summary>
        Public Sub Delete()
            Session.Objects.Remove(Me)
        End Sub
    End Class
End Namespace
