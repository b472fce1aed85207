<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateLedger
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdateLedger))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.styleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_UPDATE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CHECK = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.CMB_MENUS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LBL_COUNTER = New DevExpress.XtraEditors.LabelControl()
        CType(Me.styleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MENUS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(5, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(36, 16)
        Me.LabelControl1.StyleController = Me.styleCtrl
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Menu:"
        '
        'styleCtrl
        '
        Me.styleCtrl.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.Appearance.Options.UseFont = True
        Me.styleCtrl.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceDisabled.Options.UseFont = True
        Me.styleCtrl.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceDropDown.Options.UseFont = True
        Me.styleCtrl.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceDropDownHeader.Options.UseFont = True
        Me.styleCtrl.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceFocused.Options.UseFont = True
        Me.styleCtrl.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceReadOnly.Options.UseFont = True
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LBL_COUNTER)
        Me.GroupControl1.Controls.Add(Me.CMB_COMPANY)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.LBL_MSG)
        Me.GroupControl1.Controls.Add(Me.BTN_UPDATE)
        Me.GroupControl1.Controls.Add(Me.BTN_CHECK)
        Me.GroupControl1.Controls.Add(Me.BTN_CLOSE)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.PBAR)
        Me.GroupControl1.Controls.Add(Me.CMB_MENUS)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 5)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(564, 159)
        Me.GroupControl1.TabIndex = 2
        Me.GroupControl1.Text = "GroupControl1"
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.Location = New System.Drawing.Point(72, 34)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Size = New System.Drawing.Size(389, 22)
        Me.CMB_COMPANY.TabIndex = 19
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(5, 37)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(58, 16)
        Me.LabelControl2.StyleController = Me.styleCtrl
        Me.LabelControl2.TabIndex = 18
        Me.LabelControl2.Text = "Company:"
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Location = New System.Drawing.Point(5, 74)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(9, 16)
        Me.LBL_MSG.StyleController = Me.styleCtrl
        Me.LBL_MSG.TabIndex = 17
        Me.LBL_MSG.Text = "#"
        '
        'BTN_UPDATE
        '
        Me.BTN_UPDATE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_UPDATE.Appearance.Options.UseFont = True
        Me.BTN_UPDATE.Location = New System.Drawing.Point(314, 121)
        Me.BTN_UPDATE.Name = "BTN_UPDATE"
        Me.BTN_UPDATE.Size = New System.Drawing.Size(118, 29)
        Me.BTN_UPDATE.TabIndex = 16
        Me.BTN_UPDATE.Text = "Update [F8]"
        '
        'BTN_CHECK
        '
        Me.BTN_CHECK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CHECK.Appearance.Options.UseFont = True
        Me.BTN_CHECK.Location = New System.Drawing.Point(467, 5)
        Me.BTN_CHECK.Name = "BTN_CHECK"
        Me.BTN_CHECK.Size = New System.Drawing.Size(89, 29)
        Me.BTN_CHECK.TabIndex = 5
        Me.BTN_CHECK.Text = "Check [F5]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(438, 121)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(118, 29)
        Me.BTN_CLOSE.TabIndex = 6
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'PBAR
        '
        Me.PBAR.EditValue = "85"
        Me.PBAR.Location = New System.Drawing.Point(5, 98)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.Minimum = 1
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(551, 8)
        Me.PBAR.TabIndex = 15
        '
        'CMB_MENUS
        '
        Me.CMB_MENUS.Location = New System.Drawing.Point(72, 9)
        Me.CMB_MENUS.Name = "CMB_MENUS"
        Me.CMB_MENUS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_MENUS.Properties.Appearance.Options.UseFont = True
        Me.CMB_MENUS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENUS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_MENUS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENUS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_MENUS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENUS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_MENUS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENUS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_MENUS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MENUS.Size = New System.Drawing.Size(389, 22)
        Me.CMB_MENUS.TabIndex = 0
        '
        'LBL_COUNTER
        '
        Me.LBL_COUNTER.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_COUNTER.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LBL_COUNTER.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LBL_COUNTER.Location = New System.Drawing.Point(438, 74)
        Me.LBL_COUNTER.Name = "LBL_COUNTER"
        Me.LBL_COUNTER.Size = New System.Drawing.Size(118, 16)
        Me.LBL_COUNTER.StyleController = Me.styleCtrl
        Me.LBL_COUNTER.TabIndex = 20
        Me.LBL_COUNTER.Text = "#"
        '
        'UpdateLedger
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(572, 167)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UpdateLedger"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraUpdLedger"
        CType(Me.styleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MENUS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents styleCtrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents BTN_CHECK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_UPDATE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_MENUS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_COUNTER As DevExpress.XtraEditors.LabelControl
End Class
