<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraBackUp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraBackUp))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.CMB_DBS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_MLOC = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_MLOC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_DLOC_BROW = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_DLOC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_BACKUP = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.CMB_DBS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MLOC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DLOC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.CMB_DBS)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.BTN_MLOC)
        Me.PanelControl1.Controls.Add(Me.TXT_MLOC)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.BTN_DLOC_BROW)
        Me.PanelControl1.Controls.Add(Me.TXT_DLOC)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 3)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(496, 91)
        Me.PanelControl1.TabIndex = 0
        '
        'CMB_DBS
        '
        Me.CMB_DBS.EnterMoveNextControl = True
        Me.CMB_DBS.Location = New System.Drawing.Point(190, 59)
        Me.CMB_DBS.Name = "CMB_DBS"
        Me.CMB_DBS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DBS.Properties.Appearance.Options.UseFont = True
        Me.CMB_DBS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DBS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_DBS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DBS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_DBS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DBS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_DBS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DBS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_DBS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DBS.Size = New System.Drawing.Size(260, 24)
        Me.CMB_DBS.TabIndex = 7
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(5, 62)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(141, 17)
        Me.LabelControl3.TabIndex = 6
        Me.LabelControl3.Text = "Source Data to backup:"
        '
        'BTN_MLOC
        '
        Me.BTN_MLOC.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_MLOC.Appearance.Options.UseFont = True
        Me.BTN_MLOC.Location = New System.Drawing.Point(453, 34)
        Me.BTN_MLOC.Name = "BTN_MLOC"
        Me.BTN_MLOC.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_MLOC.Size = New System.Drawing.Size(40, 22)
        Me.BTN_MLOC.TabIndex = 5
        Me.BTN_MLOC.Text = "..."
        '
        'TXT_MLOC
        '
        Me.TXT_MLOC.EnterMoveNextControl = True
        Me.TXT_MLOC.Location = New System.Drawing.Point(190, 34)
        Me.TXT_MLOC.Name = "TXT_MLOC"
        Me.TXT_MLOC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_MLOC.Properties.Appearance.Options.UseFont = True
        Me.TXT_MLOC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MLOC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_MLOC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MLOC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_MLOC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MLOC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_MLOC.Properties.ReadOnly = True
        Me.TXT_MLOC.Size = New System.Drawing.Size(260, 24)
        Me.TXT_MLOC.TabIndex = 4
        Me.TXT_MLOC.TabStop = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 37)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(148, 17)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Manual backup location:"
        '
        'BTN_DLOC_BROW
        '
        Me.BTN_DLOC_BROW.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DLOC_BROW.Appearance.Options.UseFont = True
        Me.BTN_DLOC_BROW.Location = New System.Drawing.Point(453, 9)
        Me.BTN_DLOC_BROW.Name = "BTN_DLOC_BROW"
        Me.BTN_DLOC_BROW.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_DLOC_BROW.Size = New System.Drawing.Size(40, 22)
        Me.BTN_DLOC_BROW.TabIndex = 2
        Me.BTN_DLOC_BROW.Text = "..."
        '
        'TXT_DLOC
        '
        Me.TXT_DLOC.EnterMoveNextControl = True
        Me.TXT_DLOC.Location = New System.Drawing.Point(190, 9)
        Me.TXT_DLOC.Name = "TXT_DLOC"
        Me.TXT_DLOC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DLOC.Properties.Appearance.Options.UseFont = True
        Me.TXT_DLOC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DLOC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DLOC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DLOC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DLOC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DLOC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DLOC.Properties.ReadOnly = True
        Me.TXT_DLOC.Size = New System.Drawing.Size(260, 24)
        Me.TXT_DLOC.TabIndex = 1
        Me.TXT_DLOC.TabStop = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(179, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Auto backup default location:"
        '
        'BTN_BACKUP
        '
        Me.BTN_BACKUP.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACKUP.Appearance.Options.UseFont = True
        Me.BTN_BACKUP.Location = New System.Drawing.Point(302, 99)
        Me.BTN_BACKUP.Name = "BTN_BACKUP"
        Me.BTN_BACKUP.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_BACKUP.Size = New System.Drawing.Size(97, 31)
        Me.BTN_BACKUP.TabIndex = 9
        Me.BTN_BACKUP.Text = "Backup [F8]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(402, 99)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(97, 31)
        Me.BTN_CLOSE.TabIndex = 10
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_MSG.Appearance.Options.UseFont = True
        Me.LBL_MSG.Appearance.Options.UseForeColor = True
        Me.LBL_MSG.Location = New System.Drawing.Point(8, 108)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(7, 15)
        Me.LBL_MSG.TabIndex = 11
        Me.LBL_MSG.Text = "#"
        '
        'xtraBackUp
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(502, 140)
        Me.Controls.Add(Me.LBL_MSG)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_BACKUP)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraBackUp.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraBackUp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraBackUp"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.CMB_DBS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MLOC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DLOC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DLOC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_DLOC_BROW As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_MLOC As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_MLOC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_DBS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_BACKUP As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl

End Class
