' Shows a progress bar as an MDI child of the main form; callers update the caption, label and
' percentage through setters that repaint at once, so progress appears during long work.
Imports JCS.Components
Public Class FrmOpBar
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Private Sub FrmOpBar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        OpBar.GlowMode = NeroBar.NeroBarGlowModes.Edges
        OpBar.PercentageShow = True
        ' If attaching to the main form fails, the form falls back to its own parent and is placed
        ' relative to the active form's height.
        Try
            Me.MdiParent = Class1.MainForm
            Me.Top = Class1.MainForm.Height - 250
            Class1.MainForm.Refresh()
        Catch ex As Exception
            Me.MdiParent = Me.Parent
            Me.Top = ActiveForm.Height - 150
        End Try
    End Sub
    Public Sub SetCaption(ByVal cCaption As String)
        Me.Text = cCaption
    End Sub
    Public Sub SetValue(ByVal nValue As Integer)
        Me.Label1.Refresh()
        Me.Label2.Text = nValue & "%"
        Me.Label2.Refresh()
        Me.OpBar.Value = nValue
        Me.Refresh()
    End Sub
    Public Sub SetLabel(ByVal cCaption As String)
        Me.Label1.Text = cCaption
        Me.Label1.Refresh()
    End Sub
End Class
