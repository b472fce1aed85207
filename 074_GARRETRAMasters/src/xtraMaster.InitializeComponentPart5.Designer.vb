Partial Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraMaster))
        Me.TP_OTHER.Controls.Add(Me.cmbBusinessType)
        Me.TP_OTHER.Controls.Add(Me.cmbMsmeType)
        Me.TP_OTHER.Controls.Add(Me.LabelControl85)
        Me.TP_OTHER.Controls.Add(Me.GBOX_PCK_PERC)
        Me.TP_OTHER.Controls.Add(Me.LabelControl83)
        Me.TP_OTHER.Controls.Add(Me.CMB_RETAILCB)
        Me.TP_OTHER.Controls.Add(Me.GBOX_DHARA)
        Me.TP_OTHER.Controls.Add(Me.TXT_TCS_RATE)
        Me.TP_OTHER.Controls.Add(Me.LabelControl80)
        Me.TP_OTHER.Controls.Add(Me.TXT_BOXLESS)
        Me.TP_OTHER.Controls.Add(Me.LabelControl79)
        Me.TP_OTHER.Controls.Add(Me.TXT_MSME_DT)
        Me.TP_OTHER.Controls.Add(Me.LabelControl78)
        Me.TP_OTHER.Controls.Add(Me.LabelControl77)
        Me.TP_OTHER.Controls.Add(Me.TXT_MSME_NO)
        Me.TP_OTHER.Controls.Add(Me.LabelControl76)
        Me.TP_OTHER.Controls.Add(Me.CmbInvLayout)
        Me.TP_OTHER.Controls.Add(Me.TXT_FLD_RATE)
        Me.TP_OTHER.Controls.Add(Me.LabelControl75)
        Me.TP_OTHER.Controls.Add(Me.TXT_SP_DISC)
        Me.TP_OTHER.Controls.Add(Me.LabelControl73)
        Me.TP_OTHER.Controls.Add(Me.TXT_RD_AMT)
        Me.TP_OTHER.Controls.Add(Me.LabelControl71)
        Me.TP_OTHER.Controls.Add(Me.LabelControl84)
        Me.TP_OTHER.Controls.Add(Me.LabelControl67)
        Me.TP_OTHER.Controls.Add(Me.TXT_ACNO02)
        Me.TP_OTHER.Controls.Add(Me.LabelControl66)
        Me.TP_OTHER.Controls.Add(Me.TXT_IFSC02)
        Me.TP_OTHER.Controls.Add(Me.LabelControl65)
        Me.TP_OTHER.Controls.Add(Me.TXT_BANK02)
        Me.TP_OTHER.Controls.Add(Me.LabelControl64)
        Me.TP_OTHER.Controls.Add(Me.TXT_ACNO01)
        Me.TP_OTHER.Controls.Add(Me.LabelControl63)
        Me.TP_OTHER.Controls.Add(Me.TXT_IFSC01)
        Me.TP_OTHER.Controls.Add(Me.LabelControl62)
        Me.TP_OTHER.Controls.Add(Me.TXT_BANK01)
        Me.TP_OTHER.Controls.Add(Me.LabelControl61)
        Me.TP_OTHER.Controls.Add(Me.CHK_LOCK_AC)
        Me.TP_OTHER.Controls.Add(Me.LabelControl59)
        Me.TP_OTHER.Controls.Add(Me.LabelControl58)
        Me.TP_OTHER.Controls.Add(Me.TXT_LIMT_NAME)
        Me.TP_OTHER.Controls.Add(Me.TXT_LIMT_DT)
        Me.TP_OTHER.Controls.Add(Me.LabelControl57)
        Me.TP_OTHER.Controls.Add(Me.LabelControl56)
        Me.TP_OTHER.Controls.Add(Me.TXT_LIMT)
        Me.TP_OTHER.Controls.Add(Me.LabelControl55)
        Me.TP_OTHER.Controls.Add(Me.TXT_STK_AC_ALIS)
        Me.TP_OTHER.Controls.Add(Me.LabelControl54)
        Me.TP_OTHER.Controls.Add(Me.CMB_STK_CAL_MOD)
        Me.TP_OTHER.Controls.Add(Me.LabelControl53)
        Me.TP_OTHER.Controls.Add(Me.CMB_STK_TYPE)
        Me.TP_OTHER.Controls.Add(Me.LabelControl43)
        Me.TP_OTHER.Controls.Add(Me.LabelControl52)
        Me.TP_OTHER.Controls.Add(Me.LabelControl51)
        Me.TP_OTHER.Controls.Add(Me.TXT_DAYS_SMS)
        Me.TP_OTHER.Controls.Add(Me.LabelControl50)
        Me.TP_OTHER.Controls.Add(Me.TXT_AMT)
        Me.TP_OTHER.Controls.Add(Me.LabelControl49)
        Me.TP_OTHER.Controls.Add(Me.TXT_PCK_PERC)
        Me.TP_OTHER.Controls.Add(Me.LabelControl48)
        Me.TP_OTHER.Controls.Add(Me.TXT_DHARA)
        Me.TP_OTHER.Controls.Add(Me.LabelControl47)
        Me.TP_OTHER.Controls.Add(Me.TXT_PCK_AMT)
        Me.TP_OTHER.Controls.Add(Me.LabelControl44)
        Me.TP_OTHER.Controls.Add(Me.TXT_RG_PERC)
        Me.TP_OTHER.Controls.Add(Me.CMB_COMM_MOD)
        Me.TP_OTHER.Controls.Add(Me.CHK_COMM_GST)
        Me.TP_OTHER.Controls.Add(Me.LabelControl38)
        Me.TP_OTHER.Controls.Add(Me.TXT_CR_LIMIT)
        Me.TP_OTHER.Controls.Add(Me.CHK_FORCE_SMS)
        Me.TP_OTHER.Controls.Add(Me.LabelControl45)
        Me.TP_OTHER.Controls.Add(Me.CHK_MAIN_ADDRESS)
        Me.TP_OTHER.Controls.Add(Me.TXT_RESIDI_ADD)
        Me.TP_OTHER.Name = "TP_OTHER"
        Me.TP_OTHER.Size = New System.Drawing.Size(984, 472)
        Me.TP_OTHER.Text = "&Other Info"
        'txtExortCommRate
        Me.txtExortCommRate.EditValue = "0.00"
        Me.txtExortCommRate.EnterMoveNextControl = True
        Me.txtExortCommRate.Location = New System.Drawing.Point(802, 320)
        Me.txtExortCommRate.Name = "txtExortCommRate"
        Me.txtExortCommRate.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExortCommRate.Properties.Appearance.Options.UseFont = True
        Me.txtExortCommRate.Properties.Appearance.Options.UseTextOptions = True
        Me.txtExortCommRate.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtExortCommRate.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtExortCommRate.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtExortCommRate.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtExortCommRate.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtExortCommRate.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtExortCommRate.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtExortCommRate.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtExortCommRate.Properties.Mask.EditMask = "f"
        Me.txtExortCommRate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtExortCommRate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtExortCommRate.Size = New System.Drawing.Size(80, 24)
        Me.txtExortCommRate.TabIndex = 40
        'LabelControl88
        Me.LabelControl88.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl88.Appearance.Options.UseFont = True
        Me.LabelControl88.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl88.Location = New System.Drawing.Point(717, 323)
        Me.LabelControl88.Name = "LabelControl88"
        Me.LabelControl88.Size = New System.Drawing.Size(79, 16)
        Me.LabelControl88.TabIndex = 147
        Me.LabelControl88.Text = "Export Rate:"
        'LabelControl87
        Me.LabelControl87.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl87.Appearance.Options.UseFont = True
        Me.LabelControl87.Appearance.Options.UseTextOptions = True
        Me.LabelControl87.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl87.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl87.Location = New System.Drawing.Point(465, 321)
        Me.LabelControl87.Name = "LabelControl87"
        Me.LabelControl87.Size = New System.Drawing.Size(112, 21)
        Me.LabelControl87.TabIndex = 145
        Me.LabelControl87.Text = "Customer Type:"
        'cmbCustomerType
        Me.cmbCustomerType.EditValue = ""
        Me.cmbCustomerType.EnterMoveNextControl = True
        Me.cmbCustomerType.Location = New System.Drawing.Point(583, 320)
        Me.cmbCustomerType.Name = "cmbCustomerType"
        Me.cmbCustomerType.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCustomerType.Properties.Appearance.Options.UseFont = True
        Me.cmbCustomerType.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCustomerType.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbCustomerType.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCustomerType.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbCustomerType.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCustomerType.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbCustomerType.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCustomerType.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbCustomerType.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCustomerType.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbCustomerType.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCustomerType.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbCustomerType.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCustomerType.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbCustomerType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCustomerType.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbCustomerType.Properties.ImmediatePopup = True
        Me.cmbCustomerType.Properties.Items.AddRange(New Object() {"LOCAL", "EXPORT"})
        Me.cmbCustomerType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCustomerType.Size = New System.Drawing.Size(128, 24)
        Me.cmbCustomerType.TabIndex = 39
        'LabelControl86
        Me.LabelControl86.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl86.Appearance.Options.UseFont = True
        Me.LabelControl86.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl86.Location = New System.Drawing.Point(717, 270)
        Me.LabelControl86.Name = "LabelControl86"
        Me.LabelControl86.Size = New System.Drawing.Size(79, 16)
        Me.LabelControl86.TabIndex = 143
        Me.LabelControl86.Text = "Nature:"
        'cmbBusinessType
        Me.cmbBusinessType.EditValue = ""
        Me.cmbBusinessType.EnterMoveNextControl = True
        Me.cmbBusinessType.Location = New System.Drawing.Point(802, 267)
        Me.cmbBusinessType.Name = "cmbBusinessType"
        Me.cmbBusinessType.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBusinessType.Properties.Appearance.Options.UseFont = True
        Me.cmbBusinessType.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBusinessType.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbBusinessType.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBusinessType.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbBusinessType.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBusinessType.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbBusinessType.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBusinessType.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbBusinessType.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBusinessType.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbBusinessType.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBusinessType.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbBusinessType.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBusinessType.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbBusinessType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBusinessType.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBusinessType.Properties.ImmediatePopup = True
        Me.cmbBusinessType.Properties.Items.AddRange(New Object() {"", "TRADERS", "MANUFACTURER", "SERVICE", "UNREGISTERED"})
        Me.cmbBusinessType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbBusinessType.Size = New System.Drawing.Size(170, 24)
        Me.cmbBusinessType.TabIndex = 37
        'cmbMsmeType
        Me.cmbMsmeType.EditValue = ""
        Me.cmbMsmeType.EnterMoveNextControl = True
        Me.cmbMsmeType.Location = New System.Drawing.Point(583, 241)
        Me.cmbMsmeType.Name = "cmbMsmeType"
        Me.cmbMsmeType.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMsmeType.Properties.Appearance.Options.UseFont = True
        Me.cmbMsmeType.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMsmeType.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbMsmeType.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMsmeType.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbMsmeType.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMsmeType.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbMsmeType.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMsmeType.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbMsmeType.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMsmeType.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbMsmeType.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMsmeType.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbMsmeType.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMsmeType.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbMsmeType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMsmeType.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbMsmeType.Properties.ImmediatePopup = True
        Me.cmbMsmeType.Properties.Items.AddRange(New Object() {"", "MICRO", "SMALL", "MEDIUM"})
        Me.cmbMsmeType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbMsmeType.Size = New System.Drawing.Size(128, 24)
        Me.cmbMsmeType.TabIndex = 34
        'LabelControl85
        Me.LabelControl85.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl85.Appearance.Options.UseFont = True
        Me.LabelControl85.Appearance.Options.UseTextOptions = True
        Me.LabelControl85.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl85.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl85.Location = New System.Drawing.Point(490, 244)
        Me.LabelControl85.Name = "LabelControl85"
        Me.LabelControl85.Size = New System.Drawing.Size(87, 16)
        Me.LabelControl85.TabIndex = 141
        Me.LabelControl85.Text = "MSME Type:"
        'GBOX_PCK_PERC
        Me.GBOX_PCK_PERC.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBOX_PCK_PERC.Appearance.Options.UseFont = True
        Me.GBOX_PCK_PERC.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBOX_PCK_PERC.AppearanceCaption.ForeColor = System.Drawing.Color.Blue
        Me.GBOX_PCK_PERC.AppearanceCaption.Options.UseFont = True
        Me.GBOX_PCK_PERC.AppearanceCaption.Options.UseForeColor = True
        Me.GBOX_PCK_PERC.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GBOX_PCK_PERC.Controls.Add(Me.LNK_PACKPERC_LIST)
        Me.GBOX_PCK_PERC.Controls.Add(Me.FLX_PCK_PERC)
        Me.GBOX_PCK_PERC.Location = New System.Drawing.Point(354, 382)
        Me.GBOX_PCK_PERC.Name = "GBOX_PCK_PERC"
        Me.GBOX_PCK_PERC.Size = New System.Drawing.Size(177, 180)
        Me.GBOX_PCK_PERC.TabIndex = 8
        Me.GBOX_PCK_PERC.TabStop = True
        Me.GBOX_PCK_PERC.Text = "Packing %"
        'LNK_PACKPERC_LIST
        Me.LNK_PACKPERC_LIST.AutoSize = True
        Me.LNK_PACKPERC_LIST.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LNK_PACKPERC_LIST.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LNK_PACKPERC_LIST.Location = New System.Drawing.Point(116, 159)
        Me.LNK_PACKPERC_LIST.Name = "LNK_PACKPERC_LIST"
        Me.LNK_PACKPERC_LIST.Size = New System.Drawing.Size(57, 17)
        Me.LNK_PACKPERC_LIST.TabIndex = 2
        Me.LNK_PACKPERC_LIST.TabStop = True
        Me.LNK_PACKPERC_LIST.Text = "OK [Esc]"
        'FLX_PCK_PERC
        Me.FLX_PCK_PERC.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_PCK_PERC.AutoSearchDelay = 2.0R
        Me.FLX_PCK_PERC.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_PCK_PERC.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_PCK_PERC.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_PCK_PERC.Location = New System.Drawing.Point(3, 25)
        Me.FLX_PCK_PERC.Name = "FLX_PCK_PERC"
        Me.FLX_PCK_PERC.Rows.DefaultSize = 22
        Me.FLX_PCK_PERC.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_PCK_PERC.ShowCellLabels = True
        Me.FLX_PCK_PERC.Size = New System.Drawing.Size(170, 134)
        Me.FLX_PCK_PERC.StyleInfo = resources.GetString("FLX_PCK_PERC.StyleInfo")
        Me.FLX_PCK_PERC.TabIndex = 1
        'LabelControl83
        Me.LabelControl83.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl83.Appearance.Options.UseFont = True
        Me.LabelControl83.Appearance.Options.UseTextOptions = True
        Me.LabelControl83.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl83.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl83.Location = New System.Drawing.Point(465, 294)
        Me.LabelControl83.Name = "LabelControl83"
        Me.LabelControl83.Size = New System.Drawing.Size(112, 21)
        Me.LabelControl83.TabIndex = 140
        Me.LabelControl83.Text = "In retail billing:"
        'CMB_RETAILCB
        Me.CMB_RETAILCB.EditValue = ""
        Me.CMB_RETAILCB.EnterMoveNextControl = True
        Me.CMB_RETAILCB.Location = New System.Drawing.Point(583, 293)
        Me.CMB_RETAILCB.Name = "CMB_RETAILCB"
        Me.CMB_RETAILCB.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_RETAILCB.Properties.Appearance.Options.UseFont = True
        Me.CMB_RETAILCB.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RETAILCB.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_RETAILCB.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RETAILCB.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_RETAILCB.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RETAILCB.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_RETAILCB.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RETAILCB.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_RETAILCB.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RETAILCB.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_RETAILCB.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RETAILCB.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_RETAILCB.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_RETAILCB.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_RETAILCB.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_RETAILCB.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_RETAILCB.Properties.ImmediatePopup = True
        Me.CMB_RETAILCB.Properties.Items.AddRange(New Object() {"", "CASH", "BANK"})
        Me.CMB_RETAILCB.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_RETAILCB.Size = New System.Drawing.Size(128, 24)
        Me.CMB_RETAILCB.TabIndex = 38
        'GBOX_DHARA
        Me.GBOX_DHARA.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBOX_DHARA.Appearance.Options.UseFont = True
        Me.GBOX_DHARA.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBOX_DHARA.AppearanceCaption.ForeColor = System.Drawing.Color.Blue
        Me.GBOX_DHARA.AppearanceCaption.Options.UseFont = True
        Me.GBOX_DHARA.AppearanceCaption.Options.UseForeColor = True
        Me.GBOX_DHARA.Controls.Add(Me.LNK_DHARA_LIST)
        Me.GBOX_DHARA.Controls.Add(Me.FLX_DHARA)
        Me.GBOX_DHARA.Location = New System.Drawing.Point(175, 270)
        Me.GBOX_DHARA.Name = "GBOX_DHARA"
        Me.GBOX_DHARA.Size = New System.Drawing.Size(177, 180)
        Me.GBOX_DHARA.TabIndex = 10
        Me.GBOX_DHARA.TabStop = True
        Me.GBOX_DHARA.Text = "Dhara"
        'LNK_DHARA_LIST
        Me.LNK_DHARA_LIST.AutoSize = True
        Me.LNK_DHARA_LIST.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LNK_DHARA_LIST.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LNK_DHARA_LIST.Location = New System.Drawing.Point(116, 160)
        Me.LNK_DHARA_LIST.Name = "LNK_DHARA_LIST"
        Me.LNK_DHARA_LIST.Size = New System.Drawing.Size(57, 17)
        Me.LNK_DHARA_LIST.TabIndex = 2
        Me.LNK_DHARA_LIST.TabStop = True
        Me.LNK_DHARA_LIST.Text = "OK [Esc]"
        'FLX_DHARA
        Me.FLX_DHARA.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_DHARA.AutoSearchDelay = 2.0R
        Me.FLX_DHARA.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_DHARA.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_DHARA.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_DHARA.Location = New System.Drawing.Point(3, 25)
        Me.FLX_DHARA.Name = "FLX_DHARA"
        Me.FLX_DHARA.Rows.DefaultSize = 22
        Me.FLX_DHARA.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_DHARA.ShowCellLabels = True
        Me.FLX_DHARA.Size = New System.Drawing.Size(170, 134)
        Me.FLX_DHARA.StyleInfo = resources.GetString("FLX_DHARA.StyleInfo")
        Me.FLX_DHARA.TabIndex = 1
        'TXT_TCS_RATE
        Me.TXT_TCS_RATE.EditValue = "0.00"
        Me.TXT_TCS_RATE.EnterMoveNextControl = True
        Me.TXT_TCS_RATE.Location = New System.Drawing.Point(397, 274)
        Me.TXT_TCS_RATE.Name = "TXT_TCS_RATE"
        Me.TXT_TCS_RATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TCS_RATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_TCS_RATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TCS_RATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TCS_RATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TCS_RATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TCS_RATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TCS_RATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TCS_RATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TCS_RATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TCS_RATE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_TCS_RATE.Properties.Mask.EditMask = "f"
        Me.TXT_TCS_RATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_TCS_RATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_TCS_RATE.Size = New System.Drawing.Size(62, 24)
        Me.TXT_TCS_RATE.TabIndex = 20
        'LabelControl80
        Me.LabelControl80.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl80.Appearance.Options.UseFont = True
        Me.LabelControl80.Appearance.Options.UseTextOptions = True
        Me.LabelControl80.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl80.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl80.Location = New System.Drawing.Point(282, 277)
        Me.LabelControl80.Name = "LabelControl80"
        Me.LabelControl80.Size = New System.Drawing.Size(113, 16)
        Me.LabelControl80.TabIndex = 138
        Me.LabelControl80.Text = "TCS %:"
        'TXT_BOXLESS
        Me.TXT_BOXLESS.EditValue = "0.00"
        Me.TXT_BOXLESS.EnterMoveNextControl = True
        Me.TXT_BOXLESS.Location = New System.Drawing.Point(397, 248)
        Me.TXT_BOXLESS.Name = "TXT_BOXLESS"
        Me.TXT_BOXLESS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BOXLESS.Properties.Appearance.Options.UseFont = True
        Me.TXT_BOXLESS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BOXLESS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BOXLESS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BOXLESS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BOXLESS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BOXLESS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BOXLESS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BOXLESS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BOXLESS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BOXLESS.Properties.Mask.EditMask = "f"
        Me.TXT_BOXLESS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BOXLESS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BOXLESS.Size = New System.Drawing.Size(62, 24)
        Me.TXT_BOXLESS.TabIndex = 19
        'LabelControl79
        Me.LabelControl79.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl79.Appearance.Options.UseFont = True
        Me.LabelControl79.Appearance.Options.UseTextOptions = True
        Me.LabelControl79.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl79.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl79.Location = New System.Drawing.Point(282, 251)
        Me.LabelControl79.Name = "LabelControl79"
        Me.LabelControl79.Size = New System.Drawing.Size(113, 16)
        Me.LabelControl79.TabIndex = 136
        Me.LabelControl79.Text = "Box Less Rate:"
        'TXT_MSME_DT
        Me.TXT_MSME_DT.EditValue = New Date(2021, 9, 1, 18, 41, 44, 0)
        Me.TXT_MSME_DT.EnterMoveNextControl = True
        Me.TXT_MSME_DT.Location = New System.Drawing.Point(583, 267)
        Me.TXT_MSME_DT.Name = "TXT_MSME_DT"
        Me.TXT_MSME_DT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_MSME_DT.Properties.Appearance.Options.UseFont = True
        Me.TXT_MSME_DT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MSME_DT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_MSME_DT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MSME_DT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.TXT_MSME_DT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MSME_DT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_MSME_DT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MSME_DT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_MSME_DT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_MSME_DT.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_MSME_DT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_MSME_DT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_MSME_DT.Size = New System.Drawing.Size(128, 24)
        Me.TXT_MSME_DT.TabIndex = 36
        'LabelControl78
        Me.LabelControl78.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl78.Appearance.Options.UseFont = True
        Me.LabelControl78.Appearance.Options.UseTextOptions = True
        Me.LabelControl78.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl78.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl78.Location = New System.Drawing.Point(465, 268)
        Me.LabelControl78.Name = "LabelControl78"
        Me.LabelControl78.Size = New System.Drawing.Size(112, 21)
        Me.LabelControl78.TabIndex = 134
        Me.LabelControl78.Text = "MSME Reg. Date:"
        'LabelControl77
        Me.LabelControl77.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl77.Appearance.Options.UseFont = True
        Me.LabelControl77.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl77.Location = New System.Drawing.Point(717, 244)
        Me.LabelControl77.Name = "LabelControl77"
        Me.LabelControl77.Size = New System.Drawing.Size(79, 16)
        Me.LabelControl77.TabIndex = 133
        Me.LabelControl77.Text = "MSME No.:"
        'TXT_MSME_NO
        Me.TXT_MSME_NO.EditValue = ""
        Me.TXT_MSME_NO.EnterMoveNextControl = True
        Me.TXT_MSME_NO.Location = New System.Drawing.Point(802, 241)
        Me.TXT_MSME_NO.Name = "TXT_MSME_NO"
        Me.TXT_MSME_NO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_MSME_NO.Properties.Appearance.Options.UseFont = True
        Me.TXT_MSME_NO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MSME_NO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_MSME_NO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MSME_NO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_MSME_NO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MSME_NO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_MSME_NO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_MSME_NO.Properties.MaxLength = 20
        Me.TXT_MSME_NO.Size = New System.Drawing.Size(170, 24)
        Me.TXT_MSME_NO.TabIndex = 35
        'LabelControl76
        Me.LabelControl76.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl76.Appearance.Options.UseFont = True
        Me.LabelControl76.Appearance.Options.UseTextOptions = True
        Me.LabelControl76.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl76.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl76.Location = New System.Drawing.Point(476, 218)
        Me.LabelControl76.Name = "LabelControl76"
        Me.LabelControl76.Size = New System.Drawing.Size(101, 16)
        Me.LabelControl76.TabIndex = 131
        Me.LabelControl76.Text = "Invoice Layout:"
        'CmbInvLayout
        Me.CmbInvLayout.EditValue = ""
        Me.CmbInvLayout.EnterMoveNextControl = True
        Me.CmbInvLayout.Location = New System.Drawing.Point(583, 215)
        Me.CmbInvLayout.Name = "CmbInvLayout"
        Me.CmbInvLayout.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbInvLayout.Properties.Appearance.Options.UseFont = True
        Me.CmbInvLayout.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbInvLayout.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CmbInvLayout.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbInvLayout.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CmbInvLayout.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbInvLayout.Properties.AppearanceFocused.Options.UseFont = True
        Me.CmbInvLayout.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbInvLayout.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CmbInvLayout.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbInvLayout.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CmbInvLayout.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbInvLayout.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CmbInvLayout.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbInvLayout.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CmbInvLayout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbInvLayout.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CmbInvLayout.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbInvLayout.Size = New System.Drawing.Size(389, 24)
        Me.CmbInvLayout.TabIndex = 33
        'TXT_FLD_RATE
        Me.TXT_FLD_RATE.EditValue = "0.00"
        Me.TXT_FLD_RATE.EnterMoveNextControl = True
        Me.TXT_FLD_RATE.Location = New System.Drawing.Point(397, 222)
        Me.TXT_FLD_RATE.Name = "TXT_FLD_RATE"
        Me.TXT_FLD_RATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FLD_RATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_FLD_RATE.Properties.Appearance.Options.UseTextOptions = True
    End Sub

End Class
