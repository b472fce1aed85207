<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraAccountGrp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraAccountGrp))
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_AC_TYPES = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_GRP_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_PREFIX = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.CMB_AC_TYPES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GRP_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PREFIX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseTextOptions = True
        Me.LabelControl3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl3.Location = New System.Drawing.Point(12, 9)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(74, 17)
        Me.LabelControl3.TabIndex = 10
        Me.LabelControl3.Text = "Group Type:"
        '
        'CMB_AC_TYPES
        '
        Me.CMB_AC_TYPES.EditValue = ""
        Me.CMB_AC_TYPES.EnterMoveNextControl = True
        Me.CMB_AC_TYPES.Location = New System.Drawing.Point(105, 6)
        Me.CMB_AC_TYPES.Name = "CMB_AC_TYPES"
        Me.CMB_AC_TYPES.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_AC_TYPES.Properties.Appearance.Options.UseFont = True
        Me.CMB_AC_TYPES.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AC_TYPES.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_AC_TYPES.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AC_TYPES.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_AC_TYPES.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AC_TYPES.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_AC_TYPES.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AC_TYPES.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_AC_TYPES.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AC_TYPES.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_AC_TYPES.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AC_TYPES.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_AC_TYPES.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AC_TYPES.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_AC_TYPES.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_AC_TYPES.Properties.CharacterCasing = CharacterCasing.Upper
        Me.CMB_AC_TYPES.Properties.ImmediatePopup = True
        Me.CMB_AC_TYPES.Properties.Items.AddRange(New Object() {"TRADING ACCOUNT", "PROFIT & LOSS ACCOUNT", "BALANCE SHEET"})
        Me.CMB_AC_TYPES.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_AC_TYPES.Size = New System.Drawing.Size(275, 24)
        Me.CMB_AC_TYPES.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl1.Location = New System.Drawing.Point(12, 35)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(81, 17)
        Me.LabelControl1.TabIndex = 32
        Me.LabelControl1.Text = "Group Name:"
        '
        'TXT_GRP_NAME
        '
        Me.TXT_GRP_NAME.EditValue = ""
        Me.TXT_GRP_NAME.EnterMoveNextControl = True
        Me.TXT_GRP_NAME.Location = New System.Drawing.Point(105, 32)
        Me.TXT_GRP_NAME.Name = "TXT_GRP_NAME"
        Me.TXT_GRP_NAME.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_GRP_NAME.Properties.Appearance.Options.UseFont = True
        Me.TXT_GRP_NAME.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRP_NAME.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GRP_NAME.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRP_NAME.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GRP_NAME.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRP_NAME.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GRP_NAME.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_GRP_NAME.Properties.MaxLength = 35
        Me.TXT_GRP_NAME.Size = New System.Drawing.Size(275, 24)
        Me.TXT_GRP_NAME.TabIndex = 2
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(268, 89)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(112, 29)
        Me.BTN_CLOSE.TabIndex = 4
        Me.BTN_CLOSE.Text = "Cancel [Esc]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(150, 89)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SAVE.Size = New System.Drawing.Size(112, 29)
        Me.BTN_SAVE.TabIndex = 3
        Me.BTN_SAVE.Text = "Save [Ctr+S]"
        '
        'TXT_PREFIX
        '
        Me.TXT_PREFIX.EditValue = ""
        Me.TXT_PREFIX.EnterMoveNextControl = True
        Me.TXT_PREFIX.Location = New System.Drawing.Point(105, 58)
        Me.TXT_PREFIX.Name = "TXT_PREFIX"
        Me.TXT_PREFIX.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PREFIX.Properties.Appearance.Options.UseFont = True
        Me.TXT_PREFIX.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PREFIX.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PREFIX.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PREFIX.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PREFIX.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PREFIX.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PREFIX.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_PREFIX.Properties.MaxLength = 2
        Me.TXT_PREFIX.Size = New System.Drawing.Size(48, 24)
        Me.TXT_PREFIX.TabIndex = 3
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl2.Location = New System.Drawing.Point(12, 61)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(79, 17)
        Me.LabelControl2.TabIndex = 34
        Me.LabelControl2.Text = "Group Prefix:"
        '
        'xtraAccountGrp
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(390, 124)
        Me.Controls.Add(Me.TXT_PREFIX)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.TXT_GRP_NAME)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.CMB_AC_TYPES)
        Me.Controls.Add(Me.LabelControl3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraAccountGrp.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraAccountGrp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "xtraAccountGrp"
        CType(Me.CMB_AC_TYPES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GRP_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PREFIX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_AC_TYPES As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_GRP_NAME As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_PREFIX As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
End Class
