<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraGSTSlab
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraGSTSlab))
        Me.LBL_SGTRATE = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.TXT_IAC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_IPER = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_IGST = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_CAC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CPER = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_CGST = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SAC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SPER = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_SGST = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_GSTSLB = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_IAC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_IPER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_IGST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CAC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CPER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CGST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SAC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SPER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SGST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_GSTSLB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LBL_SGTRATE
        '
        Me.LBL_SGTRATE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_SGTRATE.Location = New System.Drawing.Point(7, 15)
        Me.LBL_SGTRATE.Name = "LBL_SGTRATE"
        Me.LBL_SGTRATE.Size = New System.Drawing.Size(64, 16)
        Me.LBL_SGTRATE.TabIndex = 0
        Me.LBL_SGTRATE.Text = "GST Slabs:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.TXT_IAC)
        Me.PanelControl1.Controls.Add(Me.TXT_IPER)
        Me.PanelControl1.Controls.Add(Me.CMB_IGST)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.TXT_CAC)
        Me.PanelControl1.Controls.Add(Me.TXT_CPER)
        Me.PanelControl1.Controls.Add(Me.CMB_CGST)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.TXT_SAC)
        Me.PanelControl1.Controls.Add(Me.TXT_SPER)
        Me.PanelControl1.Controls.Add(Me.CMB_SGST)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.CMB_GSTSLB)
        Me.PanelControl1.Controls.Add(Me.LBL_SGTRATE)
        Me.PanelControl1.Location = New System.Drawing.Point(5, 6)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(501, 124)
        Me.PanelControl1.TabIndex = 1
        '
        'TXT_IAC
        '
        Me.TXT_IAC.EditValue = ""
        Me.TXT_IAC.EnterMoveNextControl = True
        Me.TXT_IAC.Location = New System.Drawing.Point(301, 92)
        Me.TXT_IAC.Name = "TXT_IAC"
        Me.TXT_IAC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_IAC.Properties.Appearance.Options.UseFont = True
        Me.TXT_IAC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_IAC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_IAC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_IAC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_IAC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_IAC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_IAC.Properties.ReadOnly = True
        Me.TXT_IAC.Size = New System.Drawing.Size(196, 22)
        Me.TXT_IAC.TabIndex = 13
        Me.TXT_IAC.TabStop = False
        '
        'TXT_IPER
        '
        Me.TXT_IPER.EditValue = "0.00"
        Me.TXT_IPER.EnterMoveNextControl = True
        Me.TXT_IPER.Location = New System.Drawing.Point(232, 92)
        Me.TXT_IPER.Name = "TXT_IPER"
        Me.TXT_IPER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_IPER.Properties.Appearance.Options.UseFont = True
        Me.TXT_IPER.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_IPER.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_IPER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_IPER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_IPER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_IPER.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_IPER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_IPER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_IPER.Properties.ReadOnly = True
        Me.TXT_IPER.Size = New System.Drawing.Size(66, 22)
        Me.TXT_IPER.TabIndex = 12
        Me.TXT_IPER.TabStop = False
        '
        'CMB_IGST
        '
        Me.CMB_IGST.EnterMoveNextControl = True
        Me.CMB_IGST.Location = New System.Drawing.Point(77, 92)
        Me.CMB_IGST.Name = "CMB_IGST"
        Me.CMB_IGST.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_IGST.Properties.Appearance.Options.UseFont = True
        Me.CMB_IGST.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_IGST.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_IGST.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_IGST.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_IGST.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_IGST.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_IGST.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_IGST.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_IGST.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_IGST.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_IGST.Size = New System.Drawing.Size(152, 22)
        Me.CMB_IGST.TabIndex = 11
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(7, 95)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(28, 16)
        Me.LabelControl3.TabIndex = 10
        Me.LabelControl3.Text = "IGST"
        '
        'TXT_CAC
        '
        Me.TXT_CAC.EditValue = ""
        Me.TXT_CAC.EnterMoveNextControl = True
        Me.TXT_CAC.Location = New System.Drawing.Point(301, 66)
        Me.TXT_CAC.Name = "TXT_CAC"
        Me.TXT_CAC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CAC.Properties.Appearance.Options.UseFont = True
        Me.TXT_CAC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CAC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CAC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CAC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CAC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CAC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CAC.Properties.ReadOnly = True
        Me.TXT_CAC.Size = New System.Drawing.Size(196, 22)
        Me.TXT_CAC.TabIndex = 9
        Me.TXT_CAC.TabStop = False
        '
        'TXT_CPER
        '
        Me.TXT_CPER.EditValue = "0.00"
        Me.TXT_CPER.EnterMoveNextControl = True
        Me.TXT_CPER.Location = New System.Drawing.Point(232, 66)
        Me.TXT_CPER.Name = "TXT_CPER"
        Me.TXT_CPER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CPER.Properties.Appearance.Options.UseFont = True
        Me.TXT_CPER.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CPER.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CPER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CPER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CPER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CPER.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CPER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CPER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CPER.Properties.ReadOnly = True
        Me.TXT_CPER.Size = New System.Drawing.Size(66, 22)
        Me.TXT_CPER.TabIndex = 8
        Me.TXT_CPER.TabStop = False
        '
        'CMB_CGST
        '
        Me.CMB_CGST.EnterMoveNextControl = True
        Me.CMB_CGST.Location = New System.Drawing.Point(77, 66)
        Me.CMB_CGST.Name = "CMB_CGST"
        Me.CMB_CGST.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CGST.Properties.Appearance.Options.UseFont = True
        Me.CMB_CGST.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CGST.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CGST.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CGST.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CGST.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CGST.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CGST.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CGST.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CGST.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CGST.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_CGST.Size = New System.Drawing.Size(152, 22)
        Me.CMB_CGST.TabIndex = 7
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(7, 69)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(37, 16)
        Me.LabelControl2.TabIndex = 6
        Me.LabelControl2.Text = "CGST:"
        '
        'TXT_SAC
        '
        Me.TXT_SAC.EditValue = ""
        Me.TXT_SAC.EnterMoveNextControl = True
        Me.TXT_SAC.Location = New System.Drawing.Point(301, 40)
        Me.TXT_SAC.Name = "TXT_SAC"
        Me.TXT_SAC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SAC.Properties.Appearance.Options.UseFont = True
        Me.TXT_SAC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SAC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SAC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SAC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SAC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SAC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SAC.Properties.ReadOnly = True
        Me.TXT_SAC.Size = New System.Drawing.Size(196, 22)
        Me.TXT_SAC.TabIndex = 5
        Me.TXT_SAC.TabStop = False
        '
        'TXT_SPER
        '
        Me.TXT_SPER.EditValue = "0.00"
        Me.TXT_SPER.EnterMoveNextControl = True
        Me.TXT_SPER.Location = New System.Drawing.Point(232, 40)
        Me.TXT_SPER.Name = "TXT_SPER"
        Me.TXT_SPER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SPER.Properties.Appearance.Options.UseFont = True
        Me.TXT_SPER.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SPER.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SPER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SPER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SPER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SPER.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SPER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SPER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SPER.Properties.ReadOnly = True
        Me.TXT_SPER.Size = New System.Drawing.Size(66, 22)
        Me.TXT_SPER.TabIndex = 4
        Me.TXT_SPER.TabStop = False
        '
        'CMB_SGST
        '
        Me.CMB_SGST.EnterMoveNextControl = True
        Me.CMB_SGST.Location = New System.Drawing.Point(77, 40)
        Me.CMB_SGST.Name = "CMB_SGST"
        Me.CMB_SGST.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SGST.Properties.Appearance.Options.UseFont = True
        Me.CMB_SGST.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SGST.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SGST.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SGST.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SGST.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SGST.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SGST.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SGST.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SGST.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SGST.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_SGST.Size = New System.Drawing.Size(152, 22)
        Me.CMB_SGST.TabIndex = 3
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(7, 43)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(37, 16)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "SGST:"
        '
        'CMB_GSTSLB
        '
        Me.CMB_GSTSLB.EnterMoveNextControl = True
        Me.CMB_GSTSLB.Location = New System.Drawing.Point(77, 14)
        Me.CMB_GSTSLB.Name = "CMB_GSTSLB"
        Me.CMB_GSTSLB.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_GSTSLB.Properties.Appearance.Options.UseFont = True
        Me.CMB_GSTSLB.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GSTSLB.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_GSTSLB.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GSTSLB.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_GSTSLB.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GSTSLB.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_GSTSLB.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GSTSLB.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_GSTSLB.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_GSTSLB.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_GSTSLB.Size = New System.Drawing.Size(420, 22)
        Me.CMB_GSTSLB.TabIndex = 1
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(400, 136)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(106, 23)
        Me.BTN_CLOSE.TabIndex = 3
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(288, 136)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(106, 23)
        Me.BTN_SAVE.TabIndex = 2
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'xtraGSTSlab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 165)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraGSTSlab"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraGSTSlab"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_IAC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_IPER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_IGST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CAC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CPER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CGST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SAC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SPER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SGST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_GSTSLB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBL_SGTRATE As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents CMB_GSTSLB As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_SPER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_SGST As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SAC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_CAC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_CPER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_CGST As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_IAC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_IPER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_IGST As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
End Class
