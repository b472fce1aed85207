<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraBarcdStkObnora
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraBarcdStk))
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.chkBoxPurchase = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnImport = New DevExpress.XtraEditors.SimpleButton()
        Me.proBarCtrl = New DevExpress.XtraEditors.ProgressBarControl()
        Me.lblProcess = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.chkBoxPurchase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.proBarCtrl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.Options.UseFont = True
        Me.lblMessage.Location = New System.Drawing.Point(5, 7)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(110, 17)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Import data from "
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.chkBoxPurchase)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.lblMessage)
        Me.PanelControl1.Location = New System.Drawing.Point(12, 5)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(360, 74)
        Me.PanelControl1.TabIndex = 1
        '
        'chkBoxPurchase
        '
        Me.chkBoxPurchase.EnterMoveNextControl = True
        Me.chkBoxPurchase.Location = New System.Drawing.Point(108, 35)
        Me.chkBoxPurchase.Name = "chkBoxPurchase"
        Me.chkBoxPurchase.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBoxPurchase.Properties.Appearance.Options.UseFont = True
        Me.chkBoxPurchase.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkBoxPurchase.Properties.AppearanceDisabled.Options.UseFont = True
        Me.chkBoxPurchase.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkBoxPurchase.Properties.AppearanceDropDown.Options.UseFont = True
        Me.chkBoxPurchase.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkBoxPurchase.Properties.AppearanceFocused.Options.UseFont = True
        Me.chkBoxPurchase.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkBoxPurchase.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.chkBoxPurchase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.chkBoxPurchase.Size = New System.Drawing.Size(247, 24)
        Me.chkBoxPurchase.TabIndex = 2
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 38)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(97, 17)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Purchase Menu:"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClose.AppearanceDisabled.Options.UseFont = True
        Me.btnClose.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClose.AppearanceHovered.Options.UseFont = True
        Me.btnClose.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClose.AppearancePressed.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(283, 137)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnClose.Size = New System.Drawing.Size(89, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close [F9]"
        '
        'btnImport
        '
        Me.btnImport.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnImport.Appearance.Options.UseFont = True
        Me.btnImport.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnImport.AppearanceDisabled.Options.UseFont = True
        Me.btnImport.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnImport.AppearanceHovered.Options.UseFont = True
        Me.btnImport.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnImport.AppearancePressed.Options.UseFont = True
        Me.btnImport.Location = New System.Drawing.Point(188, 137)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnImport.Size = New System.Drawing.Size(89, 23)
        Me.btnImport.TabIndex = 2
        Me.btnImport.Text = "Import [F6]"
        '
        'proBarCtrl
        '
        Me.proBarCtrl.EditValue = 28
        Me.proBarCtrl.Location = New System.Drawing.Point(12, 111)
        Me.proBarCtrl.Name = "proBarCtrl"
        Me.proBarCtrl.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.proBarCtrl.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.proBarCtrl.Properties.EndColor = System.Drawing.Color.Red
        Me.proBarCtrl.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.proBarCtrl.Properties.StartColor = System.Drawing.Color.Red
        Me.proBarCtrl.Properties.Step = 1
        Me.proBarCtrl.Size = New System.Drawing.Size(360, 5)
        Me.proBarCtrl.TabIndex = 4
        '
        'lblProcess
        '
        Me.lblProcess.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcess.Appearance.Options.UseFont = True
        Me.lblProcess.Location = New System.Drawing.Point(12, 90)
        Me.lblProcess.Name = "lblProcess"
        Me.lblProcess.Size = New System.Drawing.Size(105, 17)
        Me.lblProcess.TabIndex = 5
        Me.lblProcess.Text = "Import data from "
        '
        'XtraBarcdStk
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(384, 172)
        Me.Controls.Add(Me.lblProcess)
        Me.Controls.Add(Me.proBarCtrl)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.PanelControl1)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraBarcdStk.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraBarcdStk"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraBarcdStk"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.chkBoxPurchase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.proBarCtrl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkBoxPurchase As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnImport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents proBarCtrl As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblProcess As DevExpress.XtraEditors.LabelControl
End Class
