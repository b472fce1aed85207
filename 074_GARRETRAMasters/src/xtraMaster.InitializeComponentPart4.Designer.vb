Partial Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.CMB_TRANSPO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANSPO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_TRANSPO.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANSPO.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_TRANSPO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANSPO.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_TRANSPO.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANSPO.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_TRANSPO.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANSPO.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_TRANSPO.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANSPO.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_TRANSPO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANSPO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_TRANSPO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_TRANSPO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_TRANSPO.Properties.ImmediatePopup = True
        Me.CMB_TRANSPO.Properties.MaxLength = 50
        Me.CMB_TRANSPO.Size = New System.Drawing.Size(395, 24)
        Me.CMB_TRANSPO.TabIndex = 21
        '
        'TXT_AGENT
        '
        Me.TXT_AGENT.EditValue = ""
        Me.TXT_AGENT.Location = New System.Drawing.Point(108, 240)
        Me.TXT_AGENT.Name = "TXT_AGENT"
        Me.TXT_AGENT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_AGENT.Properties.Appearance.Options.UseFont = True
        Me.TXT_AGENT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_AGENT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_AGENT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_AGENT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_AGENT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_AGENT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_AGENT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_AGENT.Properties.MaxLength = 40
        Me.TXT_AGENT.Size = New System.Drawing.Size(395, 24)
        Me.TXT_AGENT.TabIndex = 19
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Appearance.Options.UseTextOptions = True
        Me.LabelControl13.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl13.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl13.Location = New System.Drawing.Point(6, 243)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(98, 17)
        Me.LabelControl13.TabIndex = 32
        Me.LabelControl13.Text = "Agent:"
        '
        'CMB_ACGRP
        '
        Me.CMB_ACGRP.EditValue = ""
        Me.CMB_ACGRP.Location = New System.Drawing.Point(108, 32)
        Me.CMB_ACGRP.Name = "CMB_ACGRP"
        Me.CMB_ACGRP.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_ACGRP.Properties.Appearance.Options.UseFont = True
        Me.CMB_ACGRP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_ACGRP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_ACGRP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_ACGRP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_ACGRP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_ACGRP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_ACGRP.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_ACGRP.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_ACGRP.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_ACGRP.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_ACGRP.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_ACGRP.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_ACGRP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_ACGRP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_ACGRP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_ACGRP.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_ACGRP.Properties.ImmediatePopup = True
        Me.CMB_ACGRP.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_ACGRP.Size = New System.Drawing.Size(233, 24)
        Me.CMB_ACGRP.TabIndex = 4
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Appearance.Options.UseTextOptions = True
        Me.LabelControl12.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl12.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl12.Location = New System.Drawing.Point(6, 35)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl12.TabIndex = 29
        Me.LabelControl12.Text = "Account Group:"
        '
        'TXT_PINCD
        '
        Me.TXT_PINCD.EditValue = "0"
        Me.TXT_PINCD.EnterMoveNextControl = True
        Me.TXT_PINCD.Location = New System.Drawing.Point(423, 214)
        Me.TXT_PINCD.Name = "TXT_PINCD"
        Me.TXT_PINCD.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PINCD.Properties.Appearance.Options.UseFont = True
        Me.TXT_PINCD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PINCD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PINCD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PINCD.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PINCD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PINCD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PINCD.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PINCD.Properties.Mask.EditMask = "f0"
        Me.TXT_PINCD.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PINCD.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PINCD.Properties.MaxLength = 10
        Me.TXT_PINCD.Size = New System.Drawing.Size(80, 24)
        Me.TXT_PINCD.TabIndex = 17
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Appearance.Options.UseTextOptions = True
        Me.LabelControl11.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl11.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl11.Location = New System.Drawing.Point(347, 217)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(74, 16)
        Me.LabelControl11.TabIndex = 27
        Me.LabelControl11.Text = "PIN:"
        '
        'CMB_STATE
        '
        Me.CMB_STATE.EditValue = ""
        Me.CMB_STATE.EnterMoveNextControl = True
        Me.CMB_STATE.Location = New System.Drawing.Point(108, 214)
        Me.CMB_STATE.Name = "CMB_STATE"
        Me.CMB_STATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATE.Properties.Appearance.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_STATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STATE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_STATE.Properties.ImmediatePopup = True
        Me.CMB_STATE.Size = New System.Drawing.Size(233, 24)
        Me.CMB_STATE.TabIndex = 16
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Appearance.Options.UseTextOptions = True
        Me.LabelControl10.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl10.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl10.Location = New System.Drawing.Point(6, 217)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl10.TabIndex = 25
        Me.LabelControl10.Text = "State:"
        '
        'CMB_CITY
        '
        Me.CMB_CITY.EditValue = ""
        Me.CMB_CITY.EnterMoveNextControl = True
        Me.CMB_CITY.Location = New System.Drawing.Point(423, 162)
        Me.CMB_CITY.Name = "CMB_CITY"
        Me.CMB_CITY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CITY.Properties.Appearance.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CITY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CITY.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CITY.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CITY.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CITY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CITY.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_CITY.Properties.ImmediatePopup = True
        Me.CMB_CITY.Properties.MaxLength = 40
        Me.CMB_CITY.Size = New System.Drawing.Size(226, 24)
        Me.CMB_CITY.TabIndex = 13
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Appearance.Options.UseTextOptions = True
        Me.LabelControl9.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl9.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl9.Location = New System.Drawing.Point(347, 165)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(74, 16)
        Me.LabelControl9.TabIndex = 23
        Me.LabelControl9.Text = "City:"
        '
        'CMB_DISTRCT
        '
        Me.CMB_DISTRCT.EditValue = ""
        Me.CMB_DISTRCT.EnterMoveNextControl = True
        Me.CMB_DISTRCT.Location = New System.Drawing.Point(108, 188)
        Me.CMB_DISTRCT.Name = "CMB_DISTRCT"
        Me.CMB_DISTRCT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DISTRCT.Properties.Appearance.Options.UseFont = True
        Me.CMB_DISTRCT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DISTRCT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_DISTRCT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DISTRCT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_DISTRCT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DISTRCT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_DISTRCT.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DISTRCT.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_DISTRCT.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DISTRCT.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_DISTRCT.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DISTRCT.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_DISTRCT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DISTRCT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_DISTRCT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DISTRCT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_DISTRCT.Properties.ImmediatePopup = True
        Me.CMB_DISTRCT.Properties.MaxLength = 20
        Me.CMB_DISTRCT.Size = New System.Drawing.Size(233, 24)
        Me.CMB_DISTRCT.TabIndex = 14
        '
        'CMB_LOCA
        '
        Me.CMB_LOCA.EditValue = ""
        Me.CMB_LOCA.EnterMoveNextControl = True
        Me.CMB_LOCA.Location = New System.Drawing.Point(108, 162)
        Me.CMB_LOCA.Name = "CMB_LOCA"
        Me.CMB_LOCA.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LOCA.Properties.Appearance.Options.UseFont = True
        Me.CMB_LOCA.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LOCA.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_LOCA.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LOCA.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_LOCA.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LOCA.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_LOCA.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LOCA.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_LOCA.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LOCA.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_LOCA.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LOCA.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_LOCA.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LOCA.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_LOCA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LOCA.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_LOCA.Properties.ImmediatePopup = True
        Me.CMB_LOCA.Properties.MaxLength = 70
        Me.CMB_LOCA.Size = New System.Drawing.Size(233, 24)
        Me.CMB_LOCA.TabIndex = 12
        '
        'CMB_STREET
        '
        Me.CMB_STREET.EditValue = ""
        Me.CMB_STREET.EnterMoveNextControl = True
        Me.CMB_STREET.Location = New System.Drawing.Point(108, 136)
        Me.CMB_STREET.Name = "CMB_STREET"
        Me.CMB_STREET.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STREET.Properties.Appearance.Options.UseFont = True
        Me.CMB_STREET.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STREET.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_STREET.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STREET.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_STREET.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STREET.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_STREET.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STREET.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_STREET.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STREET.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_STREET.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STREET.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_STREET.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STREET.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_STREET.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STREET.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_STREET.Properties.ImmediatePopup = True
        Me.CMB_STREET.Properties.MaxLength = 100
        Me.CMB_STREET.Size = New System.Drawing.Size(541, 24)
        Me.CMB_STREET.TabIndex = 11
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Appearance.Options.UseTextOptions = True
        Me.LabelControl8.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl8.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl8.Location = New System.Drawing.Point(5, 190)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(99, 19)
        Me.LabelControl8.TabIndex = 19
        Me.LabelControl8.Text = "Disctrict:"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Appearance.Options.UseTextOptions = True
        Me.LabelControl7.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl7.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl7.Location = New System.Drawing.Point(6, 165)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl7.TabIndex = 17
        Me.LabelControl7.Text = "Location:"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Appearance.Options.UseTextOptions = True
        Me.LabelControl6.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl6.Location = New System.Drawing.Point(6, 139)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl6.TabIndex = 15
        Me.LabelControl6.Text = "Street:"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Appearance.Options.UseTextOptions = True
        Me.LabelControl5.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl5.Location = New System.Drawing.Point(6, 112)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(98, 19)
        Me.LabelControl5.TabIndex = 13
        Me.LabelControl5.Text = "Building:"
        '
        'TXT_ACCODE
        '
        Me.TXT_ACCODE.EditValue = ""
        Me.TXT_ACCODE.EnterMoveNextControl = True
        Me.TXT_ACCODE.Location = New System.Drawing.Point(568, 58)
        Me.TXT_ACCODE.Name = "TXT_ACCODE"
        Me.TXT_ACCODE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCODE.Properties.Appearance.Options.UseFont = True
        Me.TXT_ACCODE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCODE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ACCODE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCODE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ACCODE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCODE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ACCODE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ACCODE.Properties.MaxLength = 10
        Me.TXT_ACCODE.Size = New System.Drawing.Size(81, 24)
        Me.TXT_ACCODE.TabIndex = 7
        Me.TXT_ACCODE.TabStop = False
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Appearance.Options.UseTextOptions = True
        Me.LabelControl4.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl4.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl4.Location = New System.Drawing.Point(492, 61)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(72, 16)
        Me.LabelControl4.TabIndex = 11
        Me.LabelControl4.Text = "Code:"
        '
        'TXT_PARTYGRP
        '
        Me.TXT_PARTYGRP.EditValue = ""
        Me.TXT_PARTYGRP.Location = New System.Drawing.Point(108, 84)
        Me.TXT_PARTYGRP.Name = "TXT_PARTYGRP"
        Me.TXT_PARTYGRP.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PARTYGRP.Properties.Appearance.Options.UseFont = True
        Me.TXT_PARTYGRP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PARTYGRP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PARTYGRP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PARTYGRP.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PARTYGRP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PARTYGRP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PARTYGRP.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PARTYGRP.Properties.MaxLength = 50
        Me.TXT_PARTYGRP.Size = New System.Drawing.Size(382, 24)
        Me.TXT_PARTYGRP.TabIndex = 8
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseTextOptions = True
        Me.LabelControl3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl3.Location = New System.Drawing.Point(5, 87)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl3.TabIndex = 9
        Me.LabelControl3.Text = "Party Group:"
        '
        'TXT_ACCOUNT
        '
        Me.TXT_ACCOUNT.EditValue = ""
        Me.TXT_ACCOUNT.Location = New System.Drawing.Point(108, 58)
        Me.TXT_ACCOUNT.Name = "TXT_ACCOUNT"
        Me.TXT_ACCOUNT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCOUNT.Properties.Appearance.Options.UseFont = True
        Me.TXT_ACCOUNT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCOUNT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ACCOUNT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCOUNT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ACCOUNT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCOUNT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ACCOUNT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ACCOUNT.Properties.MaxLength = 100
        Me.TXT_ACCOUNT.Size = New System.Drawing.Size(382, 24)
        Me.TXT_ACCOUNT.TabIndex = 6
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl2.Location = New System.Drawing.Point(6, 61)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl2.TabIndex = 7
        Me.LabelControl2.Text = "Account:"
        '
        'LBL_REP_KEY
        '
        Me.LBL_REP_KEY.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_REP_KEY.Appearance.Options.UseFont = True
        Me.LBL_REP_KEY.Location = New System.Drawing.Point(529, 10)
        Me.LBL_REP_KEY.Name = "LBL_REP_KEY"
        Me.LBL_REP_KEY.Size = New System.Drawing.Size(57, 17)
        Me.LBL_REP_KEY.TabIndex = 6
        Me.LBL_REP_KEY.Text = "[Ctrl+F12]"
        '
        'PIC_PROGRS
        '
        Me.PIC_PROGRS.Image = Global.GARRETRA.Masters.My.Resources.Resources.Progress_1
        Me.PIC_PROGRS.Location = New System.Drawing.Point(375, 1)
        Me.PIC_PROGRS.Name = "PIC_PROGRS"
        Me.PIC_PROGRS.Size = New System.Drawing.Size(53, 34)
        Me.PIC_PROGRS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PIC_PROGRS.TabIndex = 3
        Me.PIC_PROGRS.TabStop = False
        '
        'TXT_GSTIN
        '
        Me.TXT_GSTIN.EditValue = ""
        Me.TXT_GSTIN.EnterMoveNextControl = True
        Me.TXT_GSTIN.Location = New System.Drawing.Point(108, 6)
        Me.TXT_GSTIN.Name = "TXT_GSTIN"
        Me.TXT_GSTIN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GSTIN.Properties.Appearance.Options.UseFont = True
        Me.TXT_GSTIN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GSTIN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GSTIN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GSTIN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GSTIN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GSTIN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GSTIN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_GSTIN.Properties.MaxLength = 15
        Me.TXT_GSTIN.Size = New System.Drawing.Size(141, 24)
        Me.TXT_GSTIN.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl1.Location = New System.Drawing.Point(6, 10)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "GSTIN:"
        '
        'CMB_BUILDG
        '
        Me.CMB_BUILDG.EditValue = ""
        Me.CMB_BUILDG.EnterMoveNextControl = True
        Me.CMB_BUILDG.Location = New System.Drawing.Point(108, 110)
        Me.CMB_BUILDG.Name = "CMB_BUILDG"
        Me.CMB_BUILDG.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BUILDG.Properties.Appearance.Options.UseFont = True
        Me.CMB_BUILDG.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BUILDG.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_BUILDG.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BUILDG.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_BUILDG.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BUILDG.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_BUILDG.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BUILDG.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_BUILDG.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BUILDG.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_BUILDG.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BUILDG.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_BUILDG.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BUILDG.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_BUILDG.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_BUILDG.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_BUILDG.Properties.ImmediatePopup = True
        Me.CMB_BUILDG.Properties.MaxLength = 100
        Me.CMB_BUILDG.Size = New System.Drawing.Size(541, 24)
        Me.CMB_BUILDG.TabIndex = 10
        '
        'CMB_REF_ITEM
        '
        Me.CMB_REF_ITEM.EditValue = ""
        Me.CMB_REF_ITEM.EnterMoveNextControl = True
        Me.CMB_REF_ITEM.Location = New System.Drawing.Point(108, 396)
        Me.CMB_REF_ITEM.Name = "CMB_REF_ITEM"
        Me.CMB_REF_ITEM.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REF_ITEM.Properties.Appearance.Options.UseFont = True
        Me.CMB_REF_ITEM.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REF_ITEM.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_REF_ITEM.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REF_ITEM.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_REF_ITEM.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REF_ITEM.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_REF_ITEM.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REF_ITEM.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_REF_ITEM.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REF_ITEM.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_REF_ITEM.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REF_ITEM.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_REF_ITEM.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REF_ITEM.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_REF_ITEM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_REF_ITEM.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_REF_ITEM.Properties.MaxLength = 500
        Me.CMB_REF_ITEM.Size = New System.Drawing.Size(233, 24)
        Me.CMB_REF_ITEM.TabIndex = 29
        '
        'TP_OTHER
        '
        Me.TP_OTHER.Controls.Add(Me.txtExortCommRate)
        Me.TP_OTHER.Controls.Add(Me.LabelControl88)
        Me.TP_OTHER.Controls.Add(Me.LabelControl87)
        Me.TP_OTHER.Controls.Add(Me.cmbCustomerType)
        Me.TP_OTHER.Controls.Add(Me.LabelControl86)
    End Sub

End Class
