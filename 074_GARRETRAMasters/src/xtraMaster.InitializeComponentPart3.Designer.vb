Partial Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        '
        'TXT_DIS_PERC
        '
        Me.TXT_DIS_PERC.Location = New System.Drawing.Point(910, 162)
        Me.TXT_DIS_PERC.Name = "TXT_DIS_PERC"
        Me.TXT_DIS_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DIS_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_DIS_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DIS_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DIS_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DIS_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DIS_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DIS_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DIS_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DIS_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DIS_PERC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DIS_PERC.Properties.Mask.EditMask = "f"
        Me.TXT_DIS_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DIS_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DIS_PERC.Size = New System.Drawing.Size(62, 24)
        Me.TXT_DIS_PERC.TabIndex = 40
        '
        'LabelControl31
        '
        Me.LabelControl31.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl31.Appearance.Options.UseFont = True
        Me.LabelControl31.Appearance.Options.UseTextOptions = True
        Me.LabelControl31.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl31.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl31.Location = New System.Drawing.Point(834, 165)
        Me.LabelControl31.Name = "LabelControl31"
        Me.LabelControl31.Size = New System.Drawing.Size(73, 16)
        Me.LabelControl31.TabIndex = 70
        Me.LabelControl31.Text = "Discount %:"
        '
        'TXT_TDS_PERC
        '
        Me.TXT_TDS_PERC.EditValue = "0.00"
        Me.TXT_TDS_PERC.EnterMoveNextControl = True
        Me.TXT_TDS_PERC.Location = New System.Drawing.Point(754, 162)
        Me.TXT_TDS_PERC.Name = "TXT_TDS_PERC"
        Me.TXT_TDS_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TDS_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_TDS_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TDS_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TDS_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TDS_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TDS_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TDS_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TDS_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TDS_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TDS_PERC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_TDS_PERC.Properties.Mask.EditMask = "f"
        Me.TXT_TDS_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_TDS_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_TDS_PERC.Size = New System.Drawing.Size(67, 24)
        Me.TXT_TDS_PERC.TabIndex = 39
        '
        'LabelControl30
        '
        Me.LabelControl30.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl30.Appearance.Options.UseFont = True
        Me.LabelControl30.Appearance.Options.UseTextOptions = True
        Me.LabelControl30.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl30.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl30.Location = New System.Drawing.Point(659, 165)
        Me.LabelControl30.Name = "LabelControl30"
        Me.LabelControl30.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl30.TabIndex = 68
        Me.LabelControl30.Text = "TDS %:"
        '
        'TXT_CTIN
        '
        Me.TXT_CTIN.EditValue = ""
        Me.TXT_CTIN.EnterMoveNextControl = True
        Me.TXT_CTIN.Location = New System.Drawing.Point(754, 136)
        Me.TXT_CTIN.Name = "TXT_CTIN"
        Me.TXT_CTIN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CTIN.Properties.Appearance.Options.UseFont = True
        Me.TXT_CTIN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CTIN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CTIN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CTIN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CTIN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CTIN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CTIN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CTIN.Properties.MaxLength = 60
        Me.TXT_CTIN.Size = New System.Drawing.Size(218, 24)
        Me.TXT_CTIN.TabIndex = 38
        '
        'LabelControl29
        '
        Me.LabelControl29.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl29.Appearance.Options.UseFont = True
        Me.LabelControl29.Appearance.Options.UseTextOptions = True
        Me.LabelControl29.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl29.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl29.Location = New System.Drawing.Point(659, 139)
        Me.LabelControl29.Name = "LabelControl29"
        Me.LabelControl29.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl29.TabIndex = 66
        Me.LabelControl29.Text = "CIN/Cent. TIN:"
        '
        'TXT_STIN
        '
        Me.TXT_STIN.EditValue = ""
        Me.TXT_STIN.EnterMoveNextControl = True
        Me.TXT_STIN.Location = New System.Drawing.Point(754, 110)
        Me.TXT_STIN.Name = "TXT_STIN"
        Me.TXT_STIN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STIN.Properties.Appearance.Options.UseFont = True
        Me.TXT_STIN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STIN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_STIN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STIN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_STIN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STIN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_STIN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_STIN.Properties.MaxLength = 60
        Me.TXT_STIN.Size = New System.Drawing.Size(218, 24)
        Me.TXT_STIN.TabIndex = 37
        '
        'LabelControl28
        '
        Me.LabelControl28.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl28.Appearance.Options.UseFont = True
        Me.LabelControl28.Appearance.Options.UseTextOptions = True
        Me.LabelControl28.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl28.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl28.Location = New System.Drawing.Point(659, 113)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl28.TabIndex = 64
        Me.LabelControl28.Text = "State TIN:"
        '
        'TXT_TAN
        '
        Me.TXT_TAN.EditValue = ""
        Me.TXT_TAN.EnterMoveNextControl = True
        Me.TXT_TAN.Location = New System.Drawing.Point(754, 84)
        Me.TXT_TAN.Name = "TXT_TAN"
        Me.TXT_TAN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TAN.Properties.Appearance.Options.UseFont = True
        Me.TXT_TAN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TAN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TAN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TAN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TAN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TAN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TAN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_TAN.Properties.MaxLength = 15
        Me.TXT_TAN.Size = New System.Drawing.Size(218, 24)
        Me.TXT_TAN.TabIndex = 36
        '
        'LabelControl27
        '
        Me.LabelControl27.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl27.Appearance.Options.UseFont = True
        Me.LabelControl27.Appearance.Options.UseTextOptions = True
        Me.LabelControl27.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl27.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl27.Location = New System.Drawing.Point(659, 87)
        Me.LabelControl27.Name = "LabelControl27"
        Me.LabelControl27.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl27.TabIndex = 62
        Me.LabelControl27.Text = "TAN:"
        '
        'TXT_PAN
        '
        Me.TXT_PAN.EditValue = ""
        Me.TXT_PAN.EnterMoveNextControl = True
        Me.TXT_PAN.Location = New System.Drawing.Point(754, 58)
        Me.TXT_PAN.Name = "TXT_PAN"
        Me.TXT_PAN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PAN.Properties.Appearance.Options.UseFont = True
        Me.TXT_PAN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PAN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PAN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PAN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PAN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PAN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PAN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PAN.Properties.MaxLength = 15
        Me.TXT_PAN.Size = New System.Drawing.Size(218, 24)
        Me.TXT_PAN.TabIndex = 35
        '
        'LabelControl26
        '
        Me.LabelControl26.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl26.Appearance.Options.UseFont = True
        Me.LabelControl26.Appearance.Options.UseTextOptions = True
        Me.LabelControl26.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl26.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl26.Location = New System.Drawing.Point(659, 61)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl26.TabIndex = 60
        Me.LabelControl26.Text = "PAN:"
        '
        'CMB_AC_TYPES
        '
        Me.CMB_AC_TYPES.EditValue = ""
        Me.CMB_AC_TYPES.EnterMoveNextControl = True
        Me.CMB_AC_TYPES.Location = New System.Drawing.Point(754, 32)
        Me.CMB_AC_TYPES.Name = "CMB_AC_TYPES"
        Me.CMB_AC_TYPES.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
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
        Me.CMB_AC_TYPES.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_AC_TYPES.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_AC_TYPES.Size = New System.Drawing.Size(115, 24)
        Me.CMB_AC_TYPES.TabIndex = 33
        '
        'LabelControl25
        '
        Me.LabelControl25.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl25.Appearance.Options.UseFont = True
        Me.LabelControl25.Appearance.Options.UseTextOptions = True
        Me.LabelControl25.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl25.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl25.Location = New System.Drawing.Point(653, 35)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl25.TabIndex = 58
        Me.LabelControl25.Text = "Account Type:"
        '
        'TXT_RMK_TERMS
        '
        Me.TXT_RMK_TERMS.EditValue = ""
        Me.TXT_RMK_TERMS.EnterMoveNextControl = True
        Me.TXT_RMK_TERMS.Location = New System.Drawing.Point(108, 422)
        Me.TXT_RMK_TERMS.Name = "TXT_RMK_TERMS"
        Me.TXT_RMK_TERMS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RMK_TERMS.Properties.Appearance.Options.UseFont = True
        Me.TXT_RMK_TERMS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RMK_TERMS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RMK_TERMS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RMK_TERMS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RMK_TERMS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RMK_TERMS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RMK_TERMS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RMK_TERMS.Properties.MaxLength = 500
        Me.TXT_RMK_TERMS.Size = New System.Drawing.Size(233, 24)
        Me.TXT_RMK_TERMS.TabIndex = 31
        '
        'LabelControl24
        '
        Me.LabelControl24.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl24.Appearance.Options.UseFont = True
        Me.LabelControl24.Appearance.Options.UseTextOptions = True
        Me.LabelControl24.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl24.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl24.Location = New System.Drawing.Point(2, 425)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(102, 16)
        Me.LabelControl24.TabIndex = 56
        Me.LabelControl24.Text = "Remarks/Terms:"
        '
        'LabelControl23
        '
        Me.LabelControl23.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl23.Appearance.Options.UseFont = True
        Me.LabelControl23.Appearance.Options.UseTextOptions = True
        Me.LabelControl23.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl23.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl23.Location = New System.Drawing.Point(2, 399)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(102, 16)
        Me.LabelControl23.TabIndex = 54
        Me.LabelControl23.Text = "Reference/Item:"
        '
        'LabelControl22
        '
        Me.LabelControl22.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl22.Appearance.Options.UseFont = True
        Me.LabelControl22.Appearance.Options.UseTextOptions = True
        Me.LabelControl22.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl22.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl22.Location = New System.Drawing.Point(377, 373)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(72, 16)
        Me.LabelControl22.TabIndex = 53
        Me.LabelControl22.Text = "Status:"
        '
        'CMB_STATUS
        '
        Me.CMB_STATUS.EditValue = ""
        Me.CMB_STATUS.EnterMoveNextControl = True
        Me.CMB_STATUS.Location = New System.Drawing.Point(455, 370)
        Me.CMB_STATUS.Name = "CMB_STATUS"
        Me.CMB_STATUS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATUS.Properties.Appearance.Options.UseFont = True
        Me.CMB_STATUS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATUS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_STATUS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATUS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_STATUS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATUS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_STATUS.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATUS.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_STATUS.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATUS.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_STATUS.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATUS.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_STATUS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATUS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_STATUS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STATUS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_STATUS.Properties.ImmediatePopup = True
        Me.CMB_STATUS.Properties.Items.AddRange(New Object() {"NORMAL", "VERY GOOD", "GOOD", "BAD", "DEFAULTER", "SEMI", "VERY URGENT", "URGENT"})
        Me.CMB_STATUS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_STATUS.Size = New System.Drawing.Size(194, 24)
        Me.CMB_STATUS.TabIndex = 28
        '
        'TXT_ADHAR
        '
        Me.TXT_ADHAR.EditValue = ""
        Me.TXT_ADHAR.EnterMoveNextControl = True
        Me.TXT_ADHAR.Location = New System.Drawing.Point(455, 318)
        Me.TXT_ADHAR.Name = "TXT_ADHAR"
        Me.TXT_ADHAR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ADHAR.Properties.Appearance.Options.UseFont = True
        Me.TXT_ADHAR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ADHAR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ADHAR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ADHAR.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ADHAR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ADHAR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ADHAR.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ADHAR.Properties.MaxLength = 16
        Me.TXT_ADHAR.Size = New System.Drawing.Size(194, 24)
        Me.TXT_ADHAR.TabIndex = 24
        '
        'LabelControl21
        '
        Me.LabelControl21.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl21.Appearance.Options.UseFont = True
        Me.LabelControl21.Appearance.Options.UseTextOptions = True
        Me.LabelControl21.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl21.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl21.Location = New System.Drawing.Point(377, 321)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(72, 16)
        Me.LabelControl21.TabIndex = 50
        Me.LabelControl21.Text = "Aadhaar:"
        '
        'TXT_EMAIL
        '
        Me.TXT_EMAIL.EditValue = ""
        Me.TXT_EMAIL.EnterMoveNextControl = True
        Me.TXT_EMAIL.Location = New System.Drawing.Point(108, 370)
        Me.TXT_EMAIL.Name = "TXT_EMAIL"
        Me.TXT_EMAIL.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.Appearance.Options.UseFont = True
        Me.TXT_EMAIL.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_EMAIL.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_EMAIL.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_EMAIL.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TXT_EMAIL.Properties.MaxLength = 50
        Me.TXT_EMAIL.Size = New System.Drawing.Size(233, 24)
        Me.TXT_EMAIL.TabIndex = 27
        '
        'LabelControl20
        '
        Me.LabelControl20.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl20.Appearance.Options.UseFont = True
        Me.LabelControl20.Appearance.Options.UseTextOptions = True
        Me.LabelControl20.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl20.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl20.Location = New System.Drawing.Point(6, 373)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl20.TabIndex = 48
        Me.LabelControl20.Text = "e-Mail:"
        '
        'TXT_PHONE
        '
        Me.TXT_PHONE.EditValue = ""
        Me.TXT_PHONE.EnterMoveNextControl = True
        Me.TXT_PHONE.Location = New System.Drawing.Point(455, 344)
        Me.TXT_PHONE.Name = "TXT_PHONE"
        Me.TXT_PHONE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PHONE.Properties.Appearance.Options.UseFont = True
        Me.TXT_PHONE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PHONE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PHONE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PHONE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PHONE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PHONE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PHONE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PHONE.Properties.MaxLength = 50
        Me.TXT_PHONE.Size = New System.Drawing.Size(194, 24)
        Me.TXT_PHONE.TabIndex = 26
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl19.Appearance.Options.UseFont = True
        Me.LabelControl19.Appearance.Options.UseTextOptions = True
        Me.LabelControl19.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl19.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl19.Location = New System.Drawing.Point(371, 347)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(78, 16)
        Me.LabelControl19.TabIndex = 46
        Me.LabelControl19.Text = "Phone:"
        '
        'TXT_MOBILE
        '
        Me.TXT_MOBILE.EditValue = ""
        Me.TXT_MOBILE.EnterMoveNextControl = True
        Me.TXT_MOBILE.Location = New System.Drawing.Point(108, 344)
        Me.TXT_MOBILE.Name = "TXT_MOBILE"
        Me.TXT_MOBILE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MOBILE.Properties.Appearance.Options.UseFont = True
        Me.TXT_MOBILE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MOBILE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_MOBILE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MOBILE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_MOBILE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MOBILE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_MOBILE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_MOBILE.Properties.MaxLength = 50
        Me.TXT_MOBILE.Size = New System.Drawing.Size(233, 24)
        Me.TXT_MOBILE.TabIndex = 25
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl18.Appearance.Options.UseFont = True
        Me.LabelControl18.Appearance.Options.UseTextOptions = True
        Me.LabelControl18.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl18.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl18.Location = New System.Drawing.Point(5, 347)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(99, 16)
        Me.LabelControl18.TabIndex = 44
        Me.LabelControl18.Text = "Mobile:"
        '
        'CMB_AREA
        '
        Me.CMB_AREA.EditValue = ""
        Me.CMB_AREA.Location = New System.Drawing.Point(754, 370)
        Me.CMB_AREA.Name = "CMB_AREA"
        Me.CMB_AREA.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AREA.Properties.Appearance.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AREA.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AREA.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AREA.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AREA.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AREA.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AREA.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AREA.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_AREA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_AREA.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_AREA.Properties.ImmediatePopup = True
        Me.CMB_AREA.Properties.MaxLength = 35
        Me.CMB_AREA.Size = New System.Drawing.Size(218, 24)
        Me.CMB_AREA.TabIndex = 50
        '
        'LabelControl17
        '
        Me.LabelControl17.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl17.Appearance.Options.UseFont = True
        Me.LabelControl17.Appearance.Options.UseTextOptions = True
        Me.LabelControl17.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl17.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl17.Location = New System.Drawing.Point(715, 373)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(36, 16)
        Me.LabelControl17.TabIndex = 42
        Me.LabelControl17.Text = "Area:"
        '
        'TXT_PERSON
        '
        Me.TXT_PERSON.EditValue = ""
        Me.TXT_PERSON.EnterMoveNextControl = True
        Me.TXT_PERSON.Location = New System.Drawing.Point(455, 396)
        Me.TXT_PERSON.Name = "TXT_PERSON"
        Me.TXT_PERSON.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PERSON.Properties.Appearance.Options.UseFont = True
        Me.TXT_PERSON.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PERSON.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PERSON.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PERSON.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PERSON.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PERSON.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PERSON.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PERSON.Properties.MaxLength = 35
        Me.TXT_PERSON.Size = New System.Drawing.Size(194, 24)
        Me.TXT_PERSON.TabIndex = 30
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl16.Appearance.Options.UseFont = True
        Me.LabelControl16.Appearance.Options.UseTextOptions = True
        Me.LabelControl16.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl16.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl16.Location = New System.Drawing.Point(351, 399)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl16.TabIndex = 40
        Me.LabelControl16.Text = "Contact Person:"
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl15.Appearance.Options.UseFont = True
        Me.LabelControl15.Appearance.Options.UseTextOptions = True
        Me.LabelControl15.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl15.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl15.Location = New System.Drawing.Point(6, 295)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl15.TabIndex = 38
        Me.LabelControl15.Text = "Company:"
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EditValue = ""
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(108, 292)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_COMPANY.Properties.ImmediatePopup = True
        Me.CMB_COMPANY.Size = New System.Drawing.Size(233, 24)
        Me.CMB_COMPANY.TabIndex = 22
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl14.Appearance.Options.UseFont = True
        Me.LabelControl14.Appearance.Options.UseTextOptions = True
        Me.LabelControl14.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl14.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl14.Location = New System.Drawing.Point(6, 269)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl14.TabIndex = 35
        Me.LabelControl14.Text = "Transport:"
        '
        'CMB_TRANSPO
        '
        Me.CMB_TRANSPO.EditValue = ""
        Me.CMB_TRANSPO.EnterMoveNextControl = True
        Me.CMB_TRANSPO.Location = New System.Drawing.Point(108, 266)
        Me.CMB_TRANSPO.Name = "CMB_TRANSPO"
        Me.CMB_TRANSPO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANSPO.Properties.Appearance.Options.UseFont = True
    End Sub
End Class
