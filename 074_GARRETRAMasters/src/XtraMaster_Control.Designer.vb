Partial Public Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraMaster))
        Me.TXT_DAYS_SMS.Name = "TXT_DAYS_SMS"
        Me.TXT_DAYS_SMS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DAYS_SMS.Properties.Appearance.Options.UseFont = True
        Me.TXT_DAYS_SMS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DAYS_SMS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DAYS_SMS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_SMS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DAYS_SMS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_SMS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DAYS_SMS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_SMS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DAYS_SMS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DAYS_SMS.Properties.Mask.EditMask = "f0"
        Me.TXT_DAYS_SMS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DAYS_SMS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DAYS_SMS.Size = New System.Drawing.Size(104, 24)
        Me.TXT_DAYS_SMS.TabIndex = 12
        '
        'LabelControl50
        '
        Me.LabelControl50.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl50.Appearance.Options.UseFont = True
        Me.LabelControl50.Appearance.Options.UseTextOptions = True
        Me.LabelControl50.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl50.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl50.Location = New System.Drawing.Point(8, 303)
        Me.LabelControl50.Name = "LabelControl50"
        Me.LabelControl50.Size = New System.Drawing.Size(159, 16)
        Me.LabelControl50.TabIndex = 90
        Me.LabelControl50.Text = "Amount:"
        '
        'TXT_AMT
        '
        Me.TXT_AMT.EditValue = "0.00"
        Me.TXT_AMT.EnterMoveNextControl = True
        Me.TXT_AMT.Location = New System.Drawing.Point(172, 300)
        Me.TXT_AMT.Name = "TXT_AMT"
        Me.TXT_AMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_AMT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_AMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_AMT.Size = New System.Drawing.Size(104, 24)
        Me.TXT_AMT.TabIndex = 11
        '
        'LabelControl49
        '
        Me.LabelControl49.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl49.Appearance.Options.UseFont = True
        Me.LabelControl49.Appearance.Options.UseTextOptions = True
        Me.LabelControl49.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl49.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl49.Location = New System.Drawing.Point(8, 251)
        Me.LabelControl49.Name = "LabelControl49"
        Me.LabelControl49.Size = New System.Drawing.Size(159, 17)
        Me.LabelControl49.TabIndex = 88
        Me.LabelControl49.Text = "Packing Percentage:"
        '
        'TXT_PCK_PERC
        '
        Me.TXT_PCK_PERC.EditValue = "0.00"
        Me.TXT_PCK_PERC.Location = New System.Drawing.Point(172, 248)
        Me.TXT_PCK_PERC.Name = "TXT_PCK_PERC"
        Me.TXT_PCK_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PCK_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_PCK_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PCK_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PCK_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PCK_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PCK_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PCK_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PCK_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PCK_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PCK_PERC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PCK_PERC.Properties.Mask.EditMask = "f2"
        Me.TXT_PCK_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PCK_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PCK_PERC.Size = New System.Drawing.Size(104, 24)
        Me.TXT_PCK_PERC.TabIndex = 7
        '
        'LabelControl48
        '
        Me.LabelControl48.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl48.Appearance.Options.UseFont = True
        Me.LabelControl48.Appearance.Options.UseTextOptions = True
        Me.LabelControl48.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl48.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl48.Location = New System.Drawing.Point(8, 277)
        Me.LabelControl48.Name = "LabelControl48"
        Me.LabelControl48.Size = New System.Drawing.Size(159, 16)
        Me.LabelControl48.TabIndex = 86
        Me.LabelControl48.Text = "Dhara:"
        '
        'TXT_DHARA
        '
        Me.TXT_DHARA.EditValue = "0.00"
        Me.TXT_DHARA.Location = New System.Drawing.Point(172, 274)
        Me.TXT_DHARA.Name = "TXT_DHARA"
        Me.TXT_DHARA.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DHARA.Properties.Appearance.Options.UseFont = True
        Me.TXT_DHARA.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DHARA.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DHARA.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DHARA.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DHARA.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DHARA.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DHARA.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DHARA.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DHARA.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DHARA.Properties.Mask.EditMask = "f2"
        Me.TXT_DHARA.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DHARA.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DHARA.Size = New System.Drawing.Size(104, 24)
        Me.TXT_DHARA.TabIndex = 9
        '
        'LabelControl47
        '
        Me.LabelControl47.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl47.Appearance.Options.UseFont = True
        Me.LabelControl47.Appearance.Options.UseTextOptions = True
        Me.LabelControl47.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl47.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl47.Location = New System.Drawing.Point(8, 225)
        Me.LabelControl47.Name = "LabelControl47"
        Me.LabelControl47.Size = New System.Drawing.Size(159, 17)
        Me.LabelControl47.TabIndex = 84
        Me.LabelControl47.Text = "Packing Amount:"
        '
        'TXT_PCK_AMT
        '
        Me.TXT_PCK_AMT.EditValue = "0.00"
        Me.TXT_PCK_AMT.EnterMoveNextControl = True
        Me.TXT_PCK_AMT.Location = New System.Drawing.Point(172, 222)
        Me.TXT_PCK_AMT.Name = "TXT_PCK_AMT"
        Me.TXT_PCK_AMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PCK_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_PCK_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PCK_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PCK_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PCK_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PCK_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PCK_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PCK_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PCK_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PCK_AMT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PCK_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_PCK_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PCK_AMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PCK_AMT.Size = New System.Drawing.Size(104, 24)
        Me.TXT_PCK_AMT.TabIndex = 6
        '
        'LabelControl44
        '
        Me.LabelControl44.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl44.Appearance.Options.UseFont = True
        Me.LabelControl44.Appearance.Options.UseTextOptions = True
        Me.LabelControl44.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl44.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl44.Location = New System.Drawing.Point(8, 199)
        Me.LabelControl44.Name = "LabelControl44"
        Me.LabelControl44.Size = New System.Drawing.Size(158, 17)
        Me.LabelControl44.TabIndex = 82
        Me.LabelControl44.Text = "RG Percentage Limit:"
        '
        'TXT_RG_PERC
        '
        Me.TXT_RG_PERC.EditValue = "0.00"
        Me.TXT_RG_PERC.EnterMoveNextControl = True
        Me.TXT_RG_PERC.Location = New System.Drawing.Point(172, 196)
        Me.TXT_RG_PERC.Name = "TXT_RG_PERC"
        Me.TXT_RG_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RG_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_RG_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RG_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RG_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RG_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RG_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RG_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RG_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RG_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RG_PERC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RG_PERC.Properties.Mask.EditMask = "f"
        Me.TXT_RG_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RG_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_RG_PERC.Size = New System.Drawing.Size(104, 24)
        Me.TXT_RG_PERC.TabIndex = 5
        '
        'CMB_COMM_MOD
        '
        Me.CMB_COMM_MOD.EditValue = ""
        Me.CMB_COMM_MOD.EnterMoveNextControl = True
        Me.CMB_COMM_MOD.Location = New System.Drawing.Point(583, 7)
        Me.CMB_COMM_MOD.Name = "CMB_COMM_MOD"
        Me.CMB_COMM_MOD.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMM_MOD.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMM_MOD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MOD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMM_MOD.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MOD.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMM_MOD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MOD.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMM_MOD.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MOD.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_COMM_MOD.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MOD.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_COMM_MOD.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MOD.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_COMM_MOD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MOD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMM_MOD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMM_MOD.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_COMM_MOD.Properties.ImmediatePopup = True
        Me.CMB_COMM_MOD.Properties.Items.AddRange(New Object() {"MONTHLY", "QUARTERLY", "HALF-YEARLY", "YEARLY", "NONE", "DAILY"})
        Me.CMB_COMM_MOD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMM_MOD.Size = New System.Drawing.Size(143, 24)
        Me.CMB_COMM_MOD.TabIndex = 21
        '
        'CHK_COMM_GST
        '
        Me.CHK_COMM_GST.EnterMoveNextControl = True
        Me.CHK_COMM_GST.Location = New System.Drawing.Point(732, 9)
        Me.CHK_COMM_GST.Name = "CHK_COMM_GST"
        Me.CHK_COMM_GST.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_COMM_GST.Properties.Appearance.Options.UseFont = True
        Me.CHK_COMM_GST.Properties.Caption = "Commission &including GST"
        Me.CHK_COMM_GST.Size = New System.Drawing.Size(245, 21)
        Me.CHK_COMM_GST.TabIndex = 22
        '
        'LabelControl38
        '
        Me.LabelControl38.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl38.Appearance.Options.UseFont = True
        Me.LabelControl38.Appearance.Options.UseTextOptions = True
        Me.LabelControl38.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl38.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl38.Location = New System.Drawing.Point(8, 173)
        Me.LabelControl38.Name = "LabelControl38"
        Me.LabelControl38.Size = New System.Drawing.Size(159, 16)
        Me.LabelControl38.TabIndex = 77
        Me.LabelControl38.Text = "Credit Limit:"
        '
        'TXT_CR_LIMIT
        '
        Me.TXT_CR_LIMIT.EditValue = "0.00"
        Me.TXT_CR_LIMIT.EnterMoveNextControl = True
        Me.TXT_CR_LIMIT.Location = New System.Drawing.Point(172, 170)
        Me.TXT_CR_LIMIT.Name = "TXT_CR_LIMIT"
        Me.TXT_CR_LIMIT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CR_LIMIT.Properties.Appearance.Options.UseFont = True
        Me.TXT_CR_LIMIT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CR_LIMIT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CR_LIMIT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CR_LIMIT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CR_LIMIT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CR_LIMIT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CR_LIMIT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CR_LIMIT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CR_LIMIT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CR_LIMIT.Properties.Mask.EditMask = "f"
        Me.TXT_CR_LIMIT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CR_LIMIT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CR_LIMIT.Size = New System.Drawing.Size(104, 24)
        Me.TXT_CR_LIMIT.TabIndex = 4
        '
        'CHK_FORCE_SMS
        '
        Me.CHK_FORCE_SMS.EnterMoveNextControl = True
        Me.CHK_FORCE_SMS.Location = New System.Drawing.Point(6, 143)
        Me.CHK_FORCE_SMS.Name = "CHK_FORCE_SMS"
        Me.CHK_FORCE_SMS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_FORCE_SMS.Properties.Appearance.Options.UseFont = True
        Me.CHK_FORCE_SMS.Properties.Caption = "Send &LR SMS, whether or not LR Number is present in Sales Invoice"
        Me.CHK_FORCE_SMS.Size = New System.Drawing.Size(453, 21)
        Me.CHK_FORCE_SMS.TabIndex = 3
        '
        'LabelControl45
        '
        Me.LabelControl45.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl45.Appearance.Options.UseFont = True
        Me.LabelControl45.Location = New System.Drawing.Point(6, 9)
        Me.LabelControl45.Name = "LabelControl45"
        Me.LabelControl45.Size = New System.Drawing.Size(121, 17)
        Me.LabelControl45.TabIndex = 45
        Me.LabelControl45.Text = "Residential Address:"
        '
        'CHK_MAIN_ADDRESS
        '
        Me.CHK_MAIN_ADDRESS.EnterMoveNextControl = True
        Me.CHK_MAIN_ADDRESS.Location = New System.Drawing.Point(135, 9)
        Me.CHK_MAIN_ADDRESS.Name = "CHK_MAIN_ADDRESS"
        Me.CHK_MAIN_ADDRESS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_MAIN_ADDRESS.Properties.Appearance.Options.UseFont = True
        Me.CHK_MAIN_ADDRESS.Properties.Caption = "Use &Main address as residential address"
        Me.CHK_MAIN_ADDRESS.Size = New System.Drawing.Size(303, 21)
        Me.CHK_MAIN_ADDRESS.TabIndex = 1
        '
        'TXT_RESIDI_ADD
        '
        Me.TXT_RESIDI_ADD.EditValue = ""
        Me.TXT_RESIDI_ADD.Location = New System.Drawing.Point(8, 30)
        Me.TXT_RESIDI_ADD.Name = "TXT_RESIDI_ADD"
        Me.TXT_RESIDI_ADD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RESIDI_ADD.Properties.Appearance.Options.UseFont = True
        Me.TXT_RESIDI_ADD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RESIDI_ADD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RESIDI_ADD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RESIDI_ADD.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RESIDI_ADD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RESIDI_ADD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RESIDI_ADD.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RESIDI_ADD.Properties.MaxLength = 10000
        Me.TXT_RESIDI_ADD.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TXT_RESIDI_ADD.Size = New System.Drawing.Size(451, 107)
        Me.TXT_RESIDI_ADD.TabIndex = 2
        '
        'TP_BROWSE
        '
        Me.TP_BROWSE.Controls.Add(Me.BTN_TRACE_RETURNS)
        Me.TP_BROWSE.Controls.Add(Me.GRD_CTRL)
        Me.TP_BROWSE.Controls.Add(Me.BTN_EDIT)
        Me.TP_BROWSE.Controls.Add(Me.BTN_DEL)
        Me.TP_BROWSE.Name = "TP_BROWSE"
        Me.TP_BROWSE.Size = New System.Drawing.Size(984, 472)
        Me.TP_BROWSE.Text = "Browse"
        '
        'BTN_TRACE_RETURNS
        '
        Me.BTN_TRACE_RETURNS.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_TRACE_RETURNS.Appearance.Options.UseFont = True
        Me.BTN_TRACE_RETURNS.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRACE_RETURNS.AppearanceDisabled.Options.UseFont = True
        Me.BTN_TRACE_RETURNS.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRACE_RETURNS.AppearanceHovered.Options.UseFont = True
        Me.BTN_TRACE_RETURNS.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRACE_RETURNS.AppearancePressed.Options.UseFont = True
        Me.BTN_TRACE_RETURNS.Location = New System.Drawing.Point(591, 432)
        Me.BTN_TRACE_RETURNS.Name = "BTN_TRACE_RETURNS"
        Me.BTN_TRACE_RETURNS.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_TRACE_RETURNS.Size = New System.Drawing.Size(150, 29)
        Me.BTN_TRACE_RETURNS.TabIndex = 4
        Me.BTN_TRACE_RETURNS.TabStop = False
        Me.BTN_TRACE_RETURNS.Text = "Track GST Returns [F5]"
        '
        'GRD_CTRL
        '
        Me.GRD_CTRL.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRD_CTRL.Location = New System.Drawing.Point(3, 3)
        Me.GRD_CTRL.MainView = Me.GRD_VIEW
        Me.GRD_CTRL.Name = "GRD_CTRL"
        Me.GRD_CTRL.Size = New System.Drawing.Size(974, 424)
        Me.GRD_CTRL.TabIndex = 1
        Me.GRD_CTRL.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GRD_VIEW})
        '
        'GRD_VIEW
        '
        Me.GRD_VIEW.GridControl = Me.GRD_CTRL
        Me.GRD_VIEW.Name = "GRD_VIEW"
        Me.GRD_VIEW.OptionsBehavior.CacheValuesOnRowUpdating = DevExpress.Data.CacheRowValuesMode.Disabled
        Me.GRD_VIEW.OptionsFind.AllowFindPanel = False
        Me.GRD_VIEW.OptionsFind.ShowClearButton = False
        Me.GRD_VIEW.OptionsFind.ShowCloseButton = False
        '
        'BTN_EDIT
        '
        Me.BTN_EDIT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_EDIT.Appearance.Options.UseFont = True
        Me.BTN_EDIT.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_EDIT.AppearanceDisabled.Options.UseFont = True
        Me.BTN_EDIT.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_EDIT.AppearanceHovered.Options.UseFont = True
        Me.BTN_EDIT.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_EDIT.AppearancePressed.Options.UseFont = True
        Me.BTN_EDIT.Location = New System.Drawing.Point(747, 432)
        Me.BTN_EDIT.Name = "BTN_EDIT"
        Me.BTN_EDIT.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_EDIT.Size = New System.Drawing.Size(112, 29)
        Me.BTN_EDIT.TabIndex = 2
        Me.BTN_EDIT.Text = "Open [Enter]"
        '
        'BTN_DEL
        '
        Me.BTN_DEL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DEL.Appearance.Options.UseFont = True
        Me.BTN_DEL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_DEL.AppearanceDisabled.Options.UseFont = True
        Me.BTN_DEL.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_DEL.AppearanceHovered.Options.UseFont = True
        Me.BTN_DEL.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_DEL.AppearancePressed.Options.UseFont = True
        Me.BTN_DEL.Location = New System.Drawing.Point(865, 432)
        Me.BTN_DEL.Name = "BTN_DEL"
        Me.BTN_DEL.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_DEL.Size = New System.Drawing.Size(112, 29)
        Me.BTN_DEL.TabIndex = 3
        Me.BTN_DEL.Text = "Delete [Ctrl+D]"
        '
        'TP_TRACKGST
        '
        Me.TP_TRACKGST.Controls.Add(Me.FLX_TCK_RETURN)
        Me.TP_TRACKGST.Controls.Add(Me.LNK_TRACK_ONLINE)
        Me.TP_TRACKGST.Controls.Add(Me.CMB_FYEARS)
        Me.TP_TRACKGST.Controls.Add(Me.LabelControl69)
        Me.TP_TRACKGST.Controls.Add(Me.LBL_TRK_NAME)
        Me.TP_TRACKGST.Controls.Add(Me.LabelControl72)
        Me.TP_TRACKGST.Controls.Add(Me.LBL_TRK_LNAME)
        Me.TP_TRACKGST.Controls.Add(Me.LabelControl70)
        Me.TP_TRACKGST.Controls.Add(Me.LBL_TRK_GSTIN)
        Me.TP_TRACKGST.Controls.Add(Me.LabelControl68)
        Me.TP_TRACKGST.Controls.Add(Me.BTN_TRACK_BACK)
        Me.TP_TRACKGST.Controls.Add(Me.PIC_TRACK_PROGRS)
        Me.TP_TRACKGST.Name = "TP_TRACKGST"
        Me.TP_TRACKGST.Size = New System.Drawing.Size(984, 472)
        Me.TP_TRACKGST.Text = "Track GST Returns"
        '
        'FLX_TCK_RETURN
        '
        Me.FLX_TCK_RETURN.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_TCK_RETURN.AutoSearchDelay = 2.0R
        Me.FLX_TCK_RETURN.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_TCK_RETURN.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_TCK_RETURN.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_TCK_RETURN.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_TCK_RETURN.Location = New System.Drawing.Point(3, 53)
        Me.FLX_TCK_RETURN.Name = "FLX_TCK_RETURN"
        Me.FLX_TCK_RETURN.Rows.DefaultSize = 22
        Me.FLX_TCK_RETURN.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_TCK_RETURN.ShowCellLabels = True
        Me.FLX_TCK_RETURN.Size = New System.Drawing.Size(974, 374)
        Me.FLX_TCK_RETURN.StyleInfo = resources.GetString("FLX_TCK_RETURN.StyleInfo")
        Me.FLX_TCK_RETURN.TabIndex = 9
        '
        'LNK_TRACK_ONLINE
        '
        Me.LNK_TRACK_ONLINE.EditValue = "Track Online [F11]"
        Me.LNK_TRACK_ONLINE.EnterMoveNextControl = True
        Me.LNK_TRACK_ONLINE.Location = New System.Drawing.Point(698, 29)
        Me.LNK_TRACK_ONLINE.Name = "LNK_TRACK_ONLINE"
        Me.LNK_TRACK_ONLINE.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LNK_TRACK_ONLINE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_TRACK_ONLINE.Properties.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LNK_TRACK_ONLINE.Properties.Appearance.Options.UseBackColor = True
        Me.LNK_TRACK_ONLINE.Properties.Appearance.Options.UseFont = True
        Me.LNK_TRACK_ONLINE.Properties.Appearance.Options.UseForeColor = True
        Me.LNK_TRACK_ONLINE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_TRACK_ONLINE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.LNK_TRACK_ONLINE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_TRACK_ONLINE.Properties.AppearanceFocused.Options.UseFont = True
        Me.LNK_TRACK_ONLINE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_TRACK_ONLINE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.LNK_TRACK_ONLINE.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LNK_TRACK_ONLINE.Size = New System.Drawing.Size(116, 22)
        Me.LNK_TRACK_ONLINE.TabIndex = 17
        Me.LNK_TRACK_ONLINE.TabStop = False
        '
        'CMB_FYEARS
        '
        Me.CMB_FYEARS.EditValue = ""
        Me.CMB_FYEARS.EnterMoveNextControl = True
        Me.CMB_FYEARS.Location = New System.Drawing.Point(556, 28)
        Me.CMB_FYEARS.Name = "CMB_FYEARS"
        Me.CMB_FYEARS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FYEARS.Properties.Appearance.Options.UseFont = True
        Me.CMB_FYEARS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FYEARS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_FYEARS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FYEARS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_FYEARS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FYEARS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_FYEARS.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FYEARS.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_FYEARS.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FYEARS.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_FYEARS.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FYEARS.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_FYEARS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FYEARS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_FYEARS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FYEARS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_FYEARS.Properties.ImmediatePopup = True
        Me.CMB_FYEARS.Size = New System.Drawing.Size(136, 24)
        Me.CMB_FYEARS.TabIndex = 16
        '
        'LabelControl69
        '
        Me.LabelControl69.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl69.Appearance.Options.UseFont = True
        Me.LabelControl69.Appearance.Options.UseTextOptions = True
        Me.LabelControl69.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl69.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl69.Location = New System.Drawing.Point(452, 31)
        Me.LabelControl69.Name = "LabelControl69"
        Me.LabelControl69.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl69.TabIndex = 12
        Me.LabelControl69.Text = "Financial Year:"
        '
        'LBL_TRK_NAME
        '
        Me.LBL_TRK_NAME.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_TRK_NAME.Appearance.Options.UseFont = True
        Me.LBL_TRK_NAME.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBL_TRK_NAME.Location = New System.Drawing.Point(556, 9)
        Me.LBL_TRK_NAME.Name = "LBL_TRK_NAME"
        Me.LBL_TRK_NAME.Size = New System.Drawing.Size(407, 16)
        Me.LBL_TRK_NAME.TabIndex = 11
        Me.LBL_TRK_NAME.Text = "#"
        '
        'LabelControl72
        '
        Me.LabelControl72.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl72.Appearance.Options.UseFont = True
        Me.LabelControl72.Appearance.Options.UseTextOptions = True
        Me.LabelControl72.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl72.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl72.Location = New System.Drawing.Point(452, 9)
        Me.LabelControl72.Name = "LabelControl72"
        Me.LabelControl72.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl72.TabIndex = 10
        Me.LabelControl72.Text = "Name:"
        '
        'LBL_TRK_LNAME
        '
        Me.LBL_TRK_LNAME.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_TRK_LNAME.Appearance.Options.UseFont = True
        Me.LBL_TRK_LNAME.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBL_TRK_LNAME.Location = New System.Drawing.Point(110, 31)
        Me.LBL_TRK_LNAME.Name = "LBL_TRK_LNAME"
        Me.LBL_TRK_LNAME.Size = New System.Drawing.Size(336, 16)
        Me.LBL_TRK_LNAME.TabIndex = 8
        Me.LBL_TRK_LNAME.Text = "#"
        '
        'LabelControl70
        '
        Me.LabelControl70.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl70.Appearance.Options.UseFont = True
        Me.LabelControl70.Appearance.Options.UseTextOptions = True
        Me.LabelControl70.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl70.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl70.Location = New System.Drawing.Point(6, 31)
        Me.LabelControl70.Name = "LabelControl70"
        Me.LabelControl70.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl70.TabIndex = 7
        Me.LabelControl70.Text = "Legal Name:"
        '
        'LBL_TRK_GSTIN
        '
        Me.LBL_TRK_GSTIN.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_TRK_GSTIN.Appearance.Options.UseFont = True
        Me.LBL_TRK_GSTIN.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBL_TRK_GSTIN.Location = New System.Drawing.Point(110, 9)
        Me.LBL_TRK_GSTIN.Name = "LBL_TRK_GSTIN"
        Me.LBL_TRK_GSTIN.Size = New System.Drawing.Size(235, 16)
        Me.LBL_TRK_GSTIN.TabIndex = 6
        Me.LBL_TRK_GSTIN.Text = "#"
        '
        'LabelControl68
        '
        Me.LabelControl68.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl68.Appearance.Options.UseFont = True
        Me.LabelControl68.Appearance.Options.UseTextOptions = True
        Me.LabelControl68.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl68.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl68.Location = New System.Drawing.Point(6, 9)
        Me.LabelControl68.Name = "LabelControl68"
        Me.LabelControl68.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl68.TabIndex = 5
        Me.LabelControl68.Text = "GSTIN:"
        '
        'BTN_TRACK_BACK
        '
        Me.BTN_TRACK_BACK.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRACK_BACK.Appearance.Options.UseFont = True
        Me.BTN_TRACK_BACK.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRACK_BACK.AppearanceDisabled.Options.UseFont = True
        Me.BTN_TRACK_BACK.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRACK_BACK.AppearanceHovered.Options.UseFont = True
        Me.BTN_TRACK_BACK.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRACK_BACK.AppearancePressed.Options.UseFont = True
        Me.BTN_TRACK_BACK.Location = New System.Drawing.Point(865, 432)
        Me.BTN_TRACK_BACK.Name = "BTN_TRACK_BACK"
        Me.BTN_TRACK_BACK.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_TRACK_BACK.Size = New System.Drawing.Size(112, 29)
        Me.BTN_TRACK_BACK.TabIndex = 4
        Me.BTN_TRACK_BACK.Text = "Back [Esc]"
        '
        'PIC_TRACK_PROGRS
        '
        Me.PIC_TRACK_PROGRS.Image = My.Resources.Resources.Progress_1
        Me.PIC_TRACK_PROGRS.Location = New System.Drawing.Point(819, 21)
        Me.PIC_TRACK_PROGRS.Name = "PIC_TRACK_PROGRS"
        Me.PIC_TRACK_PROGRS.Size = New System.Drawing.Size(53, 37)
        Me.PIC_TRACK_PROGRS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PIC_TRACK_PROGRS.TabIndex = 18
        Me.PIC_TRACK_PROGRS.TabStop = False
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
    End Sub
End Class
