<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frminoutTransfer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frminoutTransfer))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.BTN_TRANSFER = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.CMB_MENU = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.RB_OPTIONS = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RB_OPTIONS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LBL_MSG)
        Me.GroupControl1.Controls.Add(Me.PBAR)
        Me.GroupControl1.Controls.Add(Me.CMB_MENU)
        Me.GroupControl1.Controls.Add(Me.RB_OPTIONS)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(448, 103)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GroupControl1"
        '
        'BTN_TRANSFER
        '
        Me.BTN_TRANSFER.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_TRANSFER.Appearance.Options.UseFont = True
        Me.BTN_TRANSFER.Location = New System.Drawing.Point(189, 113)
        Me.BTN_TRANSFER.Name = "BTN_TRANSFER"
        Me.BTN_TRANSFER.Size = New System.Drawing.Size(125, 23)
        Me.BTN_TRANSFER.TabIndex = 6
        Me.BTN_TRANSFER.Text = "Transfer [F8]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(320, 113)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(125, 23)
        Me.BTN_CLOSE.TabIndex = 5
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_MSG.Location = New System.Drawing.Point(7, 48)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(9, 16)
        Me.LBL_MSG.TabIndex = 4
        Me.LBL_MSG.Text = "#"
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(7, 70)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.ShowTitle = True
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(433, 20)
        Me.PBAR.TabIndex = 3
        '
        'CMB_MENU
        '
        Me.CMB_MENU.EnterMoveNextControl = True
        Me.CMB_MENU.Location = New System.Drawing.Point(231, 9)
        Me.CMB_MENU.Name = "CMB_MENU"
        Me.CMB_MENU.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_MENU.Properties.Appearance.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENU.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENU.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENU.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENU.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_MENU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MENU.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_MENU.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_MENU.Size = New System.Drawing.Size(210, 22)
        Me.CMB_MENU.TabIndex = 2
        '
        'RB_OPTIONS
        '
        Me.RB_OPTIONS.EditValue = True
        Me.RB_OPTIONS.EnterMoveNextControl = True
        Me.RB_OPTIONS.Location = New System.Drawing.Point(5, 6)
        Me.RB_OPTIONS.Name = "RB_OPTIONS"
        Me.RB_OPTIONS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RB_OPTIONS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_OPTIONS.Properties.Appearance.Options.UseBackColor = True
        Me.RB_OPTIONS.Properties.Appearance.Options.UseFont = True
        Me.RB_OPTIONS.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RB_OPTIONS.Properties.Columns = 2
        Me.RB_OPTIONS.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Inward"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Outward")})
        Me.RB_OPTIONS.Size = New System.Drawing.Size(175, 26)
        Me.RB_OPTIONS.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(189, 10)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(36, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Menu:"
        '
        'frminoutTransfer
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 143)
        Me.Controls.Add(Me.BTN_TRANSFER)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frminoutTransfer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frminoutTransfer"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RB_OPTIONS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RB_OPTIONS As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents CMB_MENU As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_TRANSFER As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
End Class
