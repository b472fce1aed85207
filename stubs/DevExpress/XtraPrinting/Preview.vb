' Stand-in for DevExpress (DevExpress.XtraPrinting.Control, DevExpress.XtraPrinting.Preview): the print control
' shows the pages of its printing system with zoom and page moves; the preview bar items run their
' PrintingSystemCommand on the print control of their PrintBarManager.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraPrinting.Control

    ''' <summary>Shows the pages of PrintingSystem one below the other, scaled by Zoom.</summary>
    Public Class PrintControl
        Inherits ScrollableControl
        Private _ps As PrintingSystem
        Private _zoom As Single = 1.0F
        Private _page As Integer
        Public Property PageBorderColor As Color = Color.Gray
        Public Property SelectedPageBorderColor As Color = Color.SteelBlue
        Public Property IsMetric As Boolean
        Public Property BorderStyle As XtraEditors.Controls.BorderStyles
        Public Property ShowPageMargins As Boolean = True
        Public Event ZoomChanged As EventHandler
        Public Event SelectedPageChanged As EventHandler
        ''' <summary>The printing system or its pages changed (the bar manager updates its commands).</summary>
        Friend Event DocumentShown As EventHandler

        Public Sub New()
            DoubleBuffered = True
            AutoScroll = True
            BackColor = Color.DimGray
            Size = New Size(400, 300)
        End Sub

        Public Property PrintingSystem As PrintingSystem
            Get
                Return _ps
            End Get
            Set(value As PrintingSystem)
                If _ps IsNot Nothing Then RemoveHandler _ps.DocumentChanged, AddressOf OnDocumentChanged
                _ps = value
                If _ps IsNot Nothing Then AddHandler _ps.DocumentChanged, AddressOf OnDocumentChanged
                _page = 0
                UpdateScroll()
            End Set
        End Property
        Private Sub OnDocumentChanged(sender As Object, e As EventArgs)
            If IsDisposed Then Return
            If InvokeRequired Then
                BeginInvoke(New Action(Sub() UpdateScroll()))
            Else
                UpdateScroll()
            End If
        End Sub
        Public Property Zoom As Single
            Get
                Return _zoom
            End Get
            Set(value As Single)
                _zoom = Math.Max(0.1F, Math.Min(5.0F, value))
                UpdateScroll()
                RaiseEvent ZoomChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property SelectedPageIndex As Integer
            Get
                Return _page
            End Get
            Set(value As Integer)
                If _ps Is Nothing Then Return
                _page = Math.Max(0, Math.Min(value, _ps.Document.Pages.Count - 1))
                Dim y = 0.0F
                For i = 0 To _page - 1
                    y += (_ps.Document.Pages(i).PageSize.Height + 20) * Scale1()
                Next
                AutoScrollPosition = New Point(0, CInt(y))
                Invalidate()
                RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Private Function Scale1() As Single
            ' 1/100 inch to screen pixels at 96 dpi
            Return _zoom * 0.96F
        End Function
        Private Sub UpdateScroll()
            If _ps Is Nothing Then
                AutoScrollMinSize = Size.Empty
            Else
                Dim pages = _ps.Document.Pages
                Dim w = If(pages.Count = 0, 0, pages.Max(Function(p) p.PageSize.Width))
                Dim h = pages.Sum(Function(p) p.PageSize.Height + 20)
                AutoScrollMinSize = New Size(CInt((w + 40) * Scale1()), CInt(h * Scale1()) + 20)
            End If
            Invalidate()
            RaiseEvent DocumentShown(Me, EventArgs.Empty)
        End Sub
        ''' <summary>Whether ExecCommand runs command now: a document with pages and a command it carries out.</summary>
        Friend Function CanRun(command As PrintingSystemCommand) As Boolean
            If command = PrintingSystemCommand.ClosePreview Then Return True
            If _ps Is Nothing OrElse _ps.Document.Pages.Count = 0 OrElse Not _ps.IsCommandVisible(command) Then Return False
            Select Case command
                Case PrintingSystemCommand.ZoomIn, PrintingSystemCommand.ZoomOut, PrintingSystemCommand.ViewWholePage,
                     PrintingSystemCommand.ShowFirstPage, PrintingSystemCommand.FirstPage, PrintingSystemCommand.ShowPrevPage,
                     PrintingSystemCommand.PreviousPage, PrintingSystemCommand.ShowNextPage, PrintingSystemCommand.NextPage,
                     PrintingSystemCommand.ShowLastPage, PrintingSystemCommand.LastPage
                    Return True
            End Select
            Return _ps.CanExecCommand(command)
        End Function
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _ps Is Nothing Then Return
            Dim s = Scale1()
            Dim y = 10.0F + AutoScrollPosition.Y
            Dim i = 0
            For Each p In _ps.Document.Pages
                Dim w = p.PageSize.Width * s, h = p.PageSize.Height * s
                Dim x = Math.Max(10.0F, (ClientSize.Width - w) / 2) + AutoScrollPosition.X
                If y + h >= 0 AndAlso y <= ClientSize.Height Then
                    e.Graphics.FillRectangle(Brushes.White, x, y, w, h)
                    Using pen As New Pen(If(i = _page, SelectedPageBorderColor, PageBorderColor))
                        e.Graphics.DrawRectangle(pen, x, y, w, h)
                    End Using
                    Dim st = e.Graphics.Save()
                    e.Graphics.TranslateTransform(x, y)
                    e.Graphics.ScaleTransform(s, s)
                    PageRenderer.Draw(e.Graphics, p)
                    e.Graphics.Restore(st)
                End If
                y += h + 20 * s
                i += 1
            Next
        End Sub
        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Invalidate()
        End Sub
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            If (ModifierKeys And Keys.Control) <> 0 Then
                Zoom = _zoom * If(e.Delta > 0, 1.1F, 1 / 1.1F)
            Else
                MyBase.OnMouseWheel(e)
            End If
        End Sub

        ''' <summary>Runs a preview command: zoom and page moves here, the rest on the printing system.</summary>
        Public Sub ExecCommand(command As PrintingSystemCommand)
            If _ps Is Nothing Then Return
            Select Case command
                Case PrintingSystemCommand.ZoomIn : Zoom = _zoom * 1.25F
                Case PrintingSystemCommand.ZoomOut : Zoom = _zoom / 1.25F
                ' ViewWholePage only resets the zoom to 1 in this stub, while the library scales
                ' the preview so that a whole page fits in the control.
                Case PrintingSystemCommand.ViewWholePage : Zoom = 1
                Case PrintingSystemCommand.ShowFirstPage, PrintingSystemCommand.FirstPage : SelectedPageIndex = 0
                Case PrintingSystemCommand.ShowPrevPage, PrintingSystemCommand.PreviousPage : SelectedPageIndex = _page - 1
                Case PrintingSystemCommand.ShowNextPage, PrintingSystemCommand.NextPage : SelectedPageIndex = _page + 1
                Case PrintingSystemCommand.ShowLastPage, PrintingSystemCommand.LastPage : SelectedPageIndex = _ps.Document.Pages.Count - 1
                Case PrintingSystemCommand.ClosePreview
                    Dim f = FindForm()
                    If f IsNot Nothing Then f.Close()
                Case Else
                    _ps.ExecCommand(command)
            End Select
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraPrinting.Preview

    ''' <summary>The plain preview window: a tool strip with print, export, page and zoom commands over a PrintControl.</summary>
    Public Class PreviewWindow
        Inherits Form
        Public ReadOnly Property PrintControl As New Control.PrintControl()
        Public Sub New(ps As PrintingSystem)
            Text = If(ps.Document.Name, "Preview")
            Size = New Size(900, 700)
            StartPosition = FormStartPosition.CenterScreen
            PrintControl.Dock = DockStyle.Fill
            PrintControl.PrintingSystem = ps
            Dim ts As New ToolStrip()
            Dim add = Sub(caption As String, cmd As PrintingSystemCommand)
                          If Not ps.IsCommandVisible(cmd) Then Return
                          ts.Items.Add(New ToolStripButton(caption, Nothing, Sub(s, e) PrintControl.ExecCommand(cmd)))
                      End Sub
            add("Print...", PrintingSystemCommand.Print)
            add("Quick Print", PrintingSystemCommand.PrintDirect)
            add("PDF", PrintingSystemCommand.ExportPdf)
            add("CSV", PrintingSystemCommand.ExportCsv)
            add("Text", PrintingSystemCommand.ExportTxt)
            add("|<", PrintingSystemCommand.ShowFirstPage)
            add("<", PrintingSystemCommand.ShowPrevPage)
            add(">", PrintingSystemCommand.ShowNextPage)
            add(">|", PrintingSystemCommand.ShowLastPage)
            add("Zoom +", PrintingSystemCommand.ZoomIn)
            add("Zoom -", PrintingSystemCommand.ZoomOut)
            add("Close", PrintingSystemCommand.ClosePreview)
            Controls.Add(PrintControl)
            Controls.Add(ts)
        End Sub
    End Class

    ''' <summary>A bar manager whose preview items run their command on PrintControl.</summary>
    Public Class PrintBarManager
        Inherits BarManager
        Private _pc As Control.PrintControl
        Public Property PreviewBar As Bar
        Public Property ImageStream As Object
        Public Property TransparentEditorsMode As Utils.DefaultBoolean
        Public Property AllowMoveBarOnToolbar As Boolean = True
        Public ReadOnly Property RepositoryItems As New XtraGrid.RepositoryItemCollection()
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Public Sub Initialize(pc As Control.PrintControl)
            PrintControl = pc
        End Sub
        ''' <summary>The print control whose document the items act on; its items are enabled as its document allows.</summary>
        Public Property PrintControl As Control.PrintControl
            Get
                Return _pc
            End Get
            Set(value As Control.PrintControl)
                If _pc IsNot Nothing Then RemoveHandler _pc.DocumentShown, AddressOf UpdateCommands
                _pc = value
                If _pc IsNot Nothing Then AddHandler _pc.DocumentShown, AddressOf UpdateCommands
                UpdateCommands(Me, EventArgs.Empty)
            End Set
        End Property
        Private Sub UpdateCommands(sender As Object, e As EventArgs)
            For Each it As BarItem In Items
                Dim pi = TryCast(it, PrintPreviewBarItem)
                Dim ci = TryCast(it, PrintPreviewBarCheckItem)
                Dim cmd = If(pi IsNot Nothing, pi.Command, If(ci IsNot Nothing, ci.Command, PrintingSystemCommand.None))
                If cmd <> PrintingSystemCommand.None Then it.Enabled = _pc IsNot Nothing AndAlso _pc.CanRun(cmd)
            Next
        End Sub
        Friend Sub Run(command As PrintingSystemCommand)
            If PrintControl IsNot Nothing AndAlso command <> PrintingSystemCommand.None Then PrintControl.ExecCommand(command)
        End Sub
        Public Function GetBarItemByCommand(command As PrintingSystemCommand) As BarItem
            For Each it As BarItem In Items
                Dim pi = TryCast(it, PrintPreviewBarItem)
                If pi IsNot Nothing AndAlso pi.Command = command Then Return pi
                Dim ci = TryCast(it, PrintPreviewBarCheckItem)
                If ci IsNot Nothing AndAlso ci.Command = command Then Return ci
            Next
            Return Nothing
        End Function
    End Class

    Public Class PreviewBar
        Inherits Bar
        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    Public Class PrintPreviewBarItem
        Inherits BarButtonItem
        Public Property Command As PrintingSystemCommand
        Public Property ContextSpecifier As Object
        Protected Overrides Sub OnClick(e As ItemClickEventArgs)
            MyBase.OnClick(e)
            Dim m = TryCast(Manager, PrintBarManager)
            If m IsNot Nothing Then m.Run(Command)
        End Sub
    End Class

    Public Class PrintPreviewBarCheckItem
        Inherits BarCheckItem
        Public Property Command As PrintingSystemCommand
        Public Property GroupIndex As Integer
        Public Property BindableChecked As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
        Protected Overrides Sub OnClick(e As ItemClickEventArgs)
            MyBase.OnClick(e)
            Dim m = TryCast(Manager, PrintBarManager)
            If m IsNot Nothing Then m.Run(Command)
        End Sub
    End Class

    Public Class PrintPreviewSubItem
        Inherits BarSubItem
        Public Property Command As PrintingSystemCommand
    End Class

    ''' <summary>
    ''' Type is only stored in this stub and nothing is shown from it, whereas the library's static
    ''' items show text chosen by their type, such as the current page or zoom.
    ''' </summary>
    Public Class PrintPreviewStaticItem
        Inherits BarStaticItem
        Public Property Type As String = ""
        Public Property Size As Size
    End Class

    ''' <summary>
    ''' Empty in this stub: it neither shows nor sets the print control's zoom, which the library's
    ''' zoom item does.
    ''' </summary>
    Public Class ZoomBarEditItem
        Inherits BarEditItem
    End Class

    ''' <summary>
    ''' Range is only stored in this stub and the item is not tied to the print control's zoom,
    ''' unlike the library's zoom track bar.
    ''' </summary>
    Public Class ZoomTrackBarEditItem
        Inherits BarEditItem
        Public Property Range As Object
    End Class

    ''' <summary>
    ''' Empty in this stub, so it reports no progress while the document is built, as the library's
    ''' item does.
    ''' </summary>
    Public Class ProgressBarEditItem
        Inherits BarEditItem
    End Class

    Public Class PrintPreviewRepositoryItemComboBox
        Inherits RepositoryItemComboBox
    End Class

End Namespace
