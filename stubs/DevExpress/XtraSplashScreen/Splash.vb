' Stand-in for DevExpress (DevExpress.XtraSplashScreen, DevExpress.XtraWaitForm): splash and wait forms, overlay panels.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel

Namespace DevExpress.XtraSplashScreen

    ''' <summary>A borderless splash form, centred on screen.</summary>
    Public Class SplashScreen
        Inherits DevExpress.XtraEditors.XtraForm
        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
        End Sub
        Public Overridable Sub ProcessCommand(cmd As [Enum], arg As Object)
        End Sub
    End Class

    Public Enum ParentFormState
        Locked = 0
        Unlocked = 1
    End Enum

    Public Interface IOverlaySplashScreenHandle
        Sub Close()
    End Interface

    ''' <summary>A "loading" panel laid over a control until closed.</summary>
    Friend Class OverlayHandle
        Implements IOverlaySplashScreenHandle
        Private ReadOnly _panel As Control
        Public Sub New(owner As Control)
            _panel = New Label() With {.Text = "Loading...", .TextAlign = ContentAlignment.MiddleCenter, .BackColor = Color.FromArgb(235, 235, 235), .Bounds = owner.ClientRectangle, .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom}
            owner.Controls.Add(_panel)
            _panel.BringToFront()
            _panel.Refresh()
        End Sub
        Public Sub Close() Implements IOverlaySplashScreenHandle.Close
            If _panel.IsDisposed Then Return
            If _panel.InvokeRequired Then
                _panel.Invoke(New Action(AddressOf Close))
                Return
            End If
            _panel.Parent?.Controls.Remove(_panel)
            _panel.Dispose()
        End Sub
    End Class

    Public Class OverlayWindowOptions
        Public Property BackColor As Color
        Public Property Opacity As Double = 0.5
        Public Property FadeIn As Boolean
        Public Property FadeOut As Boolean
    End Class

    ''' <summary>Shows a wait or splash form of the given type while work runs, and closes it.</summary>
    Public Class SplashScreenManager
        Inherits Component
        Private ReadOnly _parent As Form
        Private ReadOnly _formType As Type
        Private _form As Form
        Private Shared _default As SplashScreenManager
        ''' <summary>
        ''' ClosingDelay has no effect in this stub, while DevExpress waits that many milliseconds
        ''' before closing the form.
        ''' </summary>
        Public Property ClosingDelay As Integer
        Public Property SplashFormStartPosition As Integer
        Public Property SplashFormLocation As Point
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        ''' <summary>
        ''' useFadeIn and useFadeOut are ignored, so the form appears and goes at once, where
        ''' DevExpress fades it in and out.
        ''' </summary>
        Public Sub New(parentForm As Form, splashFormType As Type, useFadeIn As Boolean, useFadeOut As Boolean)
            _parent = parentForm : _formType = splashFormType
        End Sub
        Public Sub New(parentForm As Form, splashFormType As Type, useFadeIn As Boolean, useFadeOut As Boolean, throwExceptionIfAlreadyOpened As Boolean)
            Me.New(parentForm, splashFormType, useFadeIn, useFadeOut)
        End Sub
        Public ReadOnly Property IsSplashFormVisible As Boolean
            Get
                Return _form IsNot Nothing AndAlso Not _form.IsDisposed AndAlso _form.Visible
            End Get
        End Property
        ''' <summary>
        ''' The form is made and shown on the calling thread and painted once by Refresh, so it
        ''' stays still while that thread works; DevExpress runs splash and wait forms on their own
        ''' thread.
        ''' </summary>
        Public Sub ShowWaitForm()
            If IsSplashFormVisible OrElse _formType Is Nothing Then Return
            _form = TryCast(Activator.CreateInstance(_formType), Form)
            If _form Is Nothing Then Return
            _form.StartPosition = If(_parent Is Nothing, FormStartPosition.CenterScreen, FormStartPosition.CenterParent)
            _form.TopMost = True
            _form.ShowInTaskbar = False
            If _parent IsNot Nothing AndAlso _parent.Visible Then
                _form.StartPosition = FormStartPosition.Manual
                _form.Location = New Point(_parent.Left + (_parent.Width - _form.Width) \ 2, _parent.Top + (_parent.Height - _form.Height) \ 2)
                _form.Show(_parent)
            Else
                _form.Show()
            End If
            _form.Refresh()
        End Sub
        Public Sub CloseWaitForm()
            If _form Is Nothing Then Return
            If Not _form.IsDisposed Then
                If _form.InvokeRequired Then
                    _form.Invoke(New Action(AddressOf CloseWaitForm))
                    Return
                End If
                _form.Close()
                _form.Dispose()
            End If
            _form = Nothing
        End Sub
        Public Sub SetWaitFormCaption(caption As String)
            Dim wf = TryCast(_form, DevExpress.XtraWaitForm.WaitForm)
            If wf IsNot Nothing Then wf.SetCaption(caption) Else If _form IsNot Nothing Then _form.Text = caption
        End Sub
        Public Sub SetWaitFormDescription(description As String)
            Dim wf = TryCast(_form, DevExpress.XtraWaitForm.WaitForm)
            If wf IsNot Nothing Then wf.SetDescription(description)
        End Sub
        Public Sub SendCommand(cmd As [Enum], arg As Object)
            Dim ss = TryCast(_form, SplashScreen)
            If ss IsNot Nothing Then ss.ProcessCommand(cmd, arg)
            Dim wf = TryCast(_form, DevExpress.XtraWaitForm.WaitForm)
            If wf IsNot Nothing Then wf.ProcessCommand(cmd, arg)
        End Sub

        Public Shared ReadOnly Property [Default] As SplashScreenManager
            Get
                Return _default
            End Get
        End Property
        Public Shared Sub ShowForm(splashFormType As Type)
            ShowForm(Nothing, splashFormType, True, True)
        End Sub
        Public Shared Sub ShowForm(parentForm As Form, splashFormType As Type, useFadeIn As Boolean, useFadeOut As Boolean)
            CloseForm()
            _default = New SplashScreenManager(parentForm, splashFormType, useFadeIn, useFadeOut)
            _default.ShowWaitForm()
        End Sub
        ''' <summary>
        ''' throwExceptionIfAlreadyOpened is ignored: an open form is closed and replaced, where
        ''' DevExpress throws when the flag is True.
        ''' </summary>
        Public Shared Sub ShowForm(parentForm As Form, splashFormType As Type, useFadeIn As Boolean, useFadeOut As Boolean, throwExceptionIfAlreadyOpened As Boolean)
            ShowForm(parentForm, splashFormType, useFadeIn, useFadeOut)
        End Sub
        Public Shared Sub ShowWaitForm(parentForm As Form)
            ShowForm(parentForm, GetType(DevExpress.XtraWaitForm.DemoWaitForm), True, True)
        End Sub
        Public Shared Sub CloseForm()
            If _default IsNot Nothing Then _default.CloseWaitForm()
            _default = Nothing
        End Sub
        ''' <summary>
        ''' throwExceptionIfAlreadyClosed is ignored, so closing with no open form does nothing,
        ''' where DevExpress throws when the flag is True.
        ''' </summary>
        Public Shared Sub CloseForm(throwExceptionIfAlreadyClosed As Boolean)
            CloseForm()
        End Sub
        Public Shared Function ShowOverlayForm(owner As Control) As IOverlaySplashScreenHandle
            If owner Is Nothing Then Return Nothing
            Return New OverlayHandle(owner)
        End Function
        ''' <summary>
        ''' The options are ignored: the overlay is an opaque grey label, without the colour,
        ''' opacity or fading DevExpress applies from them.
        ''' </summary>
        Public Shared Function ShowOverlayForm(owner As Control, options As OverlayWindowOptions) As IOverlaySplashScreenHandle
            Return ShowOverlayForm(owner)
        End Function
        Public Shared Sub CloseOverlayForm(handle As IOverlaySplashScreenHandle)
            If handle IsNot Nothing Then handle.Close()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraWaitForm

    ''' <summary>A caption, a description and a running marquee bar.</summary>
    Public Class ProgressPanel
        Inherits Control
        Private _caption As String = "Please Wait"
        Private _description As String = "Loading ..."
        Private _showCaption As Boolean = True
        Private _showDescription As Boolean = True
        Private ReadOnly _bar As New ProgressBar() With {.Style = ProgressBarStyle.Marquee, .Dock = DockStyle.Bottom, .Height = 4}
        Public Property Appearance As New AppearanceObject()
        Public Property AppearanceCaption As New AppearanceObject()
        Public Property AppearanceDescription As New AppearanceObject()
        Public Property LookAndFeel As New UserLookAndFeel()
        Public Property AutoWidth As Boolean
        Public Property AutoHeight As Boolean
        Public Property BarAnimationElementThickness As Integer = 2
        Public Property AnimationToTextDistance As Integer
        Public Property WaitAnimationType As Integer
        Public Property ContentAlignment As HorzAlignment
        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            Controls.Add(_bar)
            Size = New Size(246, 66)
        End Sub
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "") : Invalidate()
            End Set
        End Property
        Public Property Description As String
            Get
                Return _description
            End Get
            Set(value As String)
                _description = If(value, "") : Invalidate()
            End Set
        End Property
        Public Property ShowCaption As Boolean
            Get
                Return _showCaption
            End Get
            Set(value As Boolean)
                _showCaption = value : Invalidate()
            End Set
        End Property
        Public Property ShowDescription As Boolean
            Get
                Return _showDescription
            End Get
            Set(value As Boolean)
                _showDescription = value : Invalidate()
            End Set
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim lines As New List(Of String)
            If _showCaption Then lines.Add(_caption)
            If _showDescription Then lines.Add(_description)
            Dim r = New Rectangle(0, 0, ClientSize.Width, Math.Max(0, ClientSize.Height - _bar.Height))
            TextRenderer.DrawText(e.Graphics, String.Join(Environment.NewLine, lines), Font, r, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.WordBreak)
        End Sub
    End Class

    ''' <summary>A wait form: a ProgressPanel in a small borderless form.</summary>
    Public Class WaitForm
        Inherits DevExpress.XtraSplashScreen.SplashScreen
        Protected ReadOnly Panel As New ProgressPanel() With {.Dock = DockStyle.Fill}
        Public Sub New()
            Size = New Size(246, 73)
        End Sub
        Protected Overrides Sub OnLoad(e As EventArgs)
            If Not Controls.OfType(Of ProgressPanel)().Any() Then Controls.Add(Panel)
            MyBase.OnLoad(e)
        End Sub
        Public Overridable Sub SetCaption(caption As String)
            For Each p In Controls.OfType(Of ProgressPanel)()
                p.Caption = caption
            Next
            Panel.Caption = caption
        End Sub
        Public Overridable Sub SetDescription(description As String)
            For Each p In Controls.OfType(Of ProgressPanel)()
                p.Description = description
            Next
            Panel.Description = description
        End Sub
        Public Overrides Sub ProcessCommand(cmd As [Enum], arg As Object)
        End Sub
    End Class

    Public Class DemoWaitForm
        Inherits WaitForm
    End Class

End Namespace
