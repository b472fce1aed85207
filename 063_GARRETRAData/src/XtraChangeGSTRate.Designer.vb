<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraChangeGSTRate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraChangeGSTRate))
        Me.txt_date = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txt_old_perc = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txt_new_perc = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.btn_update = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_close = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.txt_date.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_date.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_old_perc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_new_perc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_date
        '
        Me.txt_date.EditValue = New Date(2021, 12, 30, 17, 1, 51, 173)
        Me.txt_date.EnterMoveNextControl = True
        Me.txt_date.Location = New System.Drawing.Point(87, 9)
        Me.txt_date.Name = "txt_date"
        Me.txt_date.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_date.Properties.Appearance.Options.UseFont = True
        Me.txt_date.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_date.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txt_date.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_date.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txt_date.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_date.Properties.AppearanceFocused.Options.UseFont = True
        Me.txt_date.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_date.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txt_date.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txt_date.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txt_date.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.txt_date.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txt_date.Size = New System.Drawing.Size(111, 24)
        Me.txt_date.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(69, 17)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Effect from:"
        '
        'txt_old_perc
        '
        Me.txt_old_perc.EditValue = "0.00"
        Me.txt_old_perc.EnterMoveNextControl = True
        Me.txt_old_perc.Location = New System.Drawing.Point(87, 39)
        Me.txt_old_perc.Name = "txt_old_perc"
        Me.txt_old_perc.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_old_perc.Properties.Appearance.Options.UseFont = True
        Me.txt_old_perc.Properties.Appearance.Options.UseTextOptions = True
        Me.txt_old_perc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txt_old_perc.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_old_perc.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txt_old_perc.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_old_perc.Properties.AppearanceFocused.Options.UseFont = True
        Me.txt_old_perc.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_old_perc.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txt_old_perc.Properties.Mask.EditMask = "f2"
        Me.txt_old_perc.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txt_old_perc.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txt_old_perc.Size = New System.Drawing.Size(111, 24)
        Me.txt_old_perc.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(12, 42)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(39, 17)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Old %:"
        '
        'txt_new_perc
        '
        Me.txt_new_perc.EditValue = "0.00"
        Me.txt_new_perc.EnterMoveNextControl = True
        Me.txt_new_perc.Location = New System.Drawing.Point(87, 69)
        Me.txt_new_perc.Name = "txt_new_perc"
        Me.txt_new_perc.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_new_perc.Properties.Appearance.Options.UseFont = True
        Me.txt_new_perc.Properties.Appearance.Options.UseTextOptions = True
        Me.txt_new_perc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txt_new_perc.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_new_perc.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txt_new_perc.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_new_perc.Properties.AppearanceFocused.Options.UseFont = True
        Me.txt_new_perc.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txt_new_perc.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txt_new_perc.Properties.Mask.EditMask = "f2"
        Me.txt_new_perc.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txt_new_perc.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txt_new_perc.Size = New System.Drawing.Size(111, 24)
        Me.txt_new_perc.TabIndex = 2
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(12, 72)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(45, 17)
        Me.LabelControl3.TabIndex = 5
        Me.LabelControl3.Text = "New %:"
        '
        'btn_update
        '
        Me.btn_update.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_update.Appearance.Options.UseFont = True
        Me.btn_update.Location = New System.Drawing.Point(12, 117)
        Me.btn_update.Name = "btn_update"
        Me.btn_update.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_update.Size = New System.Drawing.Size(92, 23)
        Me.btn_update.TabIndex = 3
        Me.btn_update.Text = "Update"
        '
        'btn_close
        '
        Me.btn_close.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_close.Appearance.Options.UseFont = True
        Me.btn_close.Location = New System.Drawing.Point(106, 117)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_close.Size = New System.Drawing.Size(92, 23)
        Me.btn_close.TabIndex = 4
        Me.btn_close.Text = "Cancel"
        '
        'XtraChangeGSTRate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(213, 165)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_update)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.txt_new_perc)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.txt_old_perc)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.txt_date)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraChangeGSTRate.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraChangeGSTRate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraUpdateGSTRate"
        CType(Me.txt_date.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_date.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_old_perc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_new_perc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txt_date As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txt_old_perc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txt_new_perc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btn_update As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_close As DevExpress.XtraEditors.SimpleButton
End Class
