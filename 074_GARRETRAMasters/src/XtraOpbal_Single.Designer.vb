<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraOpbal_Single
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraOpbal_Single))
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_ACCOUNT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_AC_GROUP = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BNK_ACNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_AMOUNT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.RB_DRCR = New DevExpress.XtraEditors.RadioGroup()
        Me.BTN_DELE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_ACCOUNT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_AC_GROUP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BNK_ACNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AMOUNT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RB_DRCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'STYLE_CTRL
        '
        Me.STYLE_CTRL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLE_CTRL.Appearance.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(49, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Account:"
        '
        'CMB_ACCOUNT
        '
        Me.CMB_ACCOUNT.EnterMoveNextControl = True
        Me.CMB_ACCOUNT.Location = New System.Drawing.Point(112, 9)
        Me.CMB_ACCOUNT.Name = "CMB_ACCOUNT"
        Me.CMB_ACCOUNT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_ACCOUNT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_ACCOUNT.Size = New System.Drawing.Size(459, 24)
        Me.CMB_ACCOUNT.StyleController = Me.STYLE_CTRL
        Me.CMB_ACCOUNT.TabIndex = 1
        '
        'CMB_AC_GROUP
        '
        Me.CMB_AC_GROUP.EnterMoveNextControl = True
        Me.CMB_AC_GROUP.Location = New System.Drawing.Point(112, 37)
        Me.CMB_AC_GROUP.Name = "CMB_AC_GROUP"
        Me.CMB_AC_GROUP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_AC_GROUP.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_AC_GROUP.Size = New System.Drawing.Size(459, 24)
        Me.CMB_AC_GROUP.StyleController = Me.STYLE_CTRL
        Me.CMB_AC_GROUP.TabIndex = 2
        Me.CMB_AC_GROUP.Tag = " "
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(12, 40)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(90, 17)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Account Group:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(12, 68)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(80, 17)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "Bank A/C No.:"
        '
        'TXT_BNK_ACNO
        '
        Me.TXT_BNK_ACNO.EnterMoveNextControl = True
        Me.TXT_BNK_ACNO.Location = New System.Drawing.Point(112, 65)
        Me.TXT_BNK_ACNO.Name = "TXT_BNK_ACNO"
        Me.TXT_BNK_ACNO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BNK_ACNO.Size = New System.Drawing.Size(459, 24)
        Me.TXT_BNK_ACNO.StyleController = Me.STYLE_CTRL
        Me.TXT_BNK_ACNO.TabIndex = 3
        '
        'TXT_AMOUNT
        '
        Me.TXT_AMOUNT.EditValue = "0.00"
        Me.TXT_AMOUNT.EnterMoveNextControl = True
        Me.TXT_AMOUNT.Location = New System.Drawing.Point(112, 93)
        Me.TXT_AMOUNT.Name = "TXT_AMOUNT"
        Me.TXT_AMOUNT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_AMOUNT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_AMOUNT.Properties.Mask.EditMask = "f3"
        Me.TXT_AMOUNT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_AMOUNT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_AMOUNT.Size = New System.Drawing.Size(145, 24)
        Me.TXT_AMOUNT.StyleController = Me.STYLE_CTRL
        Me.TXT_AMOUNT.TabIndex = 4
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(12, 96)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(48, 17)
        Me.LabelControl4.TabIndex = 6
        Me.LabelControl4.Text = "Amount:"
        '
        'RB_DRCR
        '
        Me.RB_DRCR.EditValue = True
        Me.RB_DRCR.EnterMoveNextControl = True
        Me.RB_DRCR.Location = New System.Drawing.Point(263, 89)
        Me.RB_DRCR.Name = "RB_DRCR"
        Me.RB_DRCR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RB_DRCR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_DRCR.Properties.Appearance.Options.UseBackColor = True
        Me.RB_DRCR.Properties.Appearance.Options.UseFont = True
        Me.RB_DRCR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RB_DRCR.Properties.Columns = 2
        Me.RB_DRCR.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "&Debit"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "&Credit")})
        Me.RB_DRCR.Size = New System.Drawing.Size(167, 32)
        Me.RB_DRCR.TabIndex = 7
        '
        'BTN_DELE
        '
        Me.BTN_DELE.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DELE.Appearance.Options.UseFont = True
        Me.BTN_DELE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.BTN_DELE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_DELE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.BTN_DELE.AppearanceHovered.Options.UseFont = True
        Me.BTN_DELE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.BTN_DELE.AppearancePressed.Options.UseFont = True
        Me.BTN_DELE.Location = New System.Drawing.Point(223, 135)
        Me.BTN_DELE.Name = "BTN_DELE"
        Me.BTN_DELE.Size = New System.Drawing.Size(112, 24)
        Me.BTN_DELE.TabIndex = 8
        Me.BTN_DELE.TabStop = False
        Me.BTN_DELE.Text = "Delete [Ctrl+Del]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.BTN_SAVE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_SAVE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.BTN_SAVE.AppearanceHovered.Options.UseFont = True
        Me.BTN_SAVE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.BTN_SAVE.AppearancePressed.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(341, 135)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(112, 24)
        Me.BTN_SAVE.TabIndex = 9
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.BTN_CLOSE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.BTN_CLOSE.AppearanceHovered.Options.UseFont = True
        Me.BTN_CLOSE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.BTN_CLOSE.AppearancePressed.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(459, 135)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(112, 24)
        Me.BTN_CLOSE.TabIndex = 10
        Me.BTN_CLOSE.Text = "Close [Esc]"
        '
        'XtraOpbal_Single
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(583, 166)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_DELE)
        Me.Controls.Add(Me.RB_DRCR)
        Me.Controls.Add(Me.TXT_AMOUNT)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.TXT_BNK_ACNO)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.CMB_AC_GROUP)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.CMB_ACCOUNT)
        Me.Controls.Add(Me.LabelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraOpbal_Single"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraOpbal_Single"
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_ACCOUNT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_AC_GROUP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BNK_ACNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AMOUNT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RB_DRCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents STYLE_CTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_ACCOUNT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CMB_AC_GROUP As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_BNK_ACNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_AMOUNT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RB_DRCR As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents BTN_DELE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
End Class
