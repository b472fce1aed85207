<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraActionReason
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraActionReason))
        Me.LblTitle = New DevExpress.XtraEditors.LabelControl()
        Me.TxtReason = New DevExpress.XtraEditors.MemoEdit()
        Me.BtnOK = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TxtReason.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblTitle
        '
        Me.LblTitle.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitle.Appearance.Options.UseFont = True
        Me.LblTitle.Location = New System.Drawing.Point(12, 3)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(81, 17)
        Me.LblTitle.TabIndex = 0
        Me.LblTitle.Text = "LabelControl1"
        '
        'TxtReason
        '
        Me.TxtReason.EditValue = " "
        Me.TxtReason.Location = New System.Drawing.Point(12, 26)
        Me.TxtReason.Name = "TxtReason"
        Me.TxtReason.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtReason.Properties.Appearance.Options.UseFont = True
        Me.TxtReason.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtReason.Size = New System.Drawing.Size(542, 171)
        Me.TxtReason.TabIndex = 1
        '
        'BtnOK
        '
        Me.BtnOK.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnOK.Appearance.Options.UseFont = True
        Me.BtnOK.Location = New System.Drawing.Point(468, 203)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(86, 26)
        Me.BtnOK.TabIndex = 2
        Me.BtnOK.Text = "OK [Esc]"
        '
        'XtraActionReason
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(566, 241)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.TxtReason)
        Me.Controls.Add(Me.LblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraActionReason.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraActionReason"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraActionReason"
        CType(Me.TxtReason.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtReason As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents BtnOK As DevExpress.XtraEditors.SimpleButton
End Class
