Partial Class itemproduct
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(itemproduct))
        Me.chkbx_EnbleVat = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_al_desc = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_hsncode = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_bathno = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.NumEdtPack = New C1.Win.C1Input.C1NumericEdit()
        Me.lbl_pack = New System.Windows.Forms.Label()
        Me.txt_Code = New System.Windows.Forms.TextBox()
        Me.cmb_Items = New System.Windows.Forms.ComboBox()
        Me.cmb_IT_GpName = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NumEditCut = New C1.Win.C1Input.C1NumericEdit()
        Me.cmb_PER = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumEdtSPrice = New C1.Win.C1Input.C1NumericEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkBxRateIncVAT = New System.Windows.Forms.CheckBox()
        Me.NumEdtVATPerc = New C1.Win.C1Input.C1NumericEdit()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumEdtRate = New C1.Win.C1Input.C1NumericEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescptn = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider()
        Me.btn_Refresh = New System.Windows.Forms.Button()
        Me.gpItems = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TXT_GSTPERC = New C1.Win.C1Input.C1NumericEdit()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.BTN_BROWSE = New System.Windows.Forms.Button()
        Me.IMG_ITEM = New DevExpress.XtraEditors.PictureEdit()
        Me.CMB_COMPANY = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CMB_GCESS = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CMB_GSTSLB = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TXT_MTR_DETLS = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TXT_BRAND = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CMB_COLOUR = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TXT_FOLD = New C1.Win.C1Input.C1NumericEdit()
        Me.TXT_SIZE = New C1.Win.C1Input.C1NumericEdit()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TXT_WIDTH = New C1.Win.C1Input.C1NumericEdit()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TXT_LENGTH = New C1.Win.C1Input.C1NumericEdit()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.R_05 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.R_04 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.R_03 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.R_02 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.R_01 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.numRetail = New C1.Win.C1Input.C1NumericEdit()
        Me.cmb_subgroup = New System.Windows.Forms.ComboBox()
        Me.lbl_subgrp = New System.Windows.Forms.Label()
        Me.chkStock = New System.Windows.Forms.CheckBox()
        Me.btn_delete = New System.Windows.Forms.Button()
        Me.DEL_UNUSED = New System.Windows.Forms.Button()
        CType(Me.NumEdtPack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumEditCut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumEdtSPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumEdtVATPerc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumEdtRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpItems.SuspendLayout()
        CType(Me.TXT_GSTPERC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_ITEM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FOLD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SIZE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_WIDTH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_LENGTH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkbx_EnbleVat
        '
        Me.chkbx_EnbleVat.AutoSize = True
        Me.chkbx_EnbleVat.BackColor = System.Drawing.Color.Transparent
        Me.chkbx_EnbleVat.Location = New System.Drawing.Point(11, 420)
        Me.chkbx_EnbleVat.Name = "chkbx_EnbleVat"
        Me.chkbx_EnbleVat.Size = New System.Drawing.Size(161, 18)
        Me.chkbx_EnbleVat.TabIndex = 28
        Me.chkbx_EnbleVat.Text = "Enable &VAT on this Item"
        Me.chkbx_EnbleVat.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkRed
        Me.Label10.Location = New System.Drawing.Point(9, 494)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(561, 32)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Add/Less Description reference of the VAT, which is set in Add/Less Master. It wi" &
    "ll be used for posting VAT data into accounts."
        '
        'cmb_al_desc
        '
        Me.cmb_al_desc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_al_desc.FormattingEnabled = True
        Me.cmb_al_desc.Location = New System.Drawing.Point(102, 444)
        Me.cmb_al_desc.Name = "cmb_al_desc"
        Me.cmb_al_desc.Size = New System.Drawing.Size(468, 22)
        Me.cmb_al_desc.TabIndex = 30
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(8, 447)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(91, 14)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Add/Less Desc:"
        '
        'txt_hsncode
        '
        Me.txt_hsncode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_hsncode.Location = New System.Drawing.Point(287, 205)
        Me.txt_hsncode.MaxLength = 15
        Me.txt_hsncode.Name = "txt_hsncode"
        Me.txt_hsncode.Size = New System.Drawing.Size(100, 22)
        Me.txt_hsncode.TabIndex = 12
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(208, 208)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 14)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "HSN Code:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(348, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(69, 14)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Item Code:"
        '
        'txt_bathno
        '
        Me.txt_bathno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_bathno.Location = New System.Drawing.Point(102, 205)
        Me.txt_bathno.MaxLength = 15
        Me.txt_bathno.Name = "txt_bathno"
        Me.txt_bathno.Size = New System.Drawing.Size(100, 22)
        Me.txt_bathno.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(8, 208)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 14)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Batch No.:"
        '
        'NumEdtPack
        '
        Me.NumEdtPack.DataType = GetType(Short)
        Me.NumEdtPack.DisplayFormat.CustomFormat = "######0"
        Me.NumEdtPack.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtPack.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtPack.DisplayFormat.NullText = "0"
        Me.NumEdtPack.EditFormat.CustomFormat = "######0"
        Me.NumEdtPack.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtPack.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtPack.EditFormat.NullText = "0"
        Me.NumEdtPack.Label = Me.lbl_pack
        Me.NumEdtPack.Location = New System.Drawing.Point(470, 179)
        Me.NumEdtPack.Name = "NumEdtPack"
        Me.NumEdtPack.NullText = "0"
        Me.NumEdtPack.Size = New System.Drawing.Size(100, 22)
        Me.NumEdtPack.TabIndex = 10
        Me.NumEdtPack.Tag = Nothing
        Me.NumEdtPack.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEdtPack.Value = CType(0, Short)
        Me.NumEdtPack.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEdtPack.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'lbl_pack
        '
        Me.lbl_pack.AutoSize = True
        Me.lbl_pack.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pack.Location = New System.Drawing.Point(393, 182)
        Me.lbl_pack.Name = "lbl_pack"
        Me.lbl_pack.Size = New System.Drawing.Size(36, 14)
        Me.lbl_pack.TabIndex = 18
        Me.lbl_pack.Text = "Pack:"
        '
        'txt_Code
        '
        Me.txt_Code.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Code.Location = New System.Drawing.Point(426, 21)
        Me.txt_Code.MaxLength = 20
        Me.txt_Code.Name = "txt_Code"
        Me.txt_Code.Size = New System.Drawing.Size(144, 22)
        Me.txt_Code.TabIndex = 1
        '
        'cmb_Items
        '
        Me.cmb_Items.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_Items.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_Items.FormattingEnabled = True
        Me.cmb_Items.Location = New System.Drawing.Point(102, 21)
        Me.cmb_Items.MaxLength = 79
        Me.cmb_Items.Name = "cmb_Items"
        Me.cmb_Items.Size = New System.Drawing.Size(243, 22)
        Me.cmb_Items.TabIndex = 0
        '
        'cmb_IT_GpName
        '
        Me.cmb_IT_GpName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_IT_GpName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_IT_GpName.FormattingEnabled = True
        Me.cmb_IT_GpName.Location = New System.Drawing.Point(102, 45)
        Me.cmb_IT_GpName.Name = "cmb_IT_GpName"
        Me.cmb_IT_GpName.Size = New System.Drawing.Size(243, 22)
        Me.cmb_IT_GpName.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(8, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 14)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Item Group:"
        '
        'NumEditCut
        '
        Me.NumEditCut.Calculator.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumEditCut.DataType = GetType(Double)
        Me.NumEditCut.DisplayFormat.CustomFormat = "######0.000"
        Me.NumEditCut.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEditCut.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEditCut.DisplayFormat.NullText = "0"
        Me.NumEditCut.EditFormat.CustomFormat = "######0.000"
        Me.NumEditCut.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEditCut.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEditCut.EditFormat.NullText = "0"
        Me.NumEditCut.Location = New System.Drawing.Point(102, 179)
        Me.NumEditCut.Name = "NumEditCut"
        Me.NumEditCut.NullText = "0"
        Me.NumEditCut.Size = New System.Drawing.Size(100, 22)
        Me.NumEditCut.TabIndex = 8
        Me.NumEditCut.Tag = Nothing
        Me.NumEditCut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEditCut.Value = 0R
        Me.NumEditCut.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEditCut.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'cmb_PER
        '
        Me.cmb_PER.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_PER.FormattingEnabled = True
        Me.cmb_PER.Location = New System.Drawing.Point(287, 179)
        Me.cmb_PER.Name = "cmb_PER"
        Me.cmb_PER.Size = New System.Drawing.Size(100, 22)
        Me.cmb_PER.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(208, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 14)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "PER:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(8, 182)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 14)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Unit/Cut:"
        '
        'NumEdtSPrice
        '
        Me.NumEdtSPrice.DataType = GetType(Double)
        Me.NumEdtSPrice.DisplayFormat.CustomFormat = "#########0.000"
        Me.NumEdtSPrice.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtSPrice.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtSPrice.DisplayFormat.NullText = "0"
        Me.NumEdtSPrice.EditFormat.CustomFormat = "#########0.000"
        Me.NumEdtSPrice.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtSPrice.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtSPrice.EditFormat.NullText = "0"
        Me.NumEdtSPrice.Location = New System.Drawing.Point(287, 153)
        Me.NumEdtSPrice.Name = "NumEdtSPrice"
        Me.NumEdtSPrice.NullText = "0"
        Me.NumEdtSPrice.Size = New System.Drawing.Size(100, 22)
        Me.NumEdtSPrice.TabIndex = 6
        Me.NumEdtSPrice.Tag = Nothing
        Me.NumEdtSPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEdtSPrice.Value = 0R
        Me.NumEdtSPrice.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEdtSPrice.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(208, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 14)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Sale/Whole:"
        '
        'chkBxRateIncVAT
        '
        Me.chkBxRateIncVAT.AutoSize = True
        Me.chkBxRateIncVAT.BackColor = System.Drawing.Color.Transparent
        Me.chkBxRateIncVAT.Location = New System.Drawing.Point(213, 471)
        Me.chkBxRateIncVAT.Name = "chkBxRateIncVAT"
        Me.chkBxRateIncVAT.Size = New System.Drawing.Size(145, 18)
        Me.chkBxRateIncVAT.TabIndex = 32
        Me.chkBxRateIncVAT.Text = "Price &Inclusive of VAT"
        Me.chkBxRateIncVAT.UseVisualStyleBackColor = False
        '
        'NumEdtVATPerc
        '
        Me.NumEdtVATPerc.DataType = GetType(Double)
        Me.NumEdtVATPerc.DisplayFormat.CustomFormat = "##0.000"
        Me.NumEdtVATPerc.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtVATPerc.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtVATPerc.DisplayFormat.NullText = "0"
        Me.NumEdtVATPerc.EditFormat.CustomFormat = "##0.000"
        Me.NumEdtVATPerc.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtVATPerc.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtVATPerc.EditFormat.NullText = "0"
        Me.NumEdtVATPerc.Enabled = False
        Me.NumEdtVATPerc.Location = New System.Drawing.Point(102, 469)
        Me.NumEdtVATPerc.Name = "NumEdtVATPerc"
        Me.NumEdtVATPerc.NullText = "0"
        Me.NumEdtVATPerc.Size = New System.Drawing.Size(105, 22)
        Me.NumEdtVATPerc.TabIndex = 31
        Me.NumEdtVATPerc.Tag = Nothing
        Me.NumEdtVATPerc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEdtVATPerc.Value = 0R
        Me.NumEdtVATPerc.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEdtVATPerc.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(8, 472)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 14)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Percentage:"
        '
        'NumEdtRate
        '
        Me.NumEdtRate.DataType = GetType(Double)
        Me.NumEdtRate.DisplayFormat.CustomFormat = "#########0.000"
        Me.NumEdtRate.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtRate.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtRate.DisplayFormat.NullText = "0"
        Me.NumEdtRate.EditFormat.CustomFormat = "#########0.000"
        Me.NumEdtRate.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtRate.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtRate.EditFormat.NullText = "0"
        Me.NumEdtRate.Location = New System.Drawing.Point(102, 153)
        Me.NumEdtRate.Name = "NumEdtRate"
        Me.NumEdtRate.NullText = "0"
        Me.NumEdtRate.Size = New System.Drawing.Size(100, 22)
        Me.NumEdtRate.TabIndex = 5
        Me.NumEdtRate.Tag = Nothing
        Me.NumEdtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEdtRate.Value = 0R
        Me.NumEdtRate.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEdtRate.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(8, 156)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 14)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Purchase/Semi:"
        '
        'txtDescptn
        '
        Me.txtDescptn.Location = New System.Drawing.Point(102, 95)
        Me.txtDescptn.MaxLength = 1000
        Me.txtDescptn.Multiline = True
        Me.txtDescptn.Name = "txtDescptn"
        Me.txtDescptn.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDescptn.Size = New System.Drawing.Size(243, 55)
        Me.txtDescptn.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(8, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 14)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Description:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Item/Quality:"
        '
        'btn_save
        '
        Me.btn_save.Location = New System.Drawing.Point(361, 535)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(110, 30)
        Me.btn_save.TabIndex = 1
        Me.btn_save.Text = "&Save [Ctrl+S]"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(473, 535)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(110, 30)
        Me.btn_Close.TabIndex = 3
        Me.btn_Close.Text = "&Close [F9]"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Location = New System.Drawing.Point(249, 535)
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(110, 30)
        Me.btn_Refresh.TabIndex = 2
        Me.btn_Refresh.TabStop = False
        Me.btn_Refresh.Text = "Re&fresh [F5]"
        Me.btn_Refresh.UseVisualStyleBackColor = True
        '
        'gpItems
        '
        Me.gpItems.Controls.Add(Me.TXT_GSTPERC)
        Me.gpItems.Controls.Add(Me.Label30)
        Me.gpItems.Controls.Add(Me.BTN_BROWSE)
        Me.gpItems.Controls.Add(Me.IMG_ITEM)
        Me.gpItems.Controls.Add(Me.CMB_COMPANY)
        Me.gpItems.Controls.Add(Me.Label29)
        Me.gpItems.Controls.Add(Me.CMB_GCESS)
        Me.gpItems.Controls.Add(Me.Label28)
        Me.gpItems.Controls.Add(Me.CMB_GSTSLB)
        Me.gpItems.Controls.Add(Me.Label27)
        Me.gpItems.Controls.Add(Me.TXT_MTR_DETLS)
        Me.gpItems.Controls.Add(Me.Label26)
        Me.gpItems.Controls.Add(Me.TXT_BRAND)
        Me.gpItems.Controls.Add(Me.Label25)
        Me.gpItems.Controls.Add(Me.CMB_COLOUR)
        Me.gpItems.Controls.Add(Me.Label24)
        Me.gpItems.Controls.Add(Me.Label23)
        Me.gpItems.Controls.Add(Me.TXT_FOLD)
        Me.gpItems.Controls.Add(Me.TXT_SIZE)
        Me.gpItems.Controls.Add(Me.Label22)
        Me.gpItems.Controls.Add(Me.Label21)
        Me.gpItems.Controls.Add(Me.TXT_WIDTH)
        Me.gpItems.Controls.Add(Me.Label20)
        Me.gpItems.Controls.Add(Me.TXT_LENGTH)
        Me.gpItems.Controls.Add(Me.Label19)
        Me.gpItems.Controls.Add(Me.R_05)
        Me.gpItems.Controls.Add(Me.Label18)
        Me.gpItems.Controls.Add(Me.R_04)
        Me.gpItems.Controls.Add(Me.Label17)
        Me.gpItems.Controls.Add(Me.R_03)
        Me.gpItems.Controls.Add(Me.Label12)
        Me.gpItems.Controls.Add(Me.R_02)
        Me.gpItems.Controls.Add(Me.Label11)
        Me.gpItems.Controls.Add(Me.R_01)
        Me.gpItems.Controls.Add(Me.Label9)
        Me.gpItems.Controls.Add(Me.numRetail)
        Me.gpItems.Controls.Add(Me.cmb_subgroup)
        Me.gpItems.Controls.Add(Me.lbl_subgrp)
        Me.gpItems.Controls.Add(Me.chkStock)
        Me.gpItems.Controls.Add(Me.chkbx_EnbleVat)
        Me.gpItems.Controls.Add(Me.cmb_IT_GpName)
        Me.gpItems.Controls.Add(Me.Label10)
        Me.gpItems.Controls.Add(Me.Label2)
        Me.gpItems.Controls.Add(Me.cmb_al_desc)
        Me.gpItems.Controls.Add(Me.Label3)
        Me.gpItems.Controls.Add(Me.Label16)
        Me.gpItems.Controls.Add(Me.txtDescptn)
        Me.gpItems.Controls.Add(Me.txt_hsncode)
        Me.gpItems.Controls.Add(Me.Label4)
        Me.gpItems.Controls.Add(Me.Label15)
        Me.gpItems.Controls.Add(Me.NumEdtRate)
        Me.gpItems.Controls.Add(Me.Label14)
        Me.gpItems.Controls.Add(Me.Label5)
        Me.gpItems.Controls.Add(Me.txt_bathno)
        Me.gpItems.Controls.Add(Me.NumEdtVATPerc)
        Me.gpItems.Controls.Add(Me.Label13)
        Me.gpItems.Controls.Add(Me.chkBxRateIncVAT)
        Me.gpItems.Controls.Add(Me.Label1)
        Me.gpItems.Controls.Add(Me.NumEdtSPrice)
        Me.gpItems.Controls.Add(Me.Label6)
        Me.gpItems.Controls.Add(Me.Label7)
        Me.gpItems.Controls.Add(Me.NumEdtPack)
        Me.gpItems.Controls.Add(Me.cmb_PER)
        Me.gpItems.Controls.Add(Me.lbl_pack)
        Me.gpItems.Controls.Add(Me.NumEditCut)
        Me.gpItems.Controls.Add(Me.txt_Code)
        Me.gpItems.Controls.Add(Me.Label8)
        Me.gpItems.Controls.Add(Me.cmb_Items)
        Me.gpItems.Location = New System.Drawing.Point(1, 1)
        Me.gpItems.Name = "gpItems"
        Me.gpItems.Size = New System.Drawing.Size(582, 528)
        Me.gpItems.TabIndex = 0
        Me.gpItems.Text = "Item/Quality"
        Me.gpItems.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'TXT_GSTPERC
        '
        Me.TXT_GSTPERC.DataType = GetType(Double)
        Me.TXT_GSTPERC.DisplayFormat.CustomFormat = "##0.000"
        Me.TXT_GSTPERC.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_GSTPERC.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_GSTPERC.DisplayFormat.NullText = "0"
        Me.TXT_GSTPERC.EditFormat.CustomFormat = "##0.000"
        Me.TXT_GSTPERC.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_GSTPERC.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_GSTPERC.EditFormat.NullText = "0"
        Me.TXT_GSTPERC.Location = New System.Drawing.Point(483, 392)
        Me.TXT_GSTPERC.Name = "TXT_GSTPERC"
        Me.TXT_GSTPERC.NullText = "0"
        Me.TXT_GSTPERC.Size = New System.Drawing.Size(87, 22)
        Me.TXT_GSTPERC.TabIndex = 27
        Me.TXT_GSTPERC.Tag = Nothing
        Me.TXT_GSTPERC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_GSTPERC.Value = 0R
        Me.TXT_GSTPERC.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.TXT_GSTPERC.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(423, 395)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(50, 14)
        Me.Label30.TabIndex = 63
        Me.Label30.Text = "GST %:"
        '
        'BTN_BROWSE
        '
        Me.BTN_BROWSE.Location = New System.Drawing.Point(479, 68)
        Me.BTN_BROWSE.Name = "BTN_BROWSE"
        Me.BTN_BROWSE.Size = New System.Drawing.Size(91, 61)
        Me.BTN_BROWSE.TabIndex = 62
        Me.BTN_BROWSE.TabStop = False
        Me.BTN_BROWSE.Text = "Browse Image [Ctrl+F8]"
        Me.BTN_BROWSE.UseVisualStyleBackColor = True
        '
        'IMG_ITEM
        '
        Me.IMG_ITEM.Location = New System.Drawing.Point(351, 45)
        Me.IMG_ITEM.Name = "IMG_ITEM"
        Me.IMG_ITEM.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.IMG_ITEM.Properties.Appearance.Options.UseBackColor = True
        Me.IMG_ITEM.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.IMG_ITEM.Properties.ShowMenu = False
        Me.IMG_ITEM.Properties.ShowZoomSubMenu = DevExpress.Utils.DefaultBoolean.[False]
        Me.IMG_ITEM.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.IMG_ITEM.Size = New System.Drawing.Size(123, 104)
        Me.IMG_ITEM.TabIndex = 61
        Me.IMG_ITEM.TabStop = True
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_COMPANY.FormattingEnabled = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(102, 366)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Size = New System.Drawing.Size(468, 22)
        Me.CMB_COMPANY.TabIndex = 24
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(8, 369)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(61, 14)
        Me.Label29.TabIndex = 60
        Me.Label29.Text = "Company:"
        '
        'CMB_GCESS
        '
        Me.CMB_GCESS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CMB_GCESS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMB_GCESS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GCESS.FormattingEnabled = True
        Me.CMB_GCESS.Items.AddRange(New Object() {"", "GST 5%", "GST 12%", "GST 18%", "GST 28%"})
        Me.CMB_GCESS.Location = New System.Drawing.Point(317, 392)
        Me.CMB_GCESS.MaxLength = 50
        Me.CMB_GCESS.Name = "CMB_GCESS"
        Me.CMB_GCESS.Size = New System.Drawing.Size(100, 22)
        Me.CMB_GCESS.TabIndex = 26
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(252, 395)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(62, 14)
        Me.Label28.TabIndex = 59
        Me.Label28.Text = "GST Cess:"
        '
        'CMB_GSTSLB
        '
        Me.CMB_GSTSLB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CMB_GSTSLB.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMB_GSTSLB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GSTSLB.FormattingEnabled = True
        Me.CMB_GSTSLB.Items.AddRange(New Object() {"", "GST 5%", "GST 12%", "GST 18%", "GST 28%", "GST 3%"})
        Me.CMB_GSTSLB.Location = New System.Drawing.Point(102, 392)
        Me.CMB_GSTSLB.MaxLength = 50
        Me.CMB_GSTSLB.Name = "CMB_GSTSLB"
        Me.CMB_GSTSLB.Size = New System.Drawing.Size(144, 22)
        Me.CMB_GSTSLB.TabIndex = 25
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(8, 395)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(76, 14)
        Me.Label27.TabIndex = 58
        Me.Label27.Text = "GST % Slab:"
        '
        'TXT_MTR_DETLS
        '
        Me.TXT_MTR_DETLS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_MTR_DETLS.Location = New System.Drawing.Point(102, 341)
        Me.TXT_MTR_DETLS.MaxLength = 100
        Me.TXT_MTR_DETLS.Name = "TXT_MTR_DETLS"
        Me.TXT_MTR_DETLS.Size = New System.Drawing.Size(468, 22)
        Me.TXT_MTR_DETLS.TabIndex = 23
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(8, 344)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(77, 14)
        Me.Label26.TabIndex = 56
        Me.Label26.Text = "Meter Detail:"
        '
        'TXT_BRAND
        '
        Me.TXT_BRAND.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BRAND.Location = New System.Drawing.Point(336, 316)
        Me.TXT_BRAND.MaxLength = 50
        Me.TXT_BRAND.Name = "TXT_BRAND"
        Me.TXT_BRAND.Size = New System.Drawing.Size(234, 22)
        Me.TXT_BRAND.TabIndex = 22
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(284, 319)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(42, 14)
        Me.Label25.TabIndex = 54
        Me.Label25.Text = "Brand:"
        '
        'CMB_COLOUR
        '
        Me.CMB_COLOUR.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CMB_COLOUR.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMB_COLOUR.FormattingEnabled = True
        Me.CMB_COLOUR.Location = New System.Drawing.Point(102, 316)
        Me.CMB_COLOUR.MaxLength = 50
        Me.CMB_COLOUR.Name = "CMB_COLOUR"
        Me.CMB_COLOUR.Size = New System.Drawing.Size(144, 22)
        Me.CMB_COLOUR.TabIndex = 21
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(8, 319)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(45, 14)
        Me.Label24.TabIndex = 52
        Me.Label24.Text = "Colour:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(393, 265)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(33, 14)
        Me.Label23.TabIndex = 51
        Me.Label23.Text = "Fold:"
        Me.Label23.Visible = False
        '
        'TXT_FOLD
        '
        Me.TXT_FOLD.DataType = GetType(Double)
        Me.TXT_FOLD.DisplayFormat.CustomFormat = "#########0.000"
        Me.TXT_FOLD.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_FOLD.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FOLD.DisplayFormat.NullText = "0"
        Me.TXT_FOLD.EditFormat.CustomFormat = "#########0.000"
        Me.TXT_FOLD.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_FOLD.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FOLD.EditFormat.NullText = "0"
        Me.TXT_FOLD.Location = New System.Drawing.Point(483, 262)
        Me.TXT_FOLD.Name = "TXT_FOLD"
        Me.TXT_FOLD.NullText = "0"
        Me.TXT_FOLD.Size = New System.Drawing.Size(87, 22)
        Me.TXT_FOLD.TabIndex = 50
        Me.TXT_FOLD.Tag = Nothing
        Me.TXT_FOLD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_FOLD.Value = 0R
        Me.TXT_FOLD.Visible = False
        Me.TXT_FOLD.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.TXT_FOLD.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'TXT_SIZE
        '
        Me.TXT_SIZE.DataType = GetType(Double)
        Me.TXT_SIZE.DisplayFormat.CustomFormat = "#########0.000"
        Me.TXT_SIZE.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_SIZE.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_SIZE.DisplayFormat.NullText = "0"
        Me.TXT_SIZE.EditFormat.CustomFormat = "#########0.000"
        Me.TXT_SIZE.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_SIZE.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_SIZE.EditFormat.NullText = "0"
        Me.TXT_SIZE.Location = New System.Drawing.Point(483, 290)
        Me.TXT_SIZE.Name = "TXT_SIZE"
        Me.TXT_SIZE.NullText = "0"
        Me.TXT_SIZE.Size = New System.Drawing.Size(87, 22)
        Me.TXT_SIZE.TabIndex = 20
        Me.TXT_SIZE.Tag = Nothing
        Me.TXT_SIZE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_SIZE.Value = 0R
        Me.TXT_SIZE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.TXT_SIZE.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(393, 293)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(32, 14)
        Me.Label22.TabIndex = 49
        Me.Label22.Text = "Size:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(187, 293)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(44, 14)
        Me.Label21.TabIndex = 48
        Me.Label21.Text = "Width:"
        '
        'TXT_WIDTH
        '
        Me.TXT_WIDTH.DataType = GetType(Double)
        Me.TXT_WIDTH.DisplayFormat.CustomFormat = "#########0.000"
        Me.TXT_WIDTH.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_WIDTH.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_WIDTH.DisplayFormat.NullText = "0"
        Me.TXT_WIDTH.EditFormat.CustomFormat = "#########0.000"
        Me.TXT_WIDTH.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_WIDTH.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_WIDTH.EditFormat.NullText = "0"
        Me.TXT_WIDTH.Location = New System.Drawing.Point(287, 290)
        Me.TXT_WIDTH.Name = "TXT_WIDTH"
        Me.TXT_WIDTH.NullText = "0"
        Me.TXT_WIDTH.Size = New System.Drawing.Size(70, 22)
        Me.TXT_WIDTH.TabIndex = 19
        Me.TXT_WIDTH.Tag = Nothing
        Me.TXT_WIDTH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_WIDTH.Value = 0R
        Me.TXT_WIDTH.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.TXT_WIDTH.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(8, 293)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(50, 14)
        Me.Label20.TabIndex = 46
        Me.Label20.Text = "Length:"
        '
        'TXT_LENGTH
        '
        Me.TXT_LENGTH.DataType = GetType(Double)
        Me.TXT_LENGTH.DisplayFormat.CustomFormat = "#########0.000"
        Me.TXT_LENGTH.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_LENGTH.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_LENGTH.DisplayFormat.NullText = "0"
        Me.TXT_LENGTH.EditFormat.CustomFormat = "#########0.000"
        Me.TXT_LENGTH.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_LENGTH.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_LENGTH.EditFormat.NullText = "0"
        Me.TXT_LENGTH.Location = New System.Drawing.Point(102, 290)
        Me.TXT_LENGTH.Name = "TXT_LENGTH"
        Me.TXT_LENGTH.NullText = "0"
        Me.TXT_LENGTH.Size = New System.Drawing.Size(70, 22)
        Me.TXT_LENGTH.TabIndex = 18
        Me.TXT_LENGTH.Tag = Nothing
        Me.TXT_LENGTH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_LENGTH.Value = 0R
        Me.TXT_LENGTH.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.TXT_LENGTH.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(393, 237)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(86, 14)
        Me.Label19.TabIndex = 44
        Me.Label19.Text = "Rate Level 05:"
        '
        'R_05
        '
        Me.R_05.DataType = GetType(Double)
        Me.R_05.DisplayFormat.CustomFormat = "#########0.000"
        Me.R_05.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.R_05.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.R_05.DisplayFormat.NullText = "0"
        Me.R_05.EditFormat.CustomFormat = "#########0.000"
        Me.R_05.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.R_05.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.R_05.EditFormat.NullText = "0"
        Me.R_05.Location = New System.Drawing.Point(483, 234)
        Me.R_05.Name = "R_05"
        Me.R_05.NullText = "0"
        Me.R_05.Size = New System.Drawing.Size(87, 22)
        Me.R_05.TabIndex = 17
        Me.R_05.Tag = Nothing
        Me.R_05.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.R_05.Value = 0R
        Me.R_05.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.R_05.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(187, 265)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(86, 14)
        Me.Label18.TabIndex = 42
        Me.Label18.Text = "Rate Level 04:"
        '
        'R_04
        '
        Me.R_04.DataType = GetType(Double)
        Me.R_04.DisplayFormat.CustomFormat = "#########0.000"
        Me.R_04.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.R_04.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.R_04.DisplayFormat.NullText = "0"
        Me.R_04.EditFormat.CustomFormat = "#########0.000"
        Me.R_04.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.R_04.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.R_04.EditFormat.NullText = "0"
        Me.R_04.Location = New System.Drawing.Point(287, 262)
        Me.R_04.Name = "R_04"
        Me.R_04.NullText = "0"
        Me.R_04.Size = New System.Drawing.Size(70, 22)
        Me.R_04.TabIndex = 16
        Me.R_04.Tag = Nothing
        Me.R_04.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.R_04.Value = 0R
        Me.R_04.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.R_04.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(187, 237)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 14)
        Me.Label17.TabIndex = 40
        Me.Label17.Text = "Rate Level 03:"
        '
        'R_03
        '
        Me.R_03.DataType = GetType(Double)
        Me.R_03.DisplayFormat.CustomFormat = "#########0.000"
        Me.R_03.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.R_03.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.R_03.DisplayFormat.NullText = "0"
        Me.R_03.EditFormat.CustomFormat = "#########0.000"
        Me.R_03.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.R_03.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.R_03.EditFormat.NullText = "0"
        Me.R_03.Location = New System.Drawing.Point(287, 234)
        Me.R_03.Name = "R_03"
        Me.R_03.NullText = "0"
        Me.R_03.Size = New System.Drawing.Size(70, 22)
        Me.R_03.TabIndex = 15
        Me.R_03.Tag = Nothing
        Me.R_03.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.R_03.Value = 0R
        Me.R_03.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.R_03.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(8, 265)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 14)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Rate Level 02:"
        '
        'R_02
        '
        Me.R_02.DataType = GetType(Double)
        Me.R_02.DisplayFormat.CustomFormat = "#########0.000"
        Me.R_02.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.R_02.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.R_02.DisplayFormat.NullText = "0"
        Me.R_02.EditFormat.CustomFormat = "#########0.000"
        Me.R_02.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.R_02.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.R_02.EditFormat.NullText = "0"
        Me.R_02.Location = New System.Drawing.Point(102, 262)
        Me.R_02.Name = "R_02"
        Me.R_02.NullText = "0"
        Me.R_02.Size = New System.Drawing.Size(70, 22)
        Me.R_02.TabIndex = 14
        Me.R_02.Tag = Nothing
        Me.R_02.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.R_02.Value = 0R
        Me.R_02.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.R_02.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(8, 237)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(86, 14)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Rate Level 01:"
        '
        'R_01
        '
        Me.R_01.DataType = GetType(Double)
        Me.R_01.DisplayFormat.CustomFormat = "#########0.000"
        Me.R_01.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.R_01.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.R_01.DisplayFormat.NullText = "0"
        Me.R_01.EditFormat.CustomFormat = "#########0.000"
        Me.R_01.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.R_01.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.R_01.EditFormat.NullText = "0"
        Me.R_01.Location = New System.Drawing.Point(102, 234)
        Me.R_01.Name = "R_01"
        Me.R_01.NullText = "0"
        Me.R_01.Size = New System.Drawing.Size(70, 22)
        Me.R_01.TabIndex = 13
        Me.R_01.Tag = Nothing
        Me.R_01.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.R_01.Value = 0R
        Me.R_01.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.R_01.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(391, 156)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 14)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Retail Rate:"
        '
        'numRetail
        '
        Me.numRetail.DataType = GetType(Double)
        Me.numRetail.DisplayFormat.CustomFormat = "#########0.000"
        Me.numRetail.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.numRetail.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numRetail.DisplayFormat.NullText = "0"
        Me.numRetail.EditFormat.CustomFormat = "#########0.000"
        Me.numRetail.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.numRetail.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numRetail.EditFormat.NullText = "0"
        Me.numRetail.Location = New System.Drawing.Point(470, 153)
        Me.numRetail.Name = "numRetail"
        Me.numRetail.NullText = "0"
        Me.numRetail.Size = New System.Drawing.Size(100, 22)
        Me.numRetail.TabIndex = 7
        Me.numRetail.Tag = Nothing
        Me.numRetail.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numRetail.Value = 0R
        Me.numRetail.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.numRetail.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'cmb_subgroup
        '
        Me.cmb_subgroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_subgroup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_subgroup.FormattingEnabled = True
        Me.cmb_subgroup.Location = New System.Drawing.Point(102, 70)
        Me.cmb_subgroup.Name = "cmb_subgroup"
        Me.cmb_subgroup.Size = New System.Drawing.Size(243, 22)
        Me.cmb_subgroup.TabIndex = 3
        '
        'lbl_subgrp
        '
        Me.lbl_subgrp.AutoSize = True
        Me.lbl_subgrp.BackColor = System.Drawing.Color.Transparent
        Me.lbl_subgrp.Location = New System.Drawing.Point(9, 70)
        Me.lbl_subgrp.Name = "lbl_subgrp"
        Me.lbl_subgrp.Size = New System.Drawing.Size(69, 14)
        Me.lbl_subgrp.TabIndex = 32
        Me.lbl_subgrp.Text = "Sub Group:"
        '
        'chkStock
        '
        Me.chkStock.AutoSize = True
        Me.chkStock.BackColor = System.Drawing.Color.Transparent
        Me.chkStock.Checked = True
        Me.chkStock.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStock.Location = New System.Drawing.Point(211, 420)
        Me.chkStock.Name = "chkStock"
        Me.chkStock.Size = New System.Drawing.Size(175, 18)
        Me.chkStock.TabIndex = 29
        Me.chkStock.Text = "Incl&ude in Stock Calculation"
        Me.chkStock.UseVisualStyleBackColor = False
        '
        'btn_delete
        '
        Me.btn_delete.Enabled = False
        Me.btn_delete.Location = New System.Drawing.Point(138, 535)
        Me.btn_delete.Name = "btn_delete"
        Me.btn_delete.Size = New System.Drawing.Size(110, 30)
        Me.btn_delete.TabIndex = 11
        Me.btn_delete.TabStop = False
        Me.btn_delete.Text = "&Delete [Ctrl+D]"
        Me.btn_delete.UseVisualStyleBackColor = True
        '
        'DEL_UNUSED
        '
        Me.DEL_UNUSED.Location = New System.Drawing.Point(1, 535)
        Me.DEL_UNUSED.Name = "DEL_UNUSED"
        Me.DEL_UNUSED.Size = New System.Drawing.Size(136, 30)
        Me.DEL_UNUSED.TabIndex = 12
        Me.DEL_UNUSED.Text = "Delete Unused"
        Me.DEL_UNUSED.UseVisualStyleBackColor = True
        Me.DEL_UNUSED.Visible = False
        '
        'itemproduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 570)
        Me.Controls.Add(Me.DEL_UNUSED)
        Me.Controls.Add(Me.btn_delete)
        Me.Controls.Add(Me.gpItems)
        Me.Controls.Add(Me.btn_Refresh)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.btn_Close)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "itemproduct"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        CType(Me.NumEdtPack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumEditCut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumEdtSPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumEdtVATPerc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumEdtRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpItems.ResumeLayout(False)
        Me.gpItems.PerformLayout()
        CType(Me.TXT_GSTPERC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_ITEM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FOLD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SIZE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_WIDTH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_LENGTH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
