Partial Class Designer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Designer))
        Me.GpBox_1 = New System.Windows.Forms.GroupBox()
        Me.tbCtrl = New System.Windows.Forms.TabControl()
        Me.tp_TypeName = New System.Windows.Forms.TabPage()
        Me.lbl_tip = New System.Windows.Forms.Label()
        Me.chkAnothername = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtHeight = New MIVOTOR.txts(Me.components)
        Me.btn_Load = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbGroup2 = New System.Windows.Forms.ComboBox()
        Me.cmbGroup1 = New System.Windows.Forms.ComboBox()
        Me.chkCurrComp = New System.Windows.Forms.CheckBox()
        Me.chkLetterFormat = New System.Windows.Forms.CheckBox()
        Me.btnLetter = New System.Windows.Forms.Button()
        Me.grpType = New System.Windows.Forms.GroupBox()
        Me.rbSummary = New System.Windows.Forms.RadioButton()
        Me.rbDetail = New System.Windows.Forms.RadioButton()
        Me.txt_Tips = New System.Windows.Forms.TextBox()
        Me.lbl_Rep_type = New System.Windows.Forms.Label()
        Me.cmb_Rep_Type = New System.Windows.Forms.ComboBox()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.cmb_Rep_Names = New System.Windows.Forms.ComboBox()
        Me.tp_Company = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkSubComp = New System.Windows.Forms.CheckBox()
        Me.chkCompAddr = New System.Windows.Forms.CheckBox()
        Me.chkMstComp = New System.Windows.Forms.CheckBox()
        Me.lbl_Co_Preview = New System.Windows.Forms.Label()
        Me.btn_co_Font = New System.Windows.Forms.Button()
        Me.txt_Co_font = New System.Windows.Forms.TextBox()
        Me.cmb_Co_Alignment = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tp_Account = New System.Windows.Forms.TabPage()
        Me.lbl_account_Preview = New System.Windows.Forms.Label()
        Me.btn_account_Font = New System.Windows.Forms.Button()
        Me.txt_Account_font = New System.Windows.Forms.TextBox()
        Me.cmb_Account_Alignment = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tp_RepType = New System.Windows.Forms.TabPage()
        Me.txt_RepType_Caption = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_RepType_Preview = New System.Windows.Forms.Label()
        Me.btn_RepType_Font = New System.Windows.Forms.Button()
        Me.txt_RepType_font = New System.Windows.Forms.TextBox()
        Me.cmb_RepType_Alignment = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tp_Body = New System.Windows.Forms.TabPage()
        Me.lbl_body_Preview = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btn_body_Font = New System.Windows.Forms.Button()
        Me.txt_body_font = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tp_Header = New System.Windows.Forms.TabPage()
        Me.txt_Header_Caption = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbl_Header_Preview = New System.Windows.Forms.Label()
        Me.btn_Header_Font = New System.Windows.Forms.Button()
        Me.txt_Header_font = New System.Windows.Forms.TextBox()
        Me.cmb_Header_Alignment = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnl_MainProcess = New System.Windows.Forms.Panel()
        Me.lbl_ProText = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ImgList = New System.Windows.Forms.ImageList(Me.components)
        Me.ColrDialog = New System.Windows.Forms.ColorDialog()
        Me.fntDialog = New System.Windows.Forms.FontDialog()
        Me.GpBox_2 = New System.Windows.Forms.GroupBox()
        Me._flex = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.GpBox_3 = New System.Windows.Forms.GroupBox()
        Me.flxPreview = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.GpBox_4 = New System.Windows.Forms.GroupBox()
        Me.btn_PageSetUp = New System.Windows.Forms.Button()
        Me.lbl_ps_Orientation = New System.Windows.Forms.Label()
        Me.lbl_ps_Orientation_head = New System.Windows.Forms.Label()
        Me.lbl_ps_page_width = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lbl_ps_paper_height = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lbl_ps_paper_Name = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbl_ps_magn_right = New System.Windows.Forms.Label()
        Me.lbl_ps_magn_bottom = New System.Windows.Forms.Label()
        Me.lbl_ps_magn_left = New System.Windows.Forms.Label()
        Me.lbl_ps_magn_top = New System.Windows.Forms.Label()
        Me.lbl_ps_Paper = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_ps_margin = New System.Windows.Forms.Label()
        Me.pagsetpDialog = New System.Windows.Forms.PageSetupDialog()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_options_sfilter = New System.Windows.Forms.ComboBox()
        Me.chkBox_options_rpt_aaa_pages = New System.Windows.Forms.CheckBox()
        Me.chkBox_options_pagebordrs = New System.Windows.Forms.CheckBox()
        Me.chkBox_options_hightlightST = New System.Windows.Forms.CheckBox()
        Me.chkBox_options_hightlightCHdrs = New System.Windows.Forms.CheckBox()
        Me.chkBox_options_showNavigation = New System.Windows.Forms.CheckBox()
        Me.chkBox_options_Outlines = New System.Windows.Forms.CheckBox()
        Me.GpBox_5 = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtWhereClause = New System.Windows.Forms.TextBox()
        Me.txtGroupChar = New MIVOTOR.txts(Me.components)
        Me.Label24 = New System.Windows.Forms.Label()
        Me.label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtOrderBy = New System.Windows.Forms.TextBox()
        Me.chk_PrintLineGrp1 = New System.Windows.Forms.CheckBox()
        Me.chkBox_options_actualsize = New System.Windows.Forms.CheckBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Restore = New System.Windows.Forms.Button()
        Me.pnl_GpBox_6 = New System.Windows.Forms.Panel()
        Me.grpGrp2 = New System.Windows.Forms.GroupBox()
        Me.rb_NORMALGrp2 = New System.Windows.Forms.RadioButton()
        Me.rb_SMALLGrp2 = New System.Windows.Forms.RadioButton()
        Me.rb_BIGGrp2 = New System.Windows.Forms.RadioButton()
        Me.grpGrp1 = New System.Windows.Forms.GroupBox()
        Me.rb_NORMALGrp1 = New System.Windows.Forms.RadioButton()
        Me.rb_SMALLGrp1 = New System.Windows.Forms.RadioButton()
        Me.rb_BIGGrp1 = New System.Windows.Forms.RadioButton()
        Me.btn_Delete = New System.Windows.Forms.Button()
        Me.GpBox_1.SuspendLayout()
        Me.tbCtrl.SuspendLayout()
        Me.tp_TypeName.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpType.SuspendLayout()
        Me.tp_Company.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tp_Account.SuspendLayout()
        Me.tp_RepType.SuspendLayout()
        Me.tp_Body.SuspendLayout()
        Me.tp_Header.SuspendLayout()
        Me.pnl_MainProcess.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GpBox_2.SuspendLayout()
        CType(Me._flex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GpBox_3.SuspendLayout()
        CType(Me.flxPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GpBox_4.SuspendLayout()
        Me.GpBox_5.SuspendLayout()
        Me.pnl_GpBox_6.SuspendLayout()
        Me.grpGrp2.SuspendLayout()
        Me.grpGrp1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GpBox_1
        '
        Me.GpBox_1.Controls.Add(Me.tbCtrl)
        Me.GpBox_1.Location = New System.Drawing.Point(12, 12)
        Me.GpBox_1.Name = "GpBox_1"
        Me.GpBox_1.Size = New System.Drawing.Size(914, 118)
        Me.GpBox_1.TabIndex = 0
        Me.GpBox_1.TabStop = False
        Me.GpBox_1.Text = "Report Info and Title Styles"
        '
        'tbCtrl
        '
        Me.tbCtrl.Controls.Add(Me.tp_TypeName)
        Me.tbCtrl.Controls.Add(Me.tp_Company)
        Me.tbCtrl.Controls.Add(Me.tp_Account)
        Me.tbCtrl.Controls.Add(Me.tp_RepType)
        Me.tbCtrl.Controls.Add(Me.tp_Body)
        Me.tbCtrl.Controls.Add(Me.tp_Header)
        Me.tbCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbCtrl.Location = New System.Drawing.Point(3, 17)
        Me.tbCtrl.Name = "tbCtrl"
        Me.tbCtrl.SelectedIndex = 0
        Me.tbCtrl.Size = New System.Drawing.Size(908, 98)
        Me.tbCtrl.TabIndex = 7
        '
        'tp_TypeName
        '
        Me.tp_TypeName.Controls.Add(Me.lbl_tip)
        Me.tp_TypeName.Controls.Add(Me.chkAnothername)
        Me.tp_TypeName.Controls.Add(Me.Label19)
        Me.tp_TypeName.Controls.Add(Me.txtHeight)
        Me.tp_TypeName.Controls.Add(Me.btn_Load)
        Me.tp_TypeName.Controls.Add(Me.GroupBox1)
        Me.tp_TypeName.Controls.Add(Me.chkCurrComp)
        Me.tp_TypeName.Controls.Add(Me.chkLetterFormat)
        Me.tp_TypeName.Controls.Add(Me.btnLetter)
        Me.tp_TypeName.Controls.Add(Me.grpType)
        Me.tp_TypeName.Controls.Add(Me.txt_Tips)
        Me.tp_TypeName.Controls.Add(Me.lbl_Rep_type)
        Me.tp_TypeName.Controls.Add(Me.cmb_Rep_Type)
        Me.tp_TypeName.Controls.Add(Me.lbl_Name)
        Me.tp_TypeName.Controls.Add(Me.cmb_Rep_Names)
        Me.tp_TypeName.Location = New System.Drawing.Point(4, 22)
        Me.tp_TypeName.Name = "tp_TypeName"
        Me.tp_TypeName.Size = New System.Drawing.Size(900, 72)
        Me.tp_TypeName.TabIndex = 4
        Me.tp_TypeName.Text = "Type and Name"
        Me.tp_TypeName.UseVisualStyleBackColor = True
        '
        'lbl_tip
        '
        Me.lbl_tip.AutoSize = True
        Me.lbl_tip.Location = New System.Drawing.Point(376, 41)
        Me.lbl_tip.Name = "lbl_tip"
        Me.lbl_tip.Size = New System.Drawing.Size(25, 13)
        Me.lbl_tip.TabIndex = 5
        Me.lbl_tip.Text = "Tip:"
        '
        'chkAnothername
        '
        Me.chkAnothername.ForeColor = System.Drawing.Color.Teal
        Me.chkAnothername.Location = New System.Drawing.Point(286, 34)
        Me.chkAnothername.Name = "chkAnothername"
        Me.chkAnothername.Size = New System.Drawing.Size(99, 33)
        Me.chkAnothername.TabIndex = 13
        Me.chkAnothername.Text = "  Save With another Name"
        Me.chkAnothername.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(815, 51)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 13)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Height:"
        '
        'txtHeight
        '
        Me.txtHeight.BackColor = System.Drawing.Color.White
        Me.txtHeight.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHeight.Database = MIVOTOR.txts.DataBases.NONE
        Me.txtHeight.Dates = False
        Me.txtHeight.Decimals = 0
        Me.txtHeight.FieldName = ""
        Me.txtHeight.Location = New System.Drawing.Point(863, 47)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.SetMask = Nothing
        Me.txtHeight.SetValue = CType("0", Object)
        Me.txtHeight.Size = New System.Drawing.Size(32, 21)
        Me.txtHeight.TabIndex = 11
        Me.txtHeight.Text = "0"
        Me.txtHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeight.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtHeight.TextCase = MIVOTOR.txts.TxtCasing.None
        '
        'btn_Load
        '
        Me.btn_Load.Location = New System.Drawing.Point(599, 31)
        Me.btn_Load.Name = "btn_Load"
        Me.btn_Load.Size = New System.Drawing.Size(55, 33)
        Me.btn_Load.TabIndex = 3
        Me.btn_Load.TabStop = False
        Me.btn_Load.Text = "&Load"
        Me.btn_Load.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbGroup2)
        Me.GroupBox1.Controls.Add(Me.cmbGroup1)
        Me.GroupBox1.Location = New System.Drawing.Point(660, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(223, 43)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Group"
        '
        'cmbGroup2
        '
        Me.cmbGroup2.FormattingEnabled = True
        Me.cmbGroup2.Location = New System.Drawing.Point(117, 15)
        Me.cmbGroup2.Name = "cmbGroup2"
        Me.cmbGroup2.Size = New System.Drawing.Size(91, 21)
        Me.cmbGroup2.TabIndex = 1
        '
        'cmbGroup1
        '
        Me.cmbGroup1.FormattingEnabled = True
        Me.cmbGroup1.Location = New System.Drawing.Point(11, 16)
        Me.cmbGroup1.Name = "cmbGroup1"
        Me.cmbGroup1.Size = New System.Drawing.Size(91, 21)
        Me.cmbGroup1.TabIndex = 0
        '
        'chkCurrComp
        '
        Me.chkCurrComp.AutoSize = True
        Me.chkCurrComp.Location = New System.Drawing.Point(457, 11)
        Me.chkCurrComp.Name = "chkCurrComp"
        Me.chkCurrComp.Size = New System.Drawing.Size(143, 17)
        Me.chkCurrComp.TabIndex = 9
        Me.chkCurrComp.Text = "Select Current Company"
        Me.chkCurrComp.UseVisualStyleBackColor = True
        '
        'chkLetterFormat
        '
        Me.chkLetterFormat.AutoSize = True
        Me.chkLetterFormat.Location = New System.Drawing.Point(660, 49)
        Me.chkLetterFormat.Name = "chkLetterFormat"
        Me.chkLetterFormat.Size = New System.Drawing.Size(92, 17)
        Me.chkLetterFormat.TabIndex = 8
        Me.chkLetterFormat.Text = "Letter Format"
        Me.chkLetterFormat.UseVisualStyleBackColor = True
        '
        'btnLetter
        '
        Me.btnLetter.Location = New System.Drawing.Point(754, 43)
        Me.btnLetter.Name = "btnLetter"
        Me.btnLetter.Size = New System.Drawing.Size(57, 26)
        Me.btnLetter.TabIndex = 7
        Me.btnLetter.Text = "Letter"
        Me.btnLetter.UseVisualStyleBackColor = True
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.rbSummary)
        Me.grpType.Controls.Add(Me.rbDetail)
        Me.grpType.Location = New System.Drawing.Point(322, 2)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(126, 29)
        Me.grpType.TabIndex = 6
        Me.grpType.TabStop = False
        Me.grpType.Text = "Type"
        '
        'rbSummary
        '
        Me.rbSummary.AutoSize = True
        Me.rbSummary.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSummary.Location = New System.Drawing.Point(59, 12)
        Me.rbSummary.Name = "rbSummary"
        Me.rbSummary.Size = New System.Drawing.Size(64, 15)
        Me.rbSummary.TabIndex = 1
        Me.rbSummary.Text = "Summary"
        Me.rbSummary.UseVisualStyleBackColor = True
        '
        'rbDetail
        '
        Me.rbDetail.AutoSize = True
        Me.rbDetail.Checked = True
        Me.rbDetail.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDetail.Location = New System.Drawing.Point(6, 12)
        Me.rbDetail.Name = "rbDetail"
        Me.rbDetail.Size = New System.Drawing.Size(47, 15)
        Me.rbDetail.TabIndex = 0
        Me.rbDetail.TabStop = True
        Me.rbDetail.Text = "Detail"
        Me.rbDetail.UseVisualStyleBackColor = True
        '
        'txt_Tips
        '
        Me.txt_Tips.Location = New System.Drawing.Point(407, 36)
        Me.txt_Tips.MaxLength = 50
        Me.txt_Tips.Name = "txt_Tips"
        Me.txt_Tips.Size = New System.Drawing.Size(186, 21)
        Me.txt_Tips.TabIndex = 2
        '
        'lbl_Rep_type
        '
        Me.lbl_Rep_type.AutoSize = True
        Me.lbl_Rep_type.Location = New System.Drawing.Point(6, 13)
        Me.lbl_Rep_type.Name = "lbl_Rep_type"
        Me.lbl_Rep_type.Size = New System.Drawing.Size(35, 13)
        Me.lbl_Rep_type.TabIndex = 0
        Me.lbl_Rep_type.Text = "Type:"
        '
        'cmb_Rep_Type
        '
        Me.cmb_Rep_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Rep_Type.FormattingEnabled = True
        Me.cmb_Rep_Type.Items.AddRange(New Object() {"Account Ledger", "Registers of Account", "Pending List", "Trial Balance"})
        Me.cmb_Rep_Type.Location = New System.Drawing.Point(57, 10)
        Me.cmb_Rep_Type.Name = "cmb_Rep_Type"
        Me.cmb_Rep_Type.Size = New System.Drawing.Size(225, 21)
        Me.cmb_Rep_Type.TabIndex = 0
        '
        'lbl_Name
        '
        Me.lbl_Name.AutoSize = True
        Me.lbl_Name.Location = New System.Drawing.Point(7, 44)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(38, 13)
        Me.lbl_Name.TabIndex = 2
        Me.lbl_Name.Text = "Name:"
        '
        'cmb_Rep_Names
        '
        Me.cmb_Rep_Names.FormattingEnabled = True
        Me.cmb_Rep_Names.Location = New System.Drawing.Point(55, 40)
        Me.cmb_Rep_Names.MaxLength = 30
        Me.cmb_Rep_Names.Name = "cmb_Rep_Names"
        Me.cmb_Rep_Names.Size = New System.Drawing.Size(225, 21)
        Me.cmb_Rep_Names.Sorted = True
        Me.cmb_Rep_Names.TabIndex = 1
        '
        'tp_Company
        '
        Me.tp_Company.Controls.Add(Me.Panel1)
        Me.tp_Company.Controls.Add(Me.lbl_Co_Preview)
        Me.tp_Company.Controls.Add(Me.btn_co_Font)
        Me.tp_Company.Controls.Add(Me.txt_Co_font)
        Me.tp_Company.Controls.Add(Me.cmb_Co_Alignment)
        Me.tp_Company.Controls.Add(Me.Label4)
        Me.tp_Company.Controls.Add(Me.Label2)
        Me.tp_Company.Location = New System.Drawing.Point(4, 22)
        Me.tp_Company.Name = "tp_Company"
        Me.tp_Company.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_Company.Size = New System.Drawing.Size(900, 72)
        Me.tp_Company.TabIndex = 0
        Me.tp_Company.Text = "Company"
        Me.tp_Company.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkSubComp)
        Me.Panel1.Controls.Add(Me.chkCompAddr)
        Me.Panel1.Controls.Add(Me.chkMstComp)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(729, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(168, 66)
        Me.Panel1.TabIndex = 15
        '
        'chkSubComp
        '
        Me.chkSubComp.AutoSize = True
        Me.chkSubComp.Checked = True
        Me.chkSubComp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSubComp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSubComp.Location = New System.Drawing.Point(6, 24)
        Me.chkSubComp.Name = "chkSubComp"
        Me.chkSubComp.Size = New System.Drawing.Size(133, 17)
        Me.chkSubComp.TabIndex = 2
        Me.chkSubComp.Text = "Print Sub Company"
        Me.chkSubComp.UseVisualStyleBackColor = True
        '
        'chkCompAddr
        '
        Me.chkCompAddr.AutoSize = True
        Me.chkCompAddr.Checked = True
        Me.chkCompAddr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCompAddr.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCompAddr.Location = New System.Drawing.Point(6, 42)
        Me.chkCompAddr.Name = "chkCompAddr"
        Me.chkCompAddr.Size = New System.Drawing.Size(158, 17)
        Me.chkCompAddr.TabIndex = 1
        Me.chkCompAddr.Text = "Print Company Address"
        Me.chkCompAddr.UseVisualStyleBackColor = True
        '
        'chkMstComp
        '
        Me.chkMstComp.AutoSize = True
        Me.chkMstComp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMstComp.Location = New System.Drawing.Point(5, 5)
        Me.chkMstComp.Name = "chkMstComp"
        Me.chkMstComp.Size = New System.Drawing.Size(152, 17)
        Me.chkMstComp.TabIndex = 0
        Me.chkMstComp.Text = "Print Master Company"
        Me.chkMstComp.UseVisualStyleBackColor = True
        '
        'lbl_Co_Preview
        '
        Me.lbl_Co_Preview.Location = New System.Drawing.Point(390, 8)
        Me.lbl_Co_Preview.Name = "lbl_Co_Preview"
        Me.lbl_Co_Preview.Size = New System.Drawing.Size(242, 61)
        Me.lbl_Co_Preview.TabIndex = 14
        Me.lbl_Co_Preview.Text = "Soft Account System"
        Me.lbl_Co_Preview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_co_Font
        '
        Me.btn_co_Font.Location = New System.Drawing.Point(336, 8)
        Me.btn_co_Font.Name = "btn_co_Font"
        Me.btn_co_Font.Size = New System.Drawing.Size(34, 23)
        Me.btn_co_Font.TabIndex = 13
        Me.btn_co_Font.Text = "..."
        Me.btn_co_Font.UseVisualStyleBackColor = True
        '
        'txt_Co_font
        '
        Me.txt_Co_font.BackColor = System.Drawing.Color.White
        Me.txt_Co_font.Location = New System.Drawing.Point(70, 10)
        Me.txt_Co_font.Name = "txt_Co_font"
        Me.txt_Co_font.ReadOnly = True
        Me.txt_Co_font.Size = New System.Drawing.Size(260, 21)
        Me.txt_Co_font.TabIndex = 12
        '
        'cmb_Co_Alignment
        '
        Me.cmb_Co_Alignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Co_Alignment.FormattingEnabled = True
        Me.cmb_Co_Alignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cmb_Co_Alignment.Location = New System.Drawing.Point(70, 37)
        Me.cmb_Co_Alignment.Name = "cmb_Co_Alignment"
        Me.cmb_Co_Alignment.Size = New System.Drawing.Size(260, 21)
        Me.cmb_Co_Alignment.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Alignment:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Font:"
        '
        'tp_Account
        '
        Me.tp_Account.Controls.Add(Me.lbl_account_Preview)
        Me.tp_Account.Controls.Add(Me.btn_account_Font)
        Me.tp_Account.Controls.Add(Me.txt_Account_font)
        Me.tp_Account.Controls.Add(Me.cmb_Account_Alignment)
        Me.tp_Account.Controls.Add(Me.Label3)
        Me.tp_Account.Controls.Add(Me.Label5)
        Me.tp_Account.Location = New System.Drawing.Point(4, 22)
        Me.tp_Account.Name = "tp_Account"
        Me.tp_Account.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_Account.Size = New System.Drawing.Size(900, 72)
        Me.tp_Account.TabIndex = 1
        Me.tp_Account.Text = "Account"
        Me.tp_Account.UseVisualStyleBackColor = True
        '
        'lbl_account_Preview
        '
        Me.lbl_account_Preview.Location = New System.Drawing.Point(405, 6)
        Me.lbl_account_Preview.Name = "lbl_account_Preview"
        Me.lbl_account_Preview.Size = New System.Drawing.Size(359, 61)
        Me.lbl_account_Preview.TabIndex = 20
        Me.lbl_account_Preview.Text = "Computer Expenses"
        Me.lbl_account_Preview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_account_Font
        '
        Me.btn_account_Font.Location = New System.Drawing.Point(336, 8)
        Me.btn_account_Font.Name = "btn_account_Font"
        Me.btn_account_Font.Size = New System.Drawing.Size(34, 23)
        Me.btn_account_Font.TabIndex = 19
        Me.btn_account_Font.Text = "..."
        Me.btn_account_Font.UseVisualStyleBackColor = True
        '
        'txt_Account_font
        '
        Me.txt_Account_font.BackColor = System.Drawing.Color.White
        Me.txt_Account_font.Location = New System.Drawing.Point(70, 10)
        Me.txt_Account_font.Name = "txt_Account_font"
        Me.txt_Account_font.ReadOnly = True
        Me.txt_Account_font.Size = New System.Drawing.Size(260, 21)
        Me.txt_Account_font.TabIndex = 18
        '
        'cmb_Account_Alignment
        '
        Me.cmb_Account_Alignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Account_Alignment.FormattingEnabled = True
        Me.cmb_Account_Alignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cmb_Account_Alignment.Location = New System.Drawing.Point(70, 37)
        Me.cmb_Account_Alignment.Name = "cmb_Account_Alignment"
        Me.cmb_Account_Alignment.Size = New System.Drawing.Size(260, 21)
        Me.cmb_Account_Alignment.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Alignment:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Font:"
        '
        'tp_RepType
        '
        Me.tp_RepType.Controls.Add(Me.txt_RepType_Caption)
        Me.tp_RepType.Controls.Add(Me.Label1)
        Me.tp_RepType.Controls.Add(Me.lbl_RepType_Preview)
        Me.tp_RepType.Controls.Add(Me.btn_RepType_Font)
        Me.tp_RepType.Controls.Add(Me.txt_RepType_font)
        Me.tp_RepType.Controls.Add(Me.cmb_RepType_Alignment)
        Me.tp_RepType.Controls.Add(Me.Label6)
        Me.tp_RepType.Controls.Add(Me.Label7)
        Me.tp_RepType.Location = New System.Drawing.Point(4, 22)
        Me.tp_RepType.Name = "tp_RepType"
        Me.tp_RepType.Size = New System.Drawing.Size(900, 72)
        Me.tp_RepType.TabIndex = 2
        Me.tp_RepType.Text = "Report Type"
        Me.tp_RepType.UseVisualStyleBackColor = True
        '
        'txt_RepType_Caption
        '
        Me.txt_RepType_Caption.Location = New System.Drawing.Point(387, 37)
        Me.txt_RepType_Caption.MaxLength = 30
        Me.txt_RepType_Caption.Name = "txt_RepType_Caption"
        Me.txt_RepType_Caption.Size = New System.Drawing.Size(176, 21)
        Me.txt_RepType_Caption.TabIndex = 22
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(333, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Caption:"
        '
        'lbl_RepType_Preview
        '
        Me.lbl_RepType_Preview.Location = New System.Drawing.Point(569, 8)
        Me.lbl_RepType_Preview.Name = "lbl_RepType_Preview"
        Me.lbl_RepType_Preview.Size = New System.Drawing.Size(211, 61)
        Me.lbl_RepType_Preview.TabIndex = 20
        Me.lbl_RepType_Preview.Text = "Soft Account System"
        Me.lbl_RepType_Preview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_RepType_Font
        '
        Me.btn_RepType_Font.Location = New System.Drawing.Point(336, 8)
        Me.btn_RepType_Font.Name = "btn_RepType_Font"
        Me.btn_RepType_Font.Size = New System.Drawing.Size(34, 23)
        Me.btn_RepType_Font.TabIndex = 19
        Me.btn_RepType_Font.Text = "..."
        Me.btn_RepType_Font.UseVisualStyleBackColor = True
        '
        'txt_RepType_font
        '
        Me.txt_RepType_font.BackColor = System.Drawing.Color.White
        Me.txt_RepType_font.Location = New System.Drawing.Point(70, 10)
        Me.txt_RepType_font.Name = "txt_RepType_font"
        Me.txt_RepType_font.ReadOnly = True
        Me.txt_RepType_font.Size = New System.Drawing.Size(260, 21)
        Me.txt_RepType_font.TabIndex = 18
        '
        'cmb_RepType_Alignment
        '
        Me.cmb_RepType_Alignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_RepType_Alignment.FormattingEnabled = True
        Me.cmb_RepType_Alignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cmb_RepType_Alignment.Location = New System.Drawing.Point(70, 37)
        Me.cmb_RepType_Alignment.Name = "cmb_RepType_Alignment"
        Me.cmb_RepType_Alignment.Size = New System.Drawing.Size(260, 21)
        Me.cmb_RepType_Alignment.TabIndex = 17
        Me.cmb_RepType_Alignment.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Alignment:"
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Font:"
        '
        'tp_Body
        '
        Me.tp_Body.Controls.Add(Me.lbl_body_Preview)
        Me.tp_Body.Controls.Add(Me.Label17)
        Me.tp_Body.Controls.Add(Me.btn_body_Font)
        Me.tp_Body.Controls.Add(Me.txt_body_font)
        Me.tp_Body.Controls.Add(Me.Label16)
        Me.tp_Body.Location = New System.Drawing.Point(4, 22)
        Me.tp_Body.Name = "tp_Body"
        Me.tp_Body.Size = New System.Drawing.Size(900, 72)
        Me.tp_Body.TabIndex = 5
        Me.tp_Body.Text = "Body"
        Me.tp_Body.UseVisualStyleBackColor = True
        '
        'lbl_body_Preview
        '
        Me.lbl_body_Preview.Location = New System.Drawing.Point(483, 8)
        Me.lbl_body_Preview.Name = "lbl_body_Preview"
        Me.lbl_body_Preview.Size = New System.Drawing.Size(211, 61)
        Me.lbl_body_Preview.TabIndex = 32
        Me.lbl_body_Preview.Text = "Body"
        Me.lbl_body_Preview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(6, 42)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(467, 13)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "This also will consider as Column style, but Column Heading will be shown as BOLD" & _
            "."
        '
        'btn_body_Font
        '
        Me.btn_body_Font.Location = New System.Drawing.Point(336, 8)
        Me.btn_body_Font.Name = "btn_body_Font"
        Me.btn_body_Font.Size = New System.Drawing.Size(34, 23)
        Me.btn_body_Font.TabIndex = 30
        Me.btn_body_Font.Text = "..."
        Me.btn_body_Font.UseVisualStyleBackColor = True
        '
        'txt_body_font
        '
        Me.txt_body_font.BackColor = System.Drawing.Color.White
        Me.txt_body_font.Location = New System.Drawing.Point(70, 10)
        Me.txt_body_font.Name = "txt_body_font"
        Me.txt_body_font.ReadOnly = True
        Me.txt_body_font.Size = New System.Drawing.Size(260, 21)
        Me.txt_body_font.TabIndex = 29
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 13)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(33, 13)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "Font:"
        '
        'tp_Header
        '
        Me.tp_Header.Controls.Add(Me.txt_Header_Caption)
        Me.tp_Header.Controls.Add(Me.Label8)
        Me.tp_Header.Controls.Add(Me.lbl_Header_Preview)
        Me.tp_Header.Controls.Add(Me.btn_Header_Font)
        Me.tp_Header.Controls.Add(Me.txt_Header_font)
        Me.tp_Header.Controls.Add(Me.cmb_Header_Alignment)
        Me.tp_Header.Controls.Add(Me.Label10)
        Me.tp_Header.Controls.Add(Me.Label11)
        Me.tp_Header.Location = New System.Drawing.Point(4, 22)
        Me.tp_Header.Name = "tp_Header"
        Me.tp_Header.Size = New System.Drawing.Size(900, 72)
        Me.tp_Header.TabIndex = 3
        Me.tp_Header.Text = "Header"
        Me.tp_Header.UseVisualStyleBackColor = True
        '
        'txt_Header_Caption
        '
        Me.txt_Header_Caption.Location = New System.Drawing.Point(387, 37)
        Me.txt_Header_Caption.MaxLength = 30
        Me.txt_Header_Caption.Name = "txt_Header_Caption"
        Me.txt_Header_Caption.Size = New System.Drawing.Size(176, 21)
        Me.txt_Header_Caption.TabIndex = 30
        Me.txt_Header_Caption.Text = " "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(333, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Caption:"
        '
        'lbl_Header_Preview
        '
        Me.lbl_Header_Preview.Location = New System.Drawing.Point(570, 8)
        Me.lbl_Header_Preview.Name = "lbl_Header_Preview"
        Me.lbl_Header_Preview.Size = New System.Drawing.Size(211, 61)
        Me.lbl_Header_Preview.TabIndex = 28
        Me.lbl_Header_Preview.Text = "Header"
        Me.lbl_Header_Preview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Header_Font
        '
        Me.btn_Header_Font.Location = New System.Drawing.Point(336, 8)
        Me.btn_Header_Font.Name = "btn_Header_Font"
        Me.btn_Header_Font.Size = New System.Drawing.Size(34, 23)
        Me.btn_Header_Font.TabIndex = 27
        Me.btn_Header_Font.Text = "..."
        Me.btn_Header_Font.UseVisualStyleBackColor = True
        '
        'txt_Header_font
        '
        Me.txt_Header_font.BackColor = System.Drawing.Color.White
        Me.txt_Header_font.Location = New System.Drawing.Point(70, 10)
        Me.txt_Header_font.Name = "txt_Header_font"
        Me.txt_Header_font.ReadOnly = True
        Me.txt_Header_font.Size = New System.Drawing.Size(260, 21)
        Me.txt_Header_font.TabIndex = 26
        '
        'cmb_Header_Alignment
        '
        Me.cmb_Header_Alignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Header_Alignment.FormattingEnabled = True
        Me.cmb_Header_Alignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cmb_Header_Alignment.Location = New System.Drawing.Point(70, 37)
        Me.cmb_Header_Alignment.Name = "cmb_Header_Alignment"
        Me.cmb_Header_Alignment.Size = New System.Drawing.Size(260, 21)
        Me.cmb_Header_Alignment.TabIndex = 25
        Me.cmb_Header_Alignment.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Alignment:"
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Font:"
        '
        'pnl_MainProcess
        '
        Me.pnl_MainProcess.Controls.Add(Me.lbl_ProText)
        Me.pnl_MainProcess.Controls.Add(Me.PictureBox2)
        Me.pnl_MainProcess.Location = New System.Drawing.Point(5, 95)
        Me.pnl_MainProcess.Name = "pnl_MainProcess"
        Me.pnl_MainProcess.Size = New System.Drawing.Size(152, 34)
        Me.pnl_MainProcess.TabIndex = 41
        '
        'lbl_ProText
        '
        Me.lbl_ProText.AutoSize = True
        Me.lbl_ProText.Location = New System.Drawing.Point(41, 11)
        Me.lbl_ProText.Name = "lbl_ProText"
        Me.lbl_ProText.Size = New System.Drawing.Size(38, 13)
        Me.lbl_ProText.TabIndex = 1
        Me.lbl_ProText.Text = "Label8"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.i_animated_loading_32_2
        Me.PictureBox2.Location = New System.Drawing.Point(1, 1)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'ImgList
        '
        Me.ImgList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImgList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImgList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ColrDialog
        '
        Me.ColrDialog.ShowHelp = True
        Me.ColrDialog.SolidColorOnly = True
        '
        'fntDialog
        '
        Me.fntDialog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'GpBox_2
        '
        Me.GpBox_2.Controls.Add(Me._flex)
        Me.GpBox_2.Location = New System.Drawing.Point(15, 136)
        Me.GpBox_2.Name = "GpBox_2"
        Me.GpBox_2.Size = New System.Drawing.Size(909, 122)
        Me.GpBox_2.TabIndex = 42
        Me.GpBox_2.TabStop = False
        Me.GpBox_2.Text = "Report Column Captions"
        '
        '_flex
        '
        Me._flex.AllowEditing = False
        Me._flex.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me._flex.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me._flex.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me._flex.ColumnInfo = "10,1,0,0,0,90,Columns:0{AllowDragging:False;AllowResizing:False;AllowEditing:Fals" & _
            "e;Style:""TextAlign:GeneralCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me._flex.Dock = System.Windows.Forms.DockStyle.Fill
        Me._flex.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me._flex.Location = New System.Drawing.Point(3, 17)
        Me._flex.Name = "_flex"
        Me._flex.Rows.DefaultSize = 18
        Me._flex.ShowCellLabels = True
        Me._flex.ShowCursor = True
        Me._flex.ShowSort = False
        Me._flex.Size = New System.Drawing.Size(903, 102)
        Me._flex.StyleInfo = resources.GetString("_flex.StyleInfo")
        Me._flex.TabIndex = 4
        Me._flex.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Silver
        '
        'GpBox_3
        '
        Me.GpBox_3.Controls.Add(Me.flxPreview)
        Me.GpBox_3.Location = New System.Drawing.Point(15, 263)
        Me.GpBox_3.Name = "GpBox_3"
        Me.GpBox_3.Size = New System.Drawing.Size(908, 66)
        Me.GpBox_3.TabIndex = 43
        Me.GpBox_3.TabStop = False
        Me.GpBox_3.Text = "Column Preview"
        '
        'flxPreview
        '
        Me.flxPreview.AllowEditing = False
        Me.flxPreview.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxPreview.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxPreview.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flxPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flxPreview.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxPreview.Location = New System.Drawing.Point(3, 17)
        Me.flxPreview.Name = "flxPreview"
        Me.flxPreview.Rows.DefaultSize = 18
        Me.flxPreview.Size = New System.Drawing.Size(902, 46)
        Me.flxPreview.StyleInfo = resources.GetString("flxPreview.StyleInfo")
        Me.flxPreview.TabIndex = 0
        Me.flxPreview.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'GpBox_4
        '
        Me.GpBox_4.Controls.Add(Me.btn_PageSetUp)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_Orientation)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_Orientation_head)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_page_width)
        Me.GpBox_4.Controls.Add(Me.Label21)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_paper_height)
        Me.GpBox_4.Controls.Add(Me.Label20)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_paper_Name)
        Me.GpBox_4.Controls.Add(Me.Label18)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_magn_right)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_magn_bottom)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_magn_left)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_magn_top)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_Paper)
        Me.GpBox_4.Controls.Add(Me.Label14)
        Me.GpBox_4.Controls.Add(Me.Label13)
        Me.GpBox_4.Controls.Add(Me.Label12)
        Me.GpBox_4.Controls.Add(Me.Label9)
        Me.GpBox_4.Controls.Add(Me.lbl_ps_margin)
        Me.GpBox_4.Location = New System.Drawing.Point(12, 332)
        Me.GpBox_4.Name = "GpBox_4"
        Me.GpBox_4.Size = New System.Drawing.Size(190, 167)
        Me.GpBox_4.TabIndex = 44
        Me.GpBox_4.TabStop = False
        Me.GpBox_4.Text = "Page Settings"
        '
        'btn_PageSetUp
        '
        Me.btn_PageSetUp.Location = New System.Drawing.Point(92, -1)
        Me.btn_PageSetUp.Name = "btn_PageSetUp"
        Me.btn_PageSetUp.Size = New System.Drawing.Size(27, 23)
        Me.btn_PageSetUp.TabIndex = 46
        Me.btn_PageSetUp.Text = "..."
        Me.btn_PageSetUp.UseVisualStyleBackColor = True
        '
        'lbl_ps_Orientation
        '
        Me.lbl_ps_Orientation.AutoSize = True
        Me.lbl_ps_Orientation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_Orientation.Location = New System.Drawing.Point(7, 145)
        Me.lbl_ps_Orientation.Name = "lbl_ps_Orientation"
        Me.lbl_ps_Orientation.Size = New System.Drawing.Size(51, 13)
        Me.lbl_ps_Orientation.TabIndex = 20
        Me.lbl_ps_Orientation.Text = "Portrait"
        '
        'lbl_ps_Orientation_head
        '
        Me.lbl_ps_Orientation_head.AutoSize = True
        Me.lbl_ps_Orientation_head.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_Orientation_head.Location = New System.Drawing.Point(6, 129)
        Me.lbl_ps_Orientation_head.Name = "lbl_ps_Orientation_head"
        Me.lbl_ps_Orientation_head.Size = New System.Drawing.Size(61, 13)
        Me.lbl_ps_Orientation_head.TabIndex = 19
        Me.lbl_ps_Orientation_head.Text = "Orientation"
        '
        'lbl_ps_page_width
        '
        Me.lbl_ps_page_width.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_page_width.Location = New System.Drawing.Point(137, 108)
        Me.lbl_ps_page_width.Name = "lbl_ps_page_width"
        Me.lbl_ps_page_width.Size = New System.Drawing.Size(45, 13)
        Me.lbl_ps_page_width.TabIndex = 18
        Me.lbl_ps_page_width.Text = "850"
        Me.lbl_ps_page_width.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(100, 108)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(39, 13)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Width:"
        '
        'lbl_ps_paper_height
        '
        Me.lbl_ps_paper_height.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_paper_height.Location = New System.Drawing.Point(49, 108)
        Me.lbl_ps_paper_height.Name = "lbl_ps_paper_height"
        Me.lbl_ps_paper_height.Size = New System.Drawing.Size(45, 13)
        Me.lbl_ps_paper_height.TabIndex = 16
        Me.lbl_ps_paper_height.Text = "1100"
        Me.lbl_ps_paper_height.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 108)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(42, 13)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "Height:"
        '
        'lbl_ps_paper_Name
        '
        Me.lbl_ps_paper_Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_paper_Name.Location = New System.Drawing.Point(49, 91)
        Me.lbl_ps_paper_Name.Name = "lbl_ps_paper_Name"
        Me.lbl_ps_paper_Name.Size = New System.Drawing.Size(133, 13)
        Me.lbl_ps_paper_Name.TabIndex = 14
        Me.lbl_ps_paper_Name.Text = "Letter"
        Me.lbl_ps_paper_Name.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 91)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 13)
        Me.Label18.TabIndex = 13
        Me.Label18.Text = "Name:"
        '
        'lbl_ps_magn_right
        '
        Me.lbl_ps_magn_right.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_magn_right.Location = New System.Drawing.Point(145, 53)
        Me.lbl_ps_magn_right.Name = "lbl_ps_magn_right"
        Me.lbl_ps_magn_right.Size = New System.Drawing.Size(37, 13)
        Me.lbl_ps_magn_right.TabIndex = 12
        Me.lbl_ps_magn_right.Text = "10"
        Me.lbl_ps_magn_right.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ps_magn_bottom
        '
        Me.lbl_ps_magn_bottom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_magn_bottom.Location = New System.Drawing.Point(57, 53)
        Me.lbl_ps_magn_bottom.Name = "lbl_ps_magn_bottom"
        Me.lbl_ps_magn_bottom.Size = New System.Drawing.Size(37, 13)
        Me.lbl_ps_magn_bottom.TabIndex = 11
        Me.lbl_ps_magn_bottom.Text = "10"
        Me.lbl_ps_magn_bottom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ps_magn_left
        '
        Me.lbl_ps_magn_left.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_magn_left.Location = New System.Drawing.Point(145, 36)
        Me.lbl_ps_magn_left.Name = "lbl_ps_magn_left"
        Me.lbl_ps_magn_left.Size = New System.Drawing.Size(37, 13)
        Me.lbl_ps_magn_left.TabIndex = 10
        Me.lbl_ps_magn_left.Text = "10"
        Me.lbl_ps_magn_left.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ps_magn_top
        '
        Me.lbl_ps_magn_top.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_magn_top.Location = New System.Drawing.Point(57, 36)
        Me.lbl_ps_magn_top.Name = "lbl_ps_magn_top"
        Me.lbl_ps_magn_top.Size = New System.Drawing.Size(37, 13)
        Me.lbl_ps_magn_top.TabIndex = 9
        Me.lbl_ps_magn_top.Text = "10"
        Me.lbl_ps_magn_top.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ps_Paper
        '
        Me.lbl_ps_Paper.AutoSize = True
        Me.lbl_ps_Paper.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_Paper.Location = New System.Drawing.Point(7, 75)
        Me.lbl_ps_Paper.Name = "lbl_ps_Paper"
        Me.lbl_ps_Paper.Size = New System.Drawing.Size(35, 13)
        Me.lbl_ps_Paper.TabIndex = 8
        Me.lbl_ps_Paper.Text = "Paper"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(100, 53)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(36, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Right:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(100, 36)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(30, 13)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Left:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 53)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Bottom:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Top:"
        '
        'lbl_ps_margin
        '
        Me.lbl_ps_margin.AutoSize = True
        Me.lbl_ps_margin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ps_margin.Location = New System.Drawing.Point(6, 20)
        Me.lbl_ps_margin.Name = "lbl_ps_margin"
        Me.lbl_ps_margin.Size = New System.Drawing.Size(80, 13)
        Me.lbl_ps_margin.TabIndex = 0
        Me.lbl_ps_margin.Text = "Margin [inches]"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Source Filter:"
        '
        'cmb_options_sfilter
        '
        Me.cmb_options_sfilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_options_sfilter.FormattingEnabled = True
        Me.cmb_options_sfilter.Items.AddRange(New Object() {"None", "Broker-wise", "City-wise", "Area-wise", "State-wise"})
        Me.cmb_options_sfilter.Location = New System.Drawing.Point(83, 16)
        Me.cmb_options_sfilter.Name = "cmb_options_sfilter"
        Me.cmb_options_sfilter.Size = New System.Drawing.Size(147, 21)
        Me.cmb_options_sfilter.TabIndex = 3
        '
        'chkBox_options_rpt_aaa_pages
        '
        Me.chkBox_options_rpt_aaa_pages.AutoSize = True
        Me.chkBox_options_rpt_aaa_pages.Location = New System.Drawing.Point(6, 42)
        Me.chkBox_options_rpt_aaa_pages.Name = "chkBox_options_rpt_aaa_pages"
        Me.chkBox_options_rpt_aaa_pages.Size = New System.Drawing.Size(198, 17)
        Me.chkBox_options_rpt_aaa_pages.TabIndex = 4
        Me.chkBox_options_rpt_aaa_pages.Text = "Print Report Title Group on all Pages"
        Me.chkBox_options_rpt_aaa_pages.UseVisualStyleBackColor = True
        '
        'chkBox_options_pagebordrs
        '
        Me.chkBox_options_pagebordrs.AutoSize = True
        Me.chkBox_options_pagebordrs.Location = New System.Drawing.Point(6, 59)
        Me.chkBox_options_pagebordrs.Name = "chkBox_options_pagebordrs"
        Me.chkBox_options_pagebordrs.Size = New System.Drawing.Size(120, 17)
        Me.chkBox_options_pagebordrs.TabIndex = 5
        Me.chkBox_options_pagebordrs.Text = "Show Page Borders"
        Me.chkBox_options_pagebordrs.UseVisualStyleBackColor = True
        '
        'chkBox_options_hightlightST
        '
        Me.chkBox_options_hightlightST.AutoSize = True
        Me.chkBox_options_hightlightST.Location = New System.Drawing.Point(6, 76)
        Me.chkBox_options_hightlightST.Name = "chkBox_options_hightlightST"
        Me.chkBox_options_hightlightST.Size = New System.Drawing.Size(117, 17)
        Me.chkBox_options_hightlightST.TabIndex = 6
        Me.chkBox_options_hightlightST.Text = "Highlight Sub Titles"
        Me.chkBox_options_hightlightST.UseVisualStyleBackColor = True
        '
        'chkBox_options_hightlightCHdrs
        '
        Me.chkBox_options_hightlightCHdrs.AutoSize = True
        Me.chkBox_options_hightlightCHdrs.Location = New System.Drawing.Point(6, 93)
        Me.chkBox_options_hightlightCHdrs.Name = "chkBox_options_hightlightCHdrs"
        Me.chkBox_options_hightlightCHdrs.Size = New System.Drawing.Size(148, 17)
        Me.chkBox_options_hightlightCHdrs.TabIndex = 7
        Me.chkBox_options_hightlightCHdrs.Text = "Highlight Column Headers"
        Me.chkBox_options_hightlightCHdrs.UseVisualStyleBackColor = True
        '
        'chkBox_options_showNavigation
        '
        Me.chkBox_options_showNavigation.AutoSize = True
        Me.chkBox_options_showNavigation.Location = New System.Drawing.Point(6, 110)
        Me.chkBox_options_showNavigation.Name = "chkBox_options_showNavigation"
        Me.chkBox_options_showNavigation.Size = New System.Drawing.Size(178, 17)
        Me.chkBox_options_showNavigation.TabIndex = 8
        Me.chkBox_options_showNavigation.Text = "Show Navigation Bar in Preview"
        Me.chkBox_options_showNavigation.UseVisualStyleBackColor = True
        '
        'chkBox_options_Outlines
        '
        Me.chkBox_options_Outlines.AutoSize = True
        Me.chkBox_options_Outlines.Location = New System.Drawing.Point(6, 127)
        Me.chkBox_options_Outlines.Name = "chkBox_options_Outlines"
        Me.chkBox_options_Outlines.Size = New System.Drawing.Size(150, 17)
        Me.chkBox_options_Outlines.TabIndex = 9
        Me.chkBox_options_Outlines.Text = "Create Outlines in Preview"
        Me.chkBox_options_Outlines.UseVisualStyleBackColor = True
        '
        'GpBox_5
        '
        Me.GpBox_5.Controls.Add(Me.Label25)
        Me.GpBox_5.Controls.Add(Me.txtWhereClause)
        Me.GpBox_5.Controls.Add(Me.txtGroupChar)
        Me.GpBox_5.Controls.Add(Me.Label24)
        Me.GpBox_5.Controls.Add(Me.label23)
        Me.GpBox_5.Controls.Add(Me.Label22)
        Me.GpBox_5.Controls.Add(Me.txtOrderBy)
        Me.GpBox_5.Controls.Add(Me.chk_PrintLineGrp1)
        Me.GpBox_5.Controls.Add(Me.chkBox_options_actualsize)
        Me.GpBox_5.Controls.Add(Me.chkBox_options_Outlines)
        Me.GpBox_5.Controls.Add(Me.chkBox_options_showNavigation)
        Me.GpBox_5.Controls.Add(Me.chkBox_options_hightlightCHdrs)
        Me.GpBox_5.Controls.Add(Me.chkBox_options_hightlightST)
        Me.GpBox_5.Controls.Add(Me.chkBox_options_pagebordrs)
        Me.GpBox_5.Controls.Add(Me.chkBox_options_rpt_aaa_pages)
        Me.GpBox_5.Controls.Add(Me.cmb_options_sfilter)
        Me.GpBox_5.Controls.Add(Me.Label15)
        Me.GpBox_5.Location = New System.Drawing.Point(208, 336)
        Me.GpBox_5.Name = "GpBox_5"
        Me.GpBox_5.Size = New System.Drawing.Size(442, 163)
        Me.GpBox_5.TabIndex = 45
        Me.GpBox_5.TabStop = False
        Me.GpBox_5.Text = "Options"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(189, 108)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(61, 13)
        Me.Label25.TabIndex = 18
        Me.Label25.Text = "Where      :"
        '
        'txtWhereClause
        '
        Me.txtWhereClause.Location = New System.Drawing.Point(251, 104)
        Me.txtWhereClause.MaxLength = 50
        Me.txtWhereClause.Name = "txtWhereClause"
        Me.txtWhereClause.Size = New System.Drawing.Size(186, 21)
        Me.txtWhereClause.TabIndex = 17
        '
        'txtGroupChar
        '
        Me.txtGroupChar.BackColor = System.Drawing.Color.White
        Me.txtGroupChar.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGroupChar.Database = MIVOTOR.txts.DataBases.NONE
        Me.txtGroupChar.Dates = False
        Me.txtGroupChar.Decimals = 0
        Me.txtGroupChar.FieldName = ""
        Me.txtGroupChar.Location = New System.Drawing.Point(399, 66)
        Me.txtGroupChar.Name = "txtGroupChar"
        Me.txtGroupChar.SetMask = Nothing
        Me.txtGroupChar.SetValue = CType("0", Object)
        Me.txtGroupChar.Size = New System.Drawing.Size(32, 21)
        Me.txtGroupChar.TabIndex = 16
        Me.txtGroupChar.Text = "0"
        Me.txtGroupChar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtGroupChar.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtGroupChar.TextCase = MIVOTOR.txts.TxtCasing.None
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.MediumOrchid
        Me.Label24.Location = New System.Drawing.Point(224, 71)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(169, 13)
        Me.Label24.TabIndex = 15
        Me.Label24.Text = "For Dos Group Char Shold be "
        '
        'label23
        '
        Me.label23.AutoSize = True
        Me.label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label23.ForeColor = System.Drawing.Color.Magenta
        Me.label23.Location = New System.Drawing.Point(267, 89)
        Me.label23.Name = "label23"
        Me.label23.Size = New System.Drawing.Size(149, 13)
        Me.label23.TabIndex = 14
        Me.label23.Text = "Enter Column Head Name"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(189, 131)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(59, 13)
        Me.Label22.TabIndex = 13
        Me.Label22.Text = "Order On :"
        '
        'txtOrderBy
        '
        Me.txtOrderBy.Location = New System.Drawing.Point(251, 127)
        Me.txtOrderBy.MaxLength = 50
        Me.txtOrderBy.Name = "txtOrderBy"
        Me.txtOrderBy.Size = New System.Drawing.Size(186, 21)
        Me.txtOrderBy.TabIndex = 12
        '
        'chk_PrintLineGrp1
        '
        Me.chk_PrintLineGrp1.AutoSize = True
        Me.chk_PrintLineGrp1.Location = New System.Drawing.Point(259, 42)
        Me.chk_PrintLineGrp1.Name = "chk_PrintLineGrp1"
        Me.chk_PrintLineGrp1.Size = New System.Drawing.Size(132, 17)
        Me.chk_PrintLineGrp1.TabIndex = 11
        Me.chk_PrintLineGrp1.Text = "Print Line for Group 1  "
        Me.chk_PrintLineGrp1.UseVisualStyleBackColor = True
        '
        'chkBox_options_actualsize
        '
        Me.chkBox_options_actualsize.AutoSize = True
        Me.chkBox_options_actualsize.Location = New System.Drawing.Point(6, 144)
        Me.chkBox_options_actualsize.Name = "chkBox_options_actualsize"
        Me.chkBox_options_actualsize.Size = New System.Drawing.Size(224, 17)
        Me.chkBox_options_actualsize.TabIndex = 10
        Me.chkBox_options_actualsize.Text = "Set Actual Size as default view in Preview"
        Me.chkBox_options_actualsize.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(180, 135)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(82, 28)
        Me.btn_Close.TabIndex = 6
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(92, 135)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(82, 28)
        Me.btn_Save.TabIndex = 5
        Me.btn_Save.Text = "&Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Restore
        '
        Me.btn_Restore.Location = New System.Drawing.Point(176, 106)
        Me.btn_Restore.Name = "btn_Restore"
        Me.btn_Restore.Size = New System.Drawing.Size(82, 28)
        Me.btn_Restore.TabIndex = 42
        Me.btn_Restore.Text = "&Restore"
        Me.btn_Restore.UseVisualStyleBackColor = True
        Me.btn_Restore.Visible = False
        '
        'pnl_GpBox_6
        '
        Me.pnl_GpBox_6.Controls.Add(Me.grpGrp2)
        Me.pnl_GpBox_6.Controls.Add(Me.grpGrp1)
        Me.pnl_GpBox_6.Controls.Add(Me.btn_Delete)
        Me.pnl_GpBox_6.Controls.Add(Me.pnl_MainProcess)
        Me.pnl_GpBox_6.Controls.Add(Me.btn_Close)
        Me.pnl_GpBox_6.Controls.Add(Me.btn_Restore)
        Me.pnl_GpBox_6.Controls.Add(Me.btn_Save)
        Me.pnl_GpBox_6.Location = New System.Drawing.Point(656, 336)
        Me.pnl_GpBox_6.Name = "pnl_GpBox_6"
        Me.pnl_GpBox_6.Size = New System.Drawing.Size(265, 163)
        Me.pnl_GpBox_6.TabIndex = 46
        '
        'grpGrp2
        '
        Me.grpGrp2.Controls.Add(Me.rb_NORMALGrp2)
        Me.grpGrp2.Controls.Add(Me.rb_SMALLGrp2)
        Me.grpGrp2.Controls.Add(Me.rb_BIGGrp2)
        Me.grpGrp2.Location = New System.Drawing.Point(13, 40)
        Me.grpGrp2.Name = "grpGrp2"
        Me.grpGrp2.Size = New System.Drawing.Size(244, 36)
        Me.grpGrp2.TabIndex = 45
        Me.grpGrp2.TabStop = False
        Me.grpGrp2.Text = "Group2"
        '
        'rb_NORMALGrp2
        '
        Me.rb_NORMALGrp2.AutoSize = True
        Me.rb_NORMALGrp2.Checked = True
        Me.rb_NORMALGrp2.Location = New System.Drawing.Point(165, 12)
        Me.rb_NORMALGrp2.Name = "rb_NORMALGrp2"
        Me.rb_NORMALGrp2.Size = New System.Drawing.Size(74, 17)
        Me.rb_NORMALGrp2.TabIndex = 5
        Me.rb_NORMALGrp2.TabStop = True
        Me.rb_NORMALGrp2.Text = "NORMAL "
        Me.rb_NORMALGrp2.UseVisualStyleBackColor = True
        '
        'rb_SMALLGrp2
        '
        Me.rb_SMALLGrp2.AutoSize = True
        Me.rb_SMALLGrp2.Location = New System.Drawing.Point(85, 13)
        Me.rb_SMALLGrp2.Name = "rb_SMALLGrp2"
        Me.rb_SMALLGrp2.Size = New System.Drawing.Size(60, 17)
        Me.rb_SMALLGrp2.TabIndex = 4
        Me.rb_SMALLGrp2.Text = "SMALL"
        Me.rb_SMALLGrp2.UseVisualStyleBackColor = True
        '
        'rb_BIGGrp2
        '
        Me.rb_BIGGrp2.AutoSize = True
        Me.rb_BIGGrp2.Location = New System.Drawing.Point(10, 13)
        Me.rb_BIGGrp2.Name = "rb_BIGGrp2"
        Me.rb_BIGGrp2.Size = New System.Drawing.Size(43, 17)
        Me.rb_BIGGrp2.TabIndex = 3
        Me.rb_BIGGrp2.Text = "BIG"
        Me.rb_BIGGrp2.UseVisualStyleBackColor = True
        '
        'grpGrp1
        '
        Me.grpGrp1.Controls.Add(Me.rb_NORMALGrp1)
        Me.grpGrp1.Controls.Add(Me.rb_SMALLGrp1)
        Me.grpGrp1.Controls.Add(Me.rb_BIGGrp1)
        Me.grpGrp1.Location = New System.Drawing.Point(12, 5)
        Me.grpGrp1.Name = "grpGrp1"
        Me.grpGrp1.Size = New System.Drawing.Size(245, 32)
        Me.grpGrp1.TabIndex = 44
        Me.grpGrp1.TabStop = False
        Me.grpGrp1.Text = "Group1"
        '
        'rb_NORMALGrp1
        '
        Me.rb_NORMALGrp1.AutoSize = True
        Me.rb_NORMALGrp1.Checked = True
        Me.rb_NORMALGrp1.Location = New System.Drawing.Point(165, 11)
        Me.rb_NORMALGrp1.Name = "rb_NORMALGrp1"
        Me.rb_NORMALGrp1.Size = New System.Drawing.Size(74, 17)
        Me.rb_NORMALGrp1.TabIndex = 2
        Me.rb_NORMALGrp1.TabStop = True
        Me.rb_NORMALGrp1.Text = "NORMAL "
        Me.rb_NORMALGrp1.UseVisualStyleBackColor = True
        '
        'rb_SMALLGrp1
        '
        Me.rb_SMALLGrp1.AutoSize = True
        Me.rb_SMALLGrp1.Location = New System.Drawing.Point(86, 13)
        Me.rb_SMALLGrp1.Name = "rb_SMALLGrp1"
        Me.rb_SMALLGrp1.Size = New System.Drawing.Size(60, 17)
        Me.rb_SMALLGrp1.TabIndex = 1
        Me.rb_SMALLGrp1.Text = "SMALL"
        Me.rb_SMALLGrp1.UseVisualStyleBackColor = True
        '
        'rb_BIGGrp1
        '
        Me.rb_BIGGrp1.AutoSize = True
        Me.rb_BIGGrp1.Location = New System.Drawing.Point(10, 14)
        Me.rb_BIGGrp1.Name = "rb_BIGGrp1"
        Me.rb_BIGGrp1.Size = New System.Drawing.Size(43, 17)
        Me.rb_BIGGrp1.TabIndex = 0
        Me.rb_BIGGrp1.Text = "BIG"
        Me.rb_BIGGrp1.UseVisualStyleBackColor = True
        '
        'btn_Delete
        '
        Me.btn_Delete.Location = New System.Drawing.Point(5, 133)
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(82, 28)
        Me.btn_Delete.TabIndex = 43
        Me.btn_Delete.Text = "&Delete"
        Me.btn_Delete.UseVisualStyleBackColor = True
        Me.btn_Delete.Visible = False
        '
        'Designer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(936, 562)
        Me.Controls.Add(Me.pnl_GpBox_6)
        Me.Controls.Add(Me.GpBox_5)
        Me.Controls.Add(Me.GpBox_4)
        Me.Controls.Add(Me.GpBox_3)
        Me.Controls.Add(Me.GpBox_2)
        Me.Controls.Add(Me.GpBox_1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Designer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Designer"
        Me.GpBox_1.ResumeLayout(False)
        Me.tbCtrl.ResumeLayout(False)
        Me.tp_TypeName.ResumeLayout(False)
        Me.tp_TypeName.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpType.ResumeLayout(False)
        Me.grpType.PerformLayout()
        Me.tp_Company.ResumeLayout(False)
        Me.tp_Company.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tp_Account.ResumeLayout(False)
        Me.tp_Account.PerformLayout()
        Me.tp_RepType.ResumeLayout(False)
        Me.tp_RepType.PerformLayout()
        Me.tp_Body.ResumeLayout(False)
        Me.tp_Body.PerformLayout()
        Me.tp_Header.ResumeLayout(False)
        Me.tp_Header.PerformLayout()
        Me.pnl_MainProcess.ResumeLayout(False)
        Me.pnl_MainProcess.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GpBox_2.ResumeLayout(False)
        CType(Me._flex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GpBox_3.ResumeLayout(False)
        CType(Me.flxPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GpBox_4.ResumeLayout(False)
        Me.GpBox_4.PerformLayout()
        Me.GpBox_5.ResumeLayout(False)
        Me.GpBox_5.PerformLayout()
        Me.pnl_GpBox_6.ResumeLayout(False)
        Me.grpGrp2.ResumeLayout(False)
        Me.grpGrp2.PerformLayout()
        Me.grpGrp1.ResumeLayout(False)
        Me.grpGrp1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
