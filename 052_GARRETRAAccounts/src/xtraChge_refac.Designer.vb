<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraChge_refac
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraChge_refac))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CHANGE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_REF_AC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_REF_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.BTN_CANCEL)
        Me.PanelControl1.Controls.Add(Me.BTN_CHANGE)
        Me.PanelControl1.Controls.Add(Me.TXT_REF_AC)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(4, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(357, 92)
        Me.PanelControl1.TabIndex = 0
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(244, 61)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(106, 23)
        Me.BTN_CANCEL.TabIndex = 3
        Me.BTN_CANCEL.Text = "Cancel [Esc]"
        '
        'BTN_CHANGE
        '
        Me.BTN_CHANGE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CHANGE.Appearance.Options.UseFont = True
        Me.BTN_CHANGE.Location = New System.Drawing.Point(132, 61)
        Me.BTN_CHANGE.Name = "BTN_CHANGE"
        Me.BTN_CHANGE.Size = New System.Drawing.Size(106, 23)
        Me.BTN_CHANGE.TabIndex = 2
        Me.BTN_CHANGE.Text = "Change [F8]"
        '
        'TXT_REF_AC
        '
        Me.TXT_REF_AC.Location = New System.Drawing.Point(64, 9)
        Me.TXT_REF_AC.Name = "TXT_REF_AC"
        Me.TXT_REF_AC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REF_AC.Properties.Appearance.Options.UseFont = True
        Me.TXT_REF_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_REF_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_REF_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_REF_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_REF_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_REF_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_REF_AC.Size = New System.Drawing.Size(286, 22)
        Me.TXT_REF_AC.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(8, 10)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(50, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Account:"
        '
        'xtraChge_refac
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(365, 100)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraChge_refac"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraChge_refac"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_REF_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_REF_AC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CHANGE As DevExpress.XtraEditors.SimpleButton
End Class
