Partial Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        '
        'TXT_FLD_RATE
        '
        Me.TXT_FLD_RATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_FLD_RATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FLD_RATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_FLD_RATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FLD_RATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_FLD_RATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FLD_RATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_FLD_RATE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_FLD_RATE.Properties.Mask.EditMask = "f"
        Me.TXT_FLD_RATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_FLD_RATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_FLD_RATE.Size = New System.Drawing.Size(62, 24)
        Me.TXT_FLD_RATE.TabIndex = 18
        '
        'LabelControl75
        '
        Me.LabelControl75.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl75.Appearance.Options.UseFont = True
        Me.LabelControl75.Appearance.Options.UseTextOptions = True
        Me.LabelControl75.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl75.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl75.Location = New System.Drawing.Point(282, 225)
        Me.LabelControl75.Name = "LabelControl75"
        Me.LabelControl75.Size = New System.Drawing.Size(113, 16)
        Me.LabelControl75.TabIndex = 129
        Me.LabelControl75.Text = "Fold Rate:"
        '
        'TXT_SP_DISC
        '
        Me.TXT_SP_DISC.EditValue = "0.00"
        Me.TXT_SP_DISC.EnterMoveNextControl = True
        Me.TXT_SP_DISC.Location = New System.Drawing.Point(397, 196)
        Me.TXT_SP_DISC.Name = "TXT_SP_DISC"
        Me.TXT_SP_DISC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SP_DISC.Properties.Appearance.Options.UseFont = True
        Me.TXT_SP_DISC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SP_DISC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SP_DISC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SP_DISC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SP_DISC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SP_DISC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SP_DISC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SP_DISC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SP_DISC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SP_DISC.Properties.Mask.EditMask = "f"
        Me.TXT_SP_DISC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SP_DISC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_SP_DISC.Size = New System.Drawing.Size(62, 24)
        Me.TXT_SP_DISC.TabIndex = 17
        '
        'LabelControl73
        '
        Me.LabelControl73.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl73.Appearance.Options.UseFont = True
        Me.LabelControl73.Appearance.Options.UseTextOptions = True
        Me.LabelControl73.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl73.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl73.Location = New System.Drawing.Point(278, 199)
        Me.LabelControl73.Name = "LabelControl73"
        Me.LabelControl73.Size = New System.Drawing.Size(117, 16)
        Me.LabelControl73.TabIndex = 126
        Me.LabelControl73.Text = "Special Discount %:"
        '
        'TXT_RD_AMT
        '
        Me.TXT_RD_AMT.EditValue = "0.00"
        Me.TXT_RD_AMT.EnterMoveNextControl = True
        Me.TXT_RD_AMT.Location = New System.Drawing.Point(397, 170)
        Me.TXT_RD_AMT.Name = "TXT_RD_AMT"
        Me.TXT_RD_AMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RD_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_RD_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RD_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RD_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RD_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RD_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RD_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RD_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RD_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RD_AMT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RD_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_RD_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RD_AMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_RD_AMT.Size = New System.Drawing.Size(62, 24)
        Me.TXT_RD_AMT.TabIndex = 16
        '
        'LabelControl71
        '
        Me.LabelControl71.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl71.Appearance.Options.UseFont = True
        Me.LabelControl71.Appearance.Options.UseTextOptions = True
        Me.LabelControl71.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl71.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl71.Location = New System.Drawing.Point(280, 173)
        Me.LabelControl71.Name = "LabelControl71"
        Me.LabelControl71.Size = New System.Drawing.Size(115, 16)
        Me.LabelControl71.TabIndex = 124
        Me.LabelControl71.Text = "RD Amount:"
        '
        'LabelControl84
        '
        Me.LabelControl84.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl84.Appearance.Options.UseFont = True
        Me.LabelControl84.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl84.Location = New System.Drawing.Point(717, 296)
        Me.LabelControl84.Name = "LabelControl84"
        Me.LabelControl84.Size = New System.Drawing.Size(238, 16)
        Me.LabelControl84.TabIndex = 122
        Me.LabelControl84.Text = "as default party account"
        '
        'LabelControl67
        '
        Me.LabelControl67.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl67.Appearance.Options.UseFont = True
        Me.LabelControl67.Appearance.Options.UseTextOptions = True
        Me.LabelControl67.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl67.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl67.Location = New System.Drawing.Point(717, 192)
        Me.LabelControl67.Name = "LabelControl67"
        Me.LabelControl67.Size = New System.Drawing.Size(79, 16)
        Me.LabelControl67.TabIndex = 122
        Me.LabelControl67.Text = "Account No.:"
        '
        'TXT_ACNO02
        '
        Me.TXT_ACNO02.EditValue = ""
        Me.TXT_ACNO02.EnterMoveNextControl = True
        Me.TXT_ACNO02.Location = New System.Drawing.Point(802, 189)
        Me.TXT_ACNO02.Name = "TXT_ACNO02"
        Me.TXT_ACNO02.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ACNO02.Properties.Appearance.Options.UseFont = True
        Me.TXT_ACNO02.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACNO02.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ACNO02.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACNO02.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ACNO02.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACNO02.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ACNO02.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ACNO02.Properties.MaxLength = 19
        Me.TXT_ACNO02.Size = New System.Drawing.Size(170, 24)
        Me.TXT_ACNO02.TabIndex = 32
        '
        'LabelControl66
        '
        Me.LabelControl66.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl66.Appearance.Options.UseFont = True
        Me.LabelControl66.Appearance.Options.UseTextOptions = True
        Me.LabelControl66.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl66.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl66.Location = New System.Drawing.Point(465, 192)
        Me.LabelControl66.Name = "LabelControl66"
        Me.LabelControl66.Size = New System.Drawing.Size(112, 16)
        Me.LabelControl66.TabIndex = 120
        Me.LabelControl66.Text = "IFSC 02:"
        '
        'TXT_IFSC02
        '
        Me.TXT_IFSC02.EditValue = ""
        Me.TXT_IFSC02.EnterMoveNextControl = True
        Me.TXT_IFSC02.Location = New System.Drawing.Point(583, 189)
        Me.TXT_IFSC02.Name = "TXT_IFSC02"
        Me.TXT_IFSC02.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_IFSC02.Properties.Appearance.Options.UseFont = True
        Me.TXT_IFSC02.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_IFSC02.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_IFSC02.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_IFSC02.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_IFSC02.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_IFSC02.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_IFSC02.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_IFSC02.Properties.MaxLength = 12
        Me.TXT_IFSC02.Size = New System.Drawing.Size(128, 24)
        Me.TXT_IFSC02.TabIndex = 31
        '
        'LabelControl65
        '
        Me.LabelControl65.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl65.Appearance.Options.UseFont = True
        Me.LabelControl65.Appearance.Options.UseTextOptions = True
        Me.LabelControl65.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl65.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl65.Location = New System.Drawing.Point(465, 166)
        Me.LabelControl65.Name = "LabelControl65"
        Me.LabelControl65.Size = New System.Drawing.Size(112, 16)
        Me.LabelControl65.TabIndex = 118
        Me.LabelControl65.Text = "Bank 02:"
        '
        'TXT_BANK02
        '
        Me.TXT_BANK02.EditValue = ""
        Me.TXT_BANK02.EnterMoveNextControl = True
        Me.TXT_BANK02.Location = New System.Drawing.Point(583, 163)
        Me.TXT_BANK02.Name = "TXT_BANK02"
        Me.TXT_BANK02.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BANK02.Properties.Appearance.Options.UseFont = True
        Me.TXT_BANK02.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BANK02.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BANK02.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BANK02.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BANK02.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BANK02.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BANK02.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BANK02.Properties.MaxLength = 40
        Me.TXT_BANK02.Size = New System.Drawing.Size(389, 24)
        Me.TXT_BANK02.TabIndex = 30
        '
        'LabelControl64
        '
        Me.LabelControl64.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl64.Appearance.Options.UseFont = True
        Me.LabelControl64.Appearance.Options.UseTextOptions = True
        Me.LabelControl64.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl64.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl64.Location = New System.Drawing.Point(717, 140)
        Me.LabelControl64.Name = "LabelControl64"
        Me.LabelControl64.Size = New System.Drawing.Size(79, 16)
        Me.LabelControl64.TabIndex = 116
        Me.LabelControl64.Text = "Account No.:"
        '
        'TXT_ACNO01
        '
        Me.TXT_ACNO01.EditValue = ""
        Me.TXT_ACNO01.EnterMoveNextControl = True
        Me.TXT_ACNO01.Location = New System.Drawing.Point(802, 137)
        Me.TXT_ACNO01.Name = "TXT_ACNO01"
        Me.TXT_ACNO01.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ACNO01.Properties.Appearance.Options.UseFont = True
        Me.TXT_ACNO01.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACNO01.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ACNO01.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACNO01.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ACNO01.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACNO01.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ACNO01.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ACNO01.Properties.MaxLength = 19
        Me.TXT_ACNO01.Size = New System.Drawing.Size(170, 24)
        Me.TXT_ACNO01.TabIndex = 29
        '
        'LabelControl63
        '
        Me.LabelControl63.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl63.Appearance.Options.UseFont = True
        Me.LabelControl63.Appearance.Options.UseTextOptions = True
        Me.LabelControl63.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl63.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl63.Location = New System.Drawing.Point(465, 140)
        Me.LabelControl63.Name = "LabelControl63"
        Me.LabelControl63.Size = New System.Drawing.Size(112, 16)
        Me.LabelControl63.TabIndex = 114
        Me.LabelControl63.Text = "IFSC 01:"
        '
        'TXT_IFSC01
        '
        Me.TXT_IFSC01.EditValue = ""
        Me.TXT_IFSC01.EnterMoveNextControl = True
        Me.TXT_IFSC01.Location = New System.Drawing.Point(583, 137)
        Me.TXT_IFSC01.Name = "TXT_IFSC01"
        Me.TXT_IFSC01.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_IFSC01.Properties.Appearance.Options.UseFont = True
        Me.TXT_IFSC01.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_IFSC01.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_IFSC01.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_IFSC01.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_IFSC01.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_IFSC01.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_IFSC01.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_IFSC01.Properties.MaxLength = 12
        Me.TXT_IFSC01.Size = New System.Drawing.Size(128, 24)
        Me.TXT_IFSC01.TabIndex = 28
        '
        'LabelControl62
        '
        Me.LabelControl62.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl62.Appearance.Options.UseFont = True
        Me.LabelControl62.Appearance.Options.UseTextOptions = True
        Me.LabelControl62.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl62.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl62.Location = New System.Drawing.Point(465, 114)
        Me.LabelControl62.Name = "LabelControl62"
        Me.LabelControl62.Size = New System.Drawing.Size(112, 16)
        Me.LabelControl62.TabIndex = 112
        Me.LabelControl62.Text = "Bank 01:"
        '
        'TXT_BANK01
        '
        Me.TXT_BANK01.EditValue = ""
        Me.TXT_BANK01.EnterMoveNextControl = True
        Me.TXT_BANK01.Location = New System.Drawing.Point(583, 111)
        Me.TXT_BANK01.Name = "TXT_BANK01"
        Me.TXT_BANK01.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BANK01.Properties.Appearance.Options.UseFont = True
        Me.TXT_BANK01.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BANK01.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BANK01.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BANK01.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BANK01.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BANK01.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BANK01.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BANK01.Properties.MaxLength = 40
        Me.TXT_BANK01.Size = New System.Drawing.Size(389, 24)
        Me.TXT_BANK01.TabIndex = 27
        '
        'LabelControl61
        '
        Me.LabelControl61.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl61.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl61.Appearance.Options.UseFont = True
        Me.LabelControl61.Appearance.Options.UseForeColor = True
        Me.LabelControl61.Location = New System.Drawing.Point(518, 450)
        Me.LabelControl61.Name = "LabelControl61"
        Me.LabelControl61.Size = New System.Drawing.Size(286, 15)
        Me.LabelControl61.TabIndex = 110
        Me.LabelControl61.Text = "*** Multiple Values Enabled by Application Config [F7]"
        '
        'CHK_LOCK_AC
        '
        Me.CHK_LOCK_AC.EnterMoveNextControl = True
        Me.CHK_LOCK_AC.Location = New System.Drawing.Point(583, 87)
        Me.CHK_LOCK_AC.Name = "CHK_LOCK_AC"
        Me.CHK_LOCK_AC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_LOCK_AC.Properties.Appearance.Options.UseFont = True
        Me.CHK_LOCK_AC.Properties.Caption = "&Lock this account (Authentication required)"
        Me.CHK_LOCK_AC.Size = New System.Drawing.Size(299, 21)
        Me.CHK_LOCK_AC.TabIndex = 26
        '
        'LabelControl59
        '
        Me.LabelControl59.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl59.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl59.Appearance.Options.UseFont = True
        Me.LabelControl59.Appearance.Options.UseForeColor = True
        Me.LabelControl59.Location = New System.Drawing.Point(247, 450)
        Me.LabelControl59.Name = "LabelControl59"
        Me.LabelControl59.Size = New System.Drawing.Size(237, 15)
        Me.LabelControl59.TabIndex = 107
        Me.LabelControl59.Text = "** For windows based stock report (Optional)"
        '
        'LabelControl58
        '
        Me.LabelControl58.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl58.Appearance.Options.UseFont = True
        Me.LabelControl58.Appearance.Options.UseTextOptions = True
        Me.LabelControl58.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl58.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl58.Location = New System.Drawing.Point(465, 62)
        Me.LabelControl58.Name = "LabelControl58"
        Me.LabelControl58.Size = New System.Drawing.Size(112, 16)
        Me.LabelControl58.TabIndex = 106
        Me.LabelControl58.Text = "Name:"
        '
        'TXT_LIMT_NAME
        '
        Me.TXT_LIMT_NAME.EditValue = ""
        Me.TXT_LIMT_NAME.EnterMoveNextControl = True
        Me.TXT_LIMT_NAME.Location = New System.Drawing.Point(583, 59)
        Me.TXT_LIMT_NAME.Name = "TXT_LIMT_NAME"
        Me.TXT_LIMT_NAME.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_LIMT_NAME.Properties.Appearance.Options.UseFont = True
        Me.TXT_LIMT_NAME.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LIMT_NAME.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_LIMT_NAME.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LIMT_NAME.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_LIMT_NAME.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LIMT_NAME.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_LIMT_NAME.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_LIMT_NAME.Properties.MaxLength = 50
        Me.TXT_LIMT_NAME.Size = New System.Drawing.Size(389, 24)
        Me.TXT_LIMT_NAME.TabIndex = 25
        '
        'TXT_LIMT_DT
        '
        Me.TXT_LIMT_DT.AllowSpinLoop = False
        Me.TXT_LIMT_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_LIMT_DT.Calendar.DayNameLength = 1
        Me.TXT_LIMT_DT.Calendar.DayNamesFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LIMT_DT.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LIMT_DT.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LIMT_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_LIMT_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_LIMT_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_LIMT_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_LIMT_DT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_LIMT_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_LIMT_DT.Location = New System.Drawing.Point(846, 33)
        Me.TXT_LIMT_DT.Name = "TXT_LIMT_DT"
        Me.TXT_LIMT_DT.ShowContextMenu = False
        Me.TXT_LIMT_DT.Size = New System.Drawing.Size(126, 23)
        Me.TXT_LIMT_DT.TabIndex = 24
        Me.TXT_LIMT_DT.Tag = Nothing
        Me.TXT_LIMT_DT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_LIMT_DT.VisibleButtons = CType(2, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'LabelControl57
        '
        Me.LabelControl57.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl57.Appearance.Options.UseFont = True
        Me.LabelControl57.Appearance.Options.UseTextOptions = True
        Me.LabelControl57.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl57.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl57.Location = New System.Drawing.Point(747, 36)
        Me.LabelControl57.Name = "LabelControl57"
        Me.LabelControl57.Size = New System.Drawing.Size(93, 16)
        Me.LabelControl57.TabIndex = 103
        Me.LabelControl57.Text = "Date:"
        '
        'LabelControl56
        '
        Me.LabelControl56.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl56.Appearance.Options.UseFont = True
        Me.LabelControl56.Appearance.Options.UseTextOptions = True
        Me.LabelControl56.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl56.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl56.Location = New System.Drawing.Point(465, 36)
        Me.LabelControl56.Name = "LabelControl56"
        Me.LabelControl56.Size = New System.Drawing.Size(112, 16)
        Me.LabelControl56.TabIndex = 102
        Me.LabelControl56.Text = "Limit:"
        '
        'TXT_LIMT
        '
        Me.TXT_LIMT.EditValue = "0.00"
        Me.TXT_LIMT.EnterMoveNextControl = True
        Me.TXT_LIMT.Location = New System.Drawing.Point(583, 33)
        Me.TXT_LIMT.Name = "TXT_LIMT"
        Me.TXT_LIMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_LIMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_LIMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_LIMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_LIMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LIMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_LIMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LIMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_LIMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LIMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_LIMT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_LIMT.Properties.Mask.EditMask = "f"
        Me.TXT_LIMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_LIMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_LIMT.Size = New System.Drawing.Size(143, 24)
        Me.TXT_LIMT.TabIndex = 23
        '
        'LabelControl55
        '
        Me.LabelControl55.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl55.Appearance.Options.UseFont = True
        Me.LabelControl55.Appearance.Options.UseTextOptions = True
        Me.LabelControl55.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl55.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl55.Location = New System.Drawing.Point(8, 407)
        Me.LabelControl55.Name = "LabelControl55"
        Me.LabelControl55.Size = New System.Drawing.Size(159, 16)
        Me.LabelControl55.TabIndex = 100
        Me.LabelControl55.Text = "** Account Alias:"
        '
        'TXT_STK_AC_ALIS
        '
        Me.TXT_STK_AC_ALIS.EditValue = ""
        Me.TXT_STK_AC_ALIS.EnterMoveNextControl = True
        Me.TXT_STK_AC_ALIS.Location = New System.Drawing.Point(172, 404)
        Me.TXT_STK_AC_ALIS.Name = "TXT_STK_AC_ALIS"
        Me.TXT_STK_AC_ALIS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_STK_AC_ALIS.Properties.Appearance.Options.UseFont = True
        Me.TXT_STK_AC_ALIS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STK_AC_ALIS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_STK_AC_ALIS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STK_AC_ALIS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_STK_AC_ALIS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STK_AC_ALIS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_STK_AC_ALIS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_STK_AC_ALIS.Properties.MaxLength = 50
        Me.TXT_STK_AC_ALIS.Size = New System.Drawing.Size(254, 24)
        Me.TXT_STK_AC_ALIS.TabIndex = 15
        '
        'LabelControl54
        '
        Me.LabelControl54.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl54.Appearance.Options.UseFont = True
        Me.LabelControl54.Appearance.Options.UseTextOptions = True
        Me.LabelControl54.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl54.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl54.Location = New System.Drawing.Point(8, 381)
        Me.LabelControl54.Name = "LabelControl54"
        Me.LabelControl54.Size = New System.Drawing.Size(159, 16)
        Me.LabelControl54.TabIndex = 98
        Me.LabelControl54.Text = "** Stock Calculation Mode:"
        '
        'CMB_STK_CAL_MOD
        '
        Me.CMB_STK_CAL_MOD.EditValue = ""
        Me.CMB_STK_CAL_MOD.EnterMoveNextControl = True
        Me.CMB_STK_CAL_MOD.Location = New System.Drawing.Point(172, 378)
        Me.CMB_STK_CAL_MOD.Name = "CMB_STK_CAL_MOD"
        Me.CMB_STK_CAL_MOD.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_STK_CAL_MOD.Properties.Appearance.Options.UseFont = True
        Me.CMB_STK_CAL_MOD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_CAL_MOD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_STK_CAL_MOD.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_CAL_MOD.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_STK_CAL_MOD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_CAL_MOD.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_STK_CAL_MOD.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_CAL_MOD.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_STK_CAL_MOD.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_CAL_MOD.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_STK_CAL_MOD.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_CAL_MOD.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_STK_CAL_MOD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_CAL_MOD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_STK_CAL_MOD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STK_CAL_MOD.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_STK_CAL_MOD.Properties.ImmediatePopup = True
        Me.CMB_STK_CAL_MOD.Properties.Items.AddRange(New Object() {"ADD", "LESS"})
        Me.CMB_STK_CAL_MOD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_STK_CAL_MOD.Size = New System.Drawing.Size(254, 24)
        Me.CMB_STK_CAL_MOD.TabIndex = 14
        '
        'LabelControl53
        '
        Me.LabelControl53.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl53.Appearance.Options.UseFont = True
        Me.LabelControl53.Appearance.Options.UseTextOptions = True
        Me.LabelControl53.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl53.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl53.Location = New System.Drawing.Point(8, 355)
        Me.LabelControl53.Name = "LabelControl53"
        Me.LabelControl53.Size = New System.Drawing.Size(159, 16)
        Me.LabelControl53.TabIndex = 96
        Me.LabelControl53.Text = "** Stock Type:"
        '
        'CMB_STK_TYPE
        '
        Me.CMB_STK_TYPE.EditValue = ""
        Me.CMB_STK_TYPE.EnterMoveNextControl = True
        Me.CMB_STK_TYPE.Location = New System.Drawing.Point(172, 352)
        Me.CMB_STK_TYPE.Name = "CMB_STK_TYPE"
        Me.CMB_STK_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_STK_TYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_TYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_TYPE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_TYPE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_TYPE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STK_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STK_TYPE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_STK_TYPE.Properties.ImmediatePopup = True
        Me.CMB_STK_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_STK_TYPE.Size = New System.Drawing.Size(254, 24)
        Me.CMB_STK_TYPE.TabIndex = 13
        '
        'LabelControl43
        '
        Me.LabelControl43.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl43.Appearance.Options.UseFont = True
        Me.LabelControl43.Appearance.Options.UseTextOptions = True
        Me.LabelControl43.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl43.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl43.Location = New System.Drawing.Point(444, 10)
        Me.LabelControl43.Name = "LabelControl43"
        Me.LabelControl43.Size = New System.Drawing.Size(133, 16)
        Me.LabelControl43.TabIndex = 94
        Me.LabelControl43.Text = "Commission Mode:"
        '
        'LabelControl52
        '
        Me.LabelControl52.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl52.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl52.Appearance.Options.UseFont = True
        Me.LabelControl52.Appearance.Options.UseForeColor = True
        Me.LabelControl52.Location = New System.Drawing.Point(8, 450)
        Me.LabelControl52.Name = "LabelControl52"
        Me.LabelControl52.Size = New System.Drawing.Size(209, 15)
        Me.LabelControl52.TabIndex = 93
        Me.LabelControl52.Text = "* Days using for party outstanding SMS"
        '
        'LabelControl51
        '
        Me.LabelControl51.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl51.Appearance.Options.UseFont = True
        Me.LabelControl51.Appearance.Options.UseTextOptions = True
        Me.LabelControl51.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl51.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl51.Location = New System.Drawing.Point(8, 329)
        Me.LabelControl51.Name = "LabelControl51"
        Me.LabelControl51.Size = New System.Drawing.Size(159, 17)
        Me.LabelControl51.TabIndex = 92
        Me.LabelControl51.Text = "* Days for SMS:"
        '
        'TXT_DAYS_SMS
        '
        Me.TXT_DAYS_SMS.EditValue = "0"
        Me.TXT_DAYS_SMS.EnterMoveNextControl = True
        Me.TXT_DAYS_SMS.Location = New System.Drawing.Point(172, 326)
    End Sub

End Class
