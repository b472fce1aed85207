<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraUpdInstaller
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraUpdInstaller))
        Me.BCKGNDWRKR = New System.ComponentModel.BackgroundWorker()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BCKGNDWRKR
        '
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(294, 80)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(94, 29)
        Me.BTN_CANCEL.TabIndex = 0
        Me.BTN_CANCEL.Text = "Cancel"
        '
        'PBAR
        '
        Me.PBAR.EditValue = 60
        Me.PBAR.Location = New System.Drawing.Point(12, 51)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.FlowAnimationDuration = 1500
        Me.PBAR.Properties.FlowAnimationEnabled = True
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(376, 6)
        Me.PBAR.TabIndex = 14
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 30)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(165, 15)
        Me.LabelControl1.TabIndex = 15
        Me.LabelControl1.Text = "Downloading installer update..."
        '
        'XtraUpdInstaller
        '
        Me.ClientSize = New System.Drawing.Size(401, 122)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraUpdInstaller.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraUpdInstaller"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BCKGNDWRKR As System.ComponentModel.BackgroundWorker
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
