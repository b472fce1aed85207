<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class XtraReleaseNote
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraReleaseNote))
        Me.pdf_view = New DevExpress.XtraPdfViewer.PdfViewer()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'pdf_view
        '
        Me.pdf_view.Dock = System.Windows.Forms.DockStyle.Top
        Me.pdf_view.Location = New System.Drawing.Point(0, 0)
        Me.pdf_view.Name = "pdf_view"
        Me.pdf_view.NavigationPaneInitialVisibility = DevExpress.XtraPdfViewer.PdfNavigationPaneVisibility.Hidden
        Me.pdf_view.NavigationPanePageVisibility = DevExpress.XtraPdfViewer.PdfNavigationPanePageVisibility.None
        Me.pdf_view.Size = New System.Drawing.Size(808, 454)
        Me.pdf_view.TabIndex = 0
        Me.pdf_view.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.PageLevel
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(701, 460)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(95, 28)
        Me.BTN_CLOSE.TabIndex = 1
        Me.BTN_CLOSE.Text = "&Close"
        '
        'XtraPDFView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(808, 495)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.pdf_view)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraPDFView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraPDFView"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pdf_view As DevExpress.XtraPdfViewer.PdfViewer
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
End Class
