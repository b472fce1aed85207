<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraFormula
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraFormula))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtExpression = New DevExpress.XtraEditors.MemoEdit()
        Me.btn_Insert = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Cancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Verify = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Plus = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Subtract = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Division = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Multy = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Clear = New DevExpress.XtraEditors.SimpleButton()
        Me.tmr_KeyPress = New System.Windows.Forms.Timer(Me.components)
        Me.lstBox = New DevExpress.XtraEditors.ListBoxControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.txtExpression.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(34, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Fields"
        '
        'txtExpression
        '
        Me.txtExpression.EnterMoveNextControl = True
        Me.txtExpression.Location = New System.Drawing.Point(229, 31)
        Me.txtExpression.Name = "txtExpression"
        Me.txtExpression.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtExpression.Properties.Appearance.Options.UseFont = True
        Me.txtExpression.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtExpression.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtExpression.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtExpression.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtExpression.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtExpression.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtExpression.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtExpression.Size = New System.Drawing.Size(309, 199)
        Me.txtExpression.TabIndex = 2
        '
        'btn_Insert
        '
        Me.btn_Insert.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Insert.Appearance.Options.UseFont = True
        Me.btn_Insert.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Insert.AppearanceDisabled.Options.UseFont = True
        Me.btn_Insert.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Insert.AppearanceHovered.Options.UseFont = True
        Me.btn_Insert.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Insert.AppearancePressed.Options.UseFont = True
        Me.btn_Insert.Location = New System.Drawing.Point(362, 243)
        Me.btn_Insert.Name = "btn_Insert"
        Me.btn_Insert.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_Insert.Size = New System.Drawing.Size(93, 26)
        Me.btn_Insert.TabIndex = 3
        Me.btn_Insert.Text = "&OK"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Cancel.Appearance.Options.UseFont = True
        Me.btn_Cancel.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Cancel.AppearanceDisabled.Options.UseFont = True
        Me.btn_Cancel.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Cancel.AppearanceHovered.Options.UseFont = True
        Me.btn_Cancel.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Cancel.AppearancePressed.Options.UseFont = True
        Me.btn_Cancel.Location = New System.Drawing.Point(461, 243)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_Cancel.Size = New System.Drawing.Size(93, 26)
        Me.btn_Cancel.TabIndex = 4
        Me.btn_Cancel.Text = "&Cancel"
        '
        'btn_Verify
        '
        Me.btn_Verify.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Verify.Appearance.Options.UseFont = True
        Me.btn_Verify.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Verify.AppearanceDisabled.Options.UseFont = True
        Me.btn_Verify.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Verify.AppearanceHovered.Options.UseFont = True
        Me.btn_Verify.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Verify.AppearancePressed.Options.UseFont = True
        Me.btn_Verify.Location = New System.Drawing.Point(263, 243)
        Me.btn_Verify.Name = "btn_Verify"
        Me.btn_Verify.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_Verify.Size = New System.Drawing.Size(93, 26)
        Me.btn_Verify.TabIndex = 5
        Me.btn_Verify.Text = "&Validate"
        '
        'btn_Plus
        '
        Me.btn_Plus.Appearance.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Plus.Appearance.Options.UseFont = True
        Me.btn_Plus.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Plus.AppearanceDisabled.Options.UseFont = True
        Me.btn_Plus.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Plus.AppearanceHovered.Options.UseFont = True
        Me.btn_Plus.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Plus.AppearancePressed.Options.UseFont = True
        Me.btn_Plus.Location = New System.Drawing.Point(336, 3)
        Me.btn_Plus.Name = "btn_Plus"
        Me.btn_Plus.Size = New System.Drawing.Size(33, 25)
        Me.btn_Plus.TabIndex = 6
        Me.btn_Plus.Text = "+"
        '
        'btn_Subtract
        '
        Me.btn_Subtract.Appearance.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Subtract.Appearance.Options.UseFont = True
        Me.btn_Subtract.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Subtract.AppearanceDisabled.Options.UseFont = True
        Me.btn_Subtract.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Subtract.AppearanceHovered.Options.UseFont = True
        Me.btn_Subtract.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Subtract.AppearancePressed.Options.UseFont = True
        Me.btn_Subtract.Location = New System.Drawing.Point(375, 3)
        Me.btn_Subtract.Name = "btn_Subtract"
        Me.btn_Subtract.Size = New System.Drawing.Size(33, 25)
        Me.btn_Subtract.TabIndex = 7
        Me.btn_Subtract.Text = "-"
        '
        'btn_Division
        '
        Me.btn_Division.Appearance.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Division.Appearance.Options.UseFont = True
        Me.btn_Division.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Division.AppearanceDisabled.Options.UseFont = True
        Me.btn_Division.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Division.AppearanceHovered.Options.UseFont = True
        Me.btn_Division.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Division.AppearancePressed.Options.UseFont = True
        Me.btn_Division.Location = New System.Drawing.Point(414, 3)
        Me.btn_Division.Name = "btn_Division"
        Me.btn_Division.Size = New System.Drawing.Size(33, 25)
        Me.btn_Division.TabIndex = 8
        Me.btn_Division.Text = "/"
        '
        'btn_Multy
        '
        Me.btn_Multy.Appearance.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Multy.Appearance.Options.UseFont = True
        Me.btn_Multy.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Multy.AppearanceDisabled.Options.UseFont = True
        Me.btn_Multy.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Multy.AppearanceHovered.Options.UseFont = True
        Me.btn_Multy.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Multy.AppearancePressed.Options.UseFont = True
        Me.btn_Multy.Location = New System.Drawing.Point(453, 3)
        Me.btn_Multy.Name = "btn_Multy"
        Me.btn_Multy.Size = New System.Drawing.Size(33, 25)
        Me.btn_Multy.TabIndex = 9
        Me.btn_Multy.Text = "*"
        '
        'btn_Clear
        '
        Me.btn_Clear.Appearance.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Clear.Appearance.Options.UseFont = True
        Me.btn_Clear.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Clear.AppearanceDisabled.Options.UseFont = True
        Me.btn_Clear.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Clear.AppearanceHovered.Options.UseFont = True
        Me.btn_Clear.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Clear.AppearancePressed.Options.UseFont = True
        Me.btn_Clear.Location = New System.Drawing.Point(505, 3)
        Me.btn_Clear.Name = "btn_Clear"
        Me.btn_Clear.Size = New System.Drawing.Size(33, 25)
        Me.btn_Clear.TabIndex = 10
        Me.btn_Clear.Text = "C"
        '
        'tmr_KeyPress
        '
        Me.tmr_KeyPress.Interval = 170
        '
        'lstBox
        '
        Me.lstBox.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lstBox.Appearance.Options.UseFont = True
        Me.lstBox.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lstBox.AppearanceDisabled.Options.UseFont = True
        Me.lstBox.AppearanceHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lstBox.AppearanceHighlight.Options.UseFont = True
        Me.lstBox.AppearanceSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lstBox.AppearanceSelected.Options.UseFont = True
        Me.lstBox.Location = New System.Drawing.Point(5, 31)
        Me.lstBox.Name = "lstBox"
        Me.lstBox.Size = New System.Drawing.Size(218, 199)
        Me.lstBox.TabIndex = 1
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.lstBox)
        Me.PanelControl1.Controls.Add(Me.btn_Clear)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.btn_Multy)
        Me.PanelControl1.Controls.Add(Me.txtExpression)
        Me.PanelControl1.Controls.Add(Me.btn_Division)
        Me.PanelControl1.Controls.Add(Me.btn_Plus)
        Me.PanelControl1.Controls.Add(Me.btn_Subtract)
        Me.PanelControl1.Location = New System.Drawing.Point(12, 2)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(542, 236)
        Me.PanelControl1.TabIndex = 11
        '
        'XtraFormula
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(565, 276)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btn_Insert)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Verify)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraFormula.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraFormula"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraFormula"
        CType(Me.txtExpression.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtExpression As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btn_Insert As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Verify As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Cancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Plus As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Subtract As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Division As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Clear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Multy As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tmr_KeyPress As Timer
    Friend WithEvents lstBox As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
End Class
