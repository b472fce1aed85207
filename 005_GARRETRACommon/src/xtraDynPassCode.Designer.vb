<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraDynPassCode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraEInvPasscode))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.TXT_PASS = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_OK = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_PASS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(8, 19)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(60, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Password:"
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PanelControl1.Controls.Add(Me.TXT_PASS)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(4, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(238, 54)
        Me.PanelControl1.TabIndex = 1
        '
        'TXT_PASS
        '
        Me.TXT_PASS.Location = New System.Drawing.Point(74, 18)
        Me.TXT_PASS.Name = "TXT_PASS"
        Me.TXT_PASS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PASS.Properties.Appearance.Options.UseFont = True
        Me.TXT_PASS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PASS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PASS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PASS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PASS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PASS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PASS.Properties.UseSystemPasswordChar = True
        Me.TXT_PASS.Size = New System.Drawing.Size(158, 22)
        Me.TXT_PASS.TabIndex = 1
        '
        'BTN_OK
        '
        Me.BTN_OK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_OK.Appearance.Options.UseFont = True
        Me.BTN_OK.Location = New System.Drawing.Point(38, 64)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(99, 23)
        Me.BTN_OK.TabIndex = 2
        Me.BTN_OK.Text = "OK"
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(143, 64)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(99, 23)
        Me.BTN_CANCEL.TabIndex = 3
        Me.BTN_CANCEL.Text = "Cancel [Esc]"
        '
        'xtraDynPassCode
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(246, 93)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraDynPassCode"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraDynPassCode"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_PASS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BTN_OK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_PASS As DevExpress.XtraEditors.TextEdit
End Class
