Partial Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.LabelControl46.Name = "LabelControl46"
        Me.LabelControl46.Size = New System.Drawing.Size(72, 16)
        Me.LabelControl46.TabIndex = 97
        Me.LabelControl46.Text = "DOS Code:"
        Me.TXT_TRNASP_GSTIN.EditValue = ""
        Me.TXT_TRNASP_GSTIN.EnterMoveNextControl = True
        Me.TXT_TRNASP_GSTIN.Location = New System.Drawing.Point(508, 266)
        Me.TXT_TRNASP_GSTIN.Name = "TXT_TRNASP_GSTIN"
        Me.TXT_TRNASP_GSTIN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRNASP_GSTIN.Properties.Appearance.Options.UseFont = True
        Me.TXT_TRNASP_GSTIN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRNASP_GSTIN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TRNASP_GSTIN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRNASP_GSTIN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TRNASP_GSTIN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRNASP_GSTIN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TRNASP_GSTIN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_TRNASP_GSTIN.Properties.ReadOnly = True
        Me.TXT_TRNASP_GSTIN.Size = New System.Drawing.Size(141, 24)
        Me.TXT_TRNASP_GSTIN.TabIndex = 21
        Me.TXT_TRNASP_GSTIN.TabStop = False
        '
        'CMB_COMM_ON
        '
        Me.CMB_COMM_ON.EditValue = ""
        Me.CMB_COMM_ON.EnterMoveNextControl = True
        Me.CMB_COMM_ON.Location = New System.Drawing.Point(455, 292)
        Me.CMB_COMM_ON.Name = "CMB_COMM_ON"
        Me.CMB_COMM_ON.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_ON.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMM_ON.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_ON.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMM_ON.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_ON.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMM_ON.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_ON.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMM_ON.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_ON.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_COMM_ON.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_ON.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_COMM_ON.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_ON.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_COMM_ON.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_ON.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMM_ON.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMM_ON.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_COMM_ON.Properties.ImmediatePopup = True
        Me.CMB_COMM_ON.Properties.Items.AddRange(New Object() {"GROSS AMOUNT", "TOTAL PAYMENT"})
        Me.CMB_COMM_ON.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMM_ON.Size = New System.Drawing.Size(194, 24)
        Me.CMB_COMM_ON.TabIndex = 23
        '
        'LabelControl42
        '
        Me.LabelControl42.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl42.Appearance.Options.UseFont = True
        Me.LabelControl42.Appearance.Options.UseTextOptions = True
        Me.LabelControl42.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl42.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl42.Location = New System.Drawing.Point(347, 295)
        Me.LabelControl42.Name = "LabelControl42"
        Me.LabelControl42.Size = New System.Drawing.Size(102, 16)
        Me.LabelControl42.TabIndex = 94
        Me.LabelControl42.Text = "Commission On:"
        '
        'LNK_WEBRESPO
        '
        Me.LNK_WEBRESPO.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_WEBRESPO.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LNK_WEBRESPO.Appearance.Options.UseFont = True
        Me.LNK_WEBRESPO.Appearance.Options.UseForeColor = True
        Me.LNK_WEBRESPO.AutoEllipsis = True
        Me.LNK_WEBRESPO.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LNK_WEBRESPO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LNK_WEBRESPO.Location = New System.Drawing.Point(433, 10)
        Me.LNK_WEBRESPO.Name = "LNK_WEBRESPO"
        Me.LNK_WEBRESPO.Size = New System.Drawing.Size(90, 17)
        Me.LNK_WEBRESPO.TabIndex = 3
        Me.LNK_WEBRESPO.Text = "Web Response"
        '
        'LNK_NEW_AGENT
        '
        Me.LNK_NEW_AGENT.EditValue = "New Agent [Ctrl+E]"
        Me.LNK_NEW_AGENT.EnterMoveNextControl = True
        Me.LNK_NEW_AGENT.Location = New System.Drawing.Point(508, 241)
        Me.LNK_NEW_AGENT.Name = "LNK_NEW_AGENT"
        Me.LNK_NEW_AGENT.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LNK_NEW_AGENT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_NEW_AGENT.Properties.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LNK_NEW_AGENT.Properties.Appearance.Options.UseBackColor = True
        Me.LNK_NEW_AGENT.Properties.Appearance.Options.UseFont = True
        Me.LNK_NEW_AGENT.Properties.Appearance.Options.UseForeColor = True
        Me.LNK_NEW_AGENT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_NEW_AGENT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.LNK_NEW_AGENT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_NEW_AGENT.Properties.AppearanceFocused.Options.UseFont = True
        Me.LNK_NEW_AGENT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_NEW_AGENT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.LNK_NEW_AGENT.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LNK_NEW_AGENT.Properties.StartKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.LNK_NEW_AGENT.Size = New System.Drawing.Size(137, 22)
        Me.LNK_NEW_AGENT.TabIndex = 20
        Me.LNK_NEW_AGENT.TabStop = False
        '
        'LNK_SRCH_PINCD
        '
        Me.LNK_SRCH_PINCD.EditValue = "Search PIN Online [F3]"
        Me.LNK_SRCH_PINCD.EnterMoveNextControl = True
        Me.LNK_SRCH_PINCD.Location = New System.Drawing.Point(508, 215)
        Me.LNK_SRCH_PINCD.Name = "LNK_SRCH_PINCD"
        Me.LNK_SRCH_PINCD.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LNK_SRCH_PINCD.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_SRCH_PINCD.Properties.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LNK_SRCH_PINCD.Properties.Appearance.Options.UseBackColor = True
        Me.LNK_SRCH_PINCD.Properties.Appearance.Options.UseFont = True
        Me.LNK_SRCH_PINCD.Properties.Appearance.Options.UseForeColor = True
        Me.LNK_SRCH_PINCD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_SRCH_PINCD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.LNK_SRCH_PINCD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_SRCH_PINCD.Properties.AppearanceFocused.Options.UseFont = True
        Me.LNK_SRCH_PINCD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_SRCH_PINCD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.LNK_SRCH_PINCD.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LNK_SRCH_PINCD.Properties.StartKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.LNK_SRCH_PINCD.Size = New System.Drawing.Size(141, 22)
        Me.LNK_SRCH_PINCD.TabIndex = 18
        Me.LNK_SRCH_PINCD.TabStop = False
        '
        'LNK_NEWGRP
        '
        Me.LNK_NEWGRP.EditValue = "New Group [Ctrl+G]"
        Me.LNK_NEWGRP.EnterMoveNextControl = True
        Me.LNK_NEWGRP.Location = New System.Drawing.Point(512, 33)
        Me.LNK_NEWGRP.Name = "LNK_NEWGRP"
        Me.LNK_NEWGRP.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LNK_NEWGRP.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_NEWGRP.Properties.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LNK_NEWGRP.Properties.Appearance.Options.UseBackColor = True
        Me.LNK_NEWGRP.Properties.Appearance.Options.UseFont = True
        Me.LNK_NEWGRP.Properties.Appearance.Options.UseForeColor = True
        Me.LNK_NEWGRP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_NEWGRP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.LNK_NEWGRP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_NEWGRP.Properties.AppearanceFocused.Options.UseFont = True
        Me.LNK_NEWGRP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_NEWGRP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.LNK_NEWGRP.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LNK_NEWGRP.Properties.StartKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.LNK_NEWGRP.Size = New System.Drawing.Size(137, 22)
        Me.LNK_NEWGRP.TabIndex = 5
        Me.LNK_NEWGRP.TabStop = False
        '
        'LNK_CHKONLINE
        '
        Me.LNK_CHKONLINE.EditValue = "Check Online [F11]"
        Me.LNK_CHKONLINE.EnterMoveNextControl = True
        Me.LNK_CHKONLINE.Location = New System.Drawing.Point(255, 7)
        Me.LNK_CHKONLINE.Name = "LNK_CHKONLINE"
        Me.LNK_CHKONLINE.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LNK_CHKONLINE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_CHKONLINE.Properties.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LNK_CHKONLINE.Properties.Appearance.Options.UseBackColor = True
        Me.LNK_CHKONLINE.Properties.Appearance.Options.UseFont = True
        Me.LNK_CHKONLINE.Properties.Appearance.Options.UseForeColor = True
        Me.LNK_CHKONLINE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_CHKONLINE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.LNK_CHKONLINE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_CHKONLINE.Properties.AppearanceFocused.Options.UseFont = True
        Me.LNK_CHKONLINE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LNK_CHKONLINE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.LNK_CHKONLINE.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LNK_CHKONLINE.Properties.StartKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.LNK_CHKONLINE.Size = New System.Drawing.Size(116, 22)
        Me.LNK_CHKONLINE.TabIndex = 2
        Me.LNK_CHKONLINE.TabStop = False
        '
        'TXT_NTRADE
        '
        Me.TXT_NTRADE.EditValue = ""
        Me.TXT_NTRADE.EnterMoveNextControl = True
        Me.TXT_NTRADE.Location = New System.Drawing.Point(754, 422)
        Me.TXT_NTRADE.Name = "TXT_NTRADE"
        Me.TXT_NTRADE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NTRADE.Properties.Appearance.Options.UseFont = True
        Me.TXT_NTRADE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NTRADE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_NTRADE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NTRADE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_NTRADE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NTRADE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_NTRADE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_NTRADE.Properties.ReadOnly = True
        Me.TXT_NTRADE.Size = New System.Drawing.Size(218, 24)
        Me.TXT_NTRADE.TabIndex = 52
        Me.TXT_NTRADE.TabStop = False
        '
        'LabelControl41
        '
        Me.LabelControl41.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl41.Appearance.Options.UseFont = True
        Me.LabelControl41.Appearance.Options.UseTextOptions = True
        Me.LabelControl41.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl41.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl41.Location = New System.Drawing.Point(649, 425)
        Me.LabelControl41.Name = "LabelControl41"
        Me.LabelControl41.Size = New System.Drawing.Size(101, 16)
        Me.LabelControl41.TabIndex = 93
        Me.LabelControl41.Text = "Nature of Trade:"
        '
        'TXT_BUS_MOD
        '
        Me.TXT_BUS_MOD.EditValue = ""
        Me.TXT_BUS_MOD.EnterMoveNextControl = True
        Me.TXT_BUS_MOD.Location = New System.Drawing.Point(754, 396)
        Me.TXT_BUS_MOD.Name = "TXT_BUS_MOD"
        Me.TXT_BUS_MOD.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BUS_MOD.Properties.Appearance.Options.UseFont = True
        Me.TXT_BUS_MOD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BUS_MOD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BUS_MOD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BUS_MOD.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BUS_MOD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BUS_MOD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BUS_MOD.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BUS_MOD.Properties.ReadOnly = True
        Me.TXT_BUS_MOD.Size = New System.Drawing.Size(218, 24)
        Me.TXT_BUS_MOD.TabIndex = 51
        Me.TXT_BUS_MOD.TabStop = False
        '
        'LabelControl40
        '
        Me.LabelControl40.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl40.Appearance.Options.UseFont = True
        Me.LabelControl40.Appearance.Options.UseTextOptions = True
        Me.LabelControl40.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl40.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl40.Location = New System.Drawing.Point(653, 399)
        Me.LabelControl40.Name = "LabelControl40"
        Me.LabelControl40.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl40.TabIndex = 91
        Me.LabelControl40.Text = "Business Mode:"
        '
        'LBL_ACGRP_HEAD
        '
        Me.LBL_ACGRP_HEAD.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_ACGRP_HEAD.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LBL_ACGRP_HEAD.Appearance.Options.UseFont = True
        Me.LBL_ACGRP_HEAD.Appearance.Options.UseForeColor = True
        Me.LBL_ACGRP_HEAD.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBL_ACGRP_HEAD.Location = New System.Drawing.Point(346, 35)
        Me.LBL_ACGRP_HEAD.Name = "LBL_ACGRP_HEAD"
        Me.LBL_ACGRP_HEAD.Size = New System.Drawing.Size(156, 16)
        Me.LBL_ACGRP_HEAD.TabIndex = 89
        Me.LBL_ACGRP_HEAD.Text = "Account Grp Header"
        '
        'LabelControl39
        '
        Me.LabelControl39.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl39.Appearance.Options.UseFont = True
        Me.LabelControl39.Appearance.Options.UseTextOptions = True
        Me.LabelControl39.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl39.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl39.Location = New System.Drawing.Point(653, 347)
        Me.LabelControl39.Name = "LabelControl39"
        Me.LabelControl39.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl39.TabIndex = 88
        Me.LabelControl39.Text = "Haste:"
        '
        'CMB_HASTE
        '
        Me.CMB_HASTE.EditValue = ""
        Me.CMB_HASTE.EnterMoveNextControl = True
        Me.CMB_HASTE.Location = New System.Drawing.Point(754, 344)
        Me.CMB_HASTE.Name = "CMB_HASTE"
        Me.CMB_HASTE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_HASTE.Properties.Appearance.Options.UseFont = True
        Me.CMB_HASTE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_HASTE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_HASTE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_HASTE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_HASTE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_HASTE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_HASTE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_HASTE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_HASTE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_HASTE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_HASTE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_HASTE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_HASTE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_HASTE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_HASTE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_HASTE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_HASTE.Properties.ImmediatePopup = True
        Me.CMB_HASTE.Properties.MaxLength = 60
        Me.CMB_HASTE.Size = New System.Drawing.Size(218, 24)
        Me.CMB_HASTE.TabIndex = 49
        '
        'CMB_COURIER
        '
        Me.CMB_COURIER.EditValue = ""
        Me.CMB_COURIER.EnterMoveNextControl = True
        Me.CMB_COURIER.Location = New System.Drawing.Point(754, 318)
        Me.CMB_COURIER.Name = "CMB_COURIER"
        Me.CMB_COURIER.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COURIER.Properties.Appearance.Options.UseFont = True
        Me.CMB_COURIER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COURIER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COURIER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COURIER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COURIER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COURIER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COURIER.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COURIER.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_COURIER.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COURIER.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_COURIER.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COURIER.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_COURIER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COURIER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COURIER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COURIER.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_COURIER.Properties.ImmediatePopup = True
        Me.CMB_COURIER.Properties.MaxLength = 30
        Me.CMB_COURIER.Size = New System.Drawing.Size(218, 24)
        Me.CMB_COURIER.TabIndex = 48
        '
        'LabelControl37
        '
        Me.LabelControl37.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl37.Appearance.Options.UseFont = True
        Me.LabelControl37.Appearance.Options.UseTextOptions = True
        Me.LabelControl37.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl37.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl37.Location = New System.Drawing.Point(659, 321)
        Me.LabelControl37.Name = "LabelControl37"
        Me.LabelControl37.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl37.TabIndex = 84
        Me.LabelControl37.Text = "Courier:"
        '
        'CMB_DOC_BY
        '
        Me.CMB_DOC_BY.EditValue = ""
        Me.CMB_DOC_BY.EnterMoveNextControl = True
        Me.CMB_DOC_BY.Location = New System.Drawing.Point(754, 292)
        Me.CMB_DOC_BY.Name = "CMB_DOC_BY"
        Me.CMB_DOC_BY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOC_BY.Properties.Appearance.Options.UseFont = True
        Me.CMB_DOC_BY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOC_BY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_DOC_BY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOC_BY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_DOC_BY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOC_BY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_DOC_BY.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOC_BY.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_DOC_BY.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOC_BY.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_DOC_BY.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOC_BY.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_DOC_BY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOC_BY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_DOC_BY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DOC_BY.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_DOC_BY.Properties.ImmediatePopup = True
        Me.CMB_DOC_BY.Properties.MaxLength = 30
        Me.CMB_DOC_BY.Size = New System.Drawing.Size(218, 24)
        Me.CMB_DOC_BY.TabIndex = 47
        '
        'LabelControl36
        '
        Me.LabelControl36.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl36.Appearance.Options.UseFont = True
        Me.LabelControl36.Appearance.Options.UseTextOptions = True
        Me.LabelControl36.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl36.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl36.Location = New System.Drawing.Point(659, 295)
        Me.LabelControl36.Name = "LabelControl36"
        Me.LabelControl36.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl36.TabIndex = 82
        Me.LabelControl36.Text = "Document By:"
        '
        'CHK_COMM_PAY
        '
        Me.CHK_COMM_PAY.EnterMoveNextControl = True
        Me.CHK_COMM_PAY.Location = New System.Drawing.Point(754, 266)
        Me.CHK_COMM_PAY.Name = "CHK_COMM_PAY"
        Me.CHK_COMM_PAY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_COMM_PAY.Properties.Appearance.Options.UseFont = True
        Me.CHK_COMM_PAY.Properties.Caption = "Collect brokerage while &payment"
        Me.CHK_COMM_PAY.Size = New System.Drawing.Size(224, 21)
        Me.CHK_COMM_PAY.TabIndex = 46
        '
        'CHK_COMPOSITION
        '
        Me.CHK_COMPOSITION.EnterMoveNextControl = True
        Me.CHK_COMPOSITION.Location = New System.Drawing.Point(754, 243)
        Me.CHK_COMPOSITION.Name = "CHK_COMPOSITION"
        Me.CHK_COMPOSITION.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_COMPOSITION.Properties.Appearance.Options.UseFont = True
        Me.CHK_COMPOSITION.Properties.Caption = "Composition scheme under &GST"
        Me.CHK_COMPOSITION.Size = New System.Drawing.Size(218, 21)
        Me.CHK_COMPOSITION.TabIndex = 45
        '
        'TXT_SDAYS_PERC
        '
        Me.TXT_SDAYS_PERC.EditValue = "0.00"
        Me.TXT_SDAYS_PERC.EnterMoveNextControl = True
        Me.TXT_SDAYS_PERC.Location = New System.Drawing.Point(754, 214)
        Me.TXT_SDAYS_PERC.Name = "TXT_SDAYS_PERC"
        Me.TXT_SDAYS_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SDAYS_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_SDAYS_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SDAYS_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SDAYS_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SDAYS_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SDAYS_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SDAYS_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SDAYS_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SDAYS_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SDAYS_PERC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SDAYS_PERC.Properties.Mask.EditMask = "f"
        Me.TXT_SDAYS_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SDAYS_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_SDAYS_PERC.Size = New System.Drawing.Size(67, 24)
        Me.TXT_SDAYS_PERC.TabIndex = 43
        '
        'LabelControl35
        '
        Me.LabelControl35.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl35.Appearance.Options.UseFont = True
        Me.LabelControl35.Appearance.Options.UseTextOptions = True
        Me.LabelControl35.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl35.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl35.Location = New System.Drawing.Point(653, 217)
        Me.LabelControl35.Name = "LabelControl35"
        Me.LabelControl35.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl35.TabIndex = 78
        Me.LabelControl35.Text = "SDays / Brok.%:"
        '
        'TXT_INT_PERC
        '
        Me.TXT_INT_PERC.EditValue = "0.00"
        Me.TXT_INT_PERC.EnterMoveNextControl = True
        Me.TXT_INT_PERC.Location = New System.Drawing.Point(754, 188)
        Me.TXT_INT_PERC.Name = "TXT_INT_PERC"
        Me.TXT_INT_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INT_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_INT_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_INT_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_INT_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INT_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_INT_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INT_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_INT_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INT_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_INT_PERC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_INT_PERC.Properties.Mask.EditMask = "f"
        Me.TXT_INT_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_INT_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_INT_PERC.Size = New System.Drawing.Size(67, 24)
        Me.TXT_INT_PERC.TabIndex = 41
        '
        'LabelControl34
        '
        Me.LabelControl34.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl34.Appearance.Options.UseFont = True
        Me.LabelControl34.Appearance.Options.UseTextOptions = True
        Me.LabelControl34.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl34.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl34.Location = New System.Drawing.Point(653, 192)
        Me.LabelControl34.Name = "LabelControl34"
        Me.LabelControl34.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl34.TabIndex = 76
        Me.LabelControl34.Text = "Interest/Dep. %:"
        '
        'TXT_DAYS_LMIT
        '
        Me.TXT_DAYS_LMIT.EditValue = "0.00"
        Me.TXT_DAYS_LMIT.EnterMoveNextControl = True
        Me.TXT_DAYS_LMIT.Location = New System.Drawing.Point(910, 188)
        Me.TXT_DAYS_LMIT.Name = "TXT_DAYS_LMIT"
        Me.TXT_DAYS_LMIT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_LMIT.Properties.Appearance.Options.UseFont = True
        Me.TXT_DAYS_LMIT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DAYS_LMIT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DAYS_LMIT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_LMIT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DAYS_LMIT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_LMIT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DAYS_LMIT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_LMIT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DAYS_LMIT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DAYS_LMIT.Properties.Mask.EditMask = "f"
        Me.TXT_DAYS_LMIT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DAYS_LMIT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DAYS_LMIT.Size = New System.Drawing.Size(62, 24)
        Me.TXT_DAYS_LMIT.TabIndex = 42
        '
        'LabelControl33
        '
        Me.LabelControl33.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl33.Appearance.Options.UseFont = True
        Me.LabelControl33.Appearance.Options.UseTextOptions = True
        Me.LabelControl33.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl33.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl33.Location = New System.Drawing.Point(834, 191)
        Me.LabelControl33.Name = "LabelControl33"
        Me.LabelControl33.Size = New System.Drawing.Size(73, 16)
        Me.LabelControl33.TabIndex = 74
        Me.LabelControl33.Text = "Days Limit:"
        '
        'CMB_RATE_LVL
        '
        Me.CMB_RATE_LVL.EditValue = ""
        Me.CMB_RATE_LVL.EnterMoveNextControl = True
        Me.CMB_RATE_LVL.Location = New System.Drawing.Point(910, 214)
        Me.CMB_RATE_LVL.Name = "CMB_RATE_LVL"
        Me.CMB_RATE_LVL.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RATE_LVL.Properties.Appearance.Options.UseFont = True
        Me.CMB_RATE_LVL.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RATE_LVL.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_RATE_LVL.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RATE_LVL.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_RATE_LVL.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RATE_LVL.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_RATE_LVL.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RATE_LVL.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_RATE_LVL.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RATE_LVL.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_RATE_LVL.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RATE_LVL.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_RATE_LVL.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RATE_LVL.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_RATE_LVL.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_RATE_LVL.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_RATE_LVL.Properties.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.CMB_RATE_LVL.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_RATE_LVL.Size = New System.Drawing.Size(62, 24)
        Me.CMB_RATE_LVL.TabIndex = 44
        '
        'LabelControl32
        '
        Me.LabelControl32.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl32.Appearance.Options.UseFont = True
        Me.LabelControl32.Appearance.Options.UseTextOptions = True
        Me.LabelControl32.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl32.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl32.Location = New System.Drawing.Point(827, 217)
        Me.LabelControl32.Name = "LabelControl32"
        Me.LabelControl32.Size = New System.Drawing.Size(80, 16)
        Me.LabelControl32.TabIndex = 72
        Me.LabelControl32.Text = "Rate Level:"
        '
        'TXT_DIS_PERC
        '
        Me.TXT_DIS_PERC.EditValue = "0.00"
        Me.TXT_DIS_PERC.EnterMoveNextControl = True
    End Sub

End Class
