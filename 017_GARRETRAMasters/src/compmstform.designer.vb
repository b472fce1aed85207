Partial Class compmstform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(compmstform))
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtShtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_coyear = New System.Windows.Forms.ComboBox()
        Me.txt_accode = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_FactAddr = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmb_CoNature = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_CoType = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtDesignation = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtAutPern = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbl_Year = New System.Windows.Forms.Label()
        Me.txt_Email = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_State = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_City = New System.Windows.Forms.ComboBox()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.cmb_decimals = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_Mobile = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtExciseNo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtCentralTIN = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtStateTIN = New System.Windows.Forms.TextBox()
        Me.txtOthers = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtRoadStret = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTAN = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCoName = New System.Windows.Forms.TextBox()
        Me.txtPAN = New System.Windows.Forms.TextBox()
        Me.txtShop = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_Addnew = New System.Windows.Forms.Button()
        Me.tolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtCoGroup = New System.Windows.Forms.TextBox()
        Me.TXT_CIN = New System.Windows.Forms.TextBox()
        Me.TXT_BAK_01 = New System.Windows.Forms.TextBox()
        Me.TXT_BAK_02 = New System.Windows.Forms.TextBox()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.LblProcess = New System.Windows.Forms.Label()
        Me.btn_del = New System.Windows.Forms.Button()
        Me.gp_main = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.CHK_AUTO_PRETRN = New System.Windows.Forms.CheckBox()
        Me.CHK_ASK_ADAT = New System.Windows.Forms.CheckBox()
        Me.CHK_STAX = New System.Windows.Forms.CheckBox()
        Me.lbl_to_dt = New System.Windows.Forms.Label()
        Me.txt_to_dt = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_frm_dt = New System.Windows.Forms.Label()
        Me.txt_frm_dt = New System.Windows.Forms.MaskedTextBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtMsmeDate = New System.Windows.Forms.TextBox()
        Me.cmbMsmeType = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtMsmeNo = New System.Windows.Forms.TextBox()
        Me.TXT_SMS_USR = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TXT_SMS_KEY = New System.Windows.Forms.TextBox()
        Me.TXT_SMS_SNR_ID = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.gp_filters = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TXT_PINCD = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_main.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.gp_filters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_filters.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(469, 132)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 14)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Phone No.:"
        '
        'txtShtName
        '
        Me.txtShtName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtShtName.Location = New System.Drawing.Point(555, 30)
        Me.txtShtName.MaxLength = 10
        Me.txtShtName.Name = "txtShtName"
        Me.txtShtName.Size = New System.Drawing.Size(174, 22)
        Me.txtShtName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(469, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 14)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Short Name:"
        '
        'cmb_coyear
        '
        Me.cmb_coyear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_coyear.FormattingEnabled = True
        Me.cmb_coyear.Location = New System.Drawing.Point(45, 26)
        Me.cmb_coyear.Name = "cmb_coyear"
        Me.cmb_coyear.Size = New System.Drawing.Size(89, 22)
        Me.cmb_coyear.TabIndex = 0
        '
        'txt_accode
        '
        Me.txt_accode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_accode.Location = New System.Drawing.Point(497, 26)
        Me.txt_accode.MaxLength = 7
        Me.txt_accode.Name = "txt_accode"
        Me.txt_accode.Size = New System.Drawing.Size(91, 22)
        Me.txt_accode.TabIndex = 3
        Me.tolTips.SetToolTip(Me.txt_accode, "Account Code")
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(402, 29)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(89, 14)
        Me.Label23.TabIndex = 49
        Me.Label23.Text = "Account Code:"
        '
        'txt_FactAddr
        '
        Me.txt_FactAddr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_FactAddr.Location = New System.Drawing.Point(119, 77)
        Me.txt_FactAddr.MaxLength = 254
        Me.txt_FactAddr.Name = "txt_FactAddr"
        Me.txt_FactAddr.Size = New System.Drawing.Size(216, 22)
        Me.txt_FactAddr.TabIndex = 4
        Me.tolTips.SetToolTip(Me.txt_FactAddr, "Factory or Godown Address")
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(2, 80)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(102, 14)
        Me.Label18.TabIndex = 48
        Me.Label18.Text = "Factory/Godown:"
        '
        'cmb_CoNature
        '
        Me.cmb_CoNature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CoNature.FormattingEnabled = True
        Me.cmb_CoNature.Location = New System.Drawing.Point(119, 52)
        Me.cmb_CoNature.Name = "cmb_CoNature"
        Me.cmb_CoNature.Size = New System.Drawing.Size(216, 22)
        Me.cmb_CoNature.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(2, 55)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(112, 14)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "Nature of Business:"
        '
        'cmb_CoType
        '
        Me.cmb_CoType.FormattingEnabled = True
        Me.cmb_CoType.Location = New System.Drawing.Point(119, 27)
        Me.cmb_CoType.Name = "cmb_CoType"
        Me.cmb_CoType.Size = New System.Drawing.Size(216, 22)
        Me.cmb_CoType.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(2, 30)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(108, 14)
        Me.Label19.TabIndex = 40
        Me.Label19.Text = "Type of Company:"
        '
        'txtDesignation
        '
        Me.txtDesignation.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDesignation.Location = New System.Drawing.Point(456, 52)
        Me.txtDesignation.MaxLength = 12
        Me.txtDesignation.Name = "txtDesignation"
        Me.txtDesignation.Size = New System.Drawing.Size(273, 22)
        Me.txtDesignation.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(341, 55)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 14)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "Designation:"
        '
        'txtAutPern
        '
        Me.txtAutPern.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAutPern.Location = New System.Drawing.Point(455, 27)
        Me.txtAutPern.MaxLength = 30
        Me.txtAutPern.Name = "txtAutPern"
        Me.txtAutPern.Size = New System.Drawing.Size(275, 22)
        Me.txtAutPern.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(341, 30)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(111, 14)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "Authorized Person:"
        '
        'lbl_Year
        '
        Me.lbl_Year.AutoSize = True
        Me.lbl_Year.Location = New System.Drawing.Point(3, 29)
        Me.lbl_Year.Name = "lbl_Year"
        Me.lbl_Year.Size = New System.Drawing.Size(36, 14)
        Me.lbl_Year.TabIndex = 33
        Me.lbl_Year.Text = "Year:"
        '
        'txt_Email
        '
        Me.txt_Email.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txt_Email.Location = New System.Drawing.Point(555, 153)
        Me.txt_Email.MaxLength = 50
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.Size = New System.Drawing.Size(174, 22)
        Me.txt_Email.TabIndex = 13
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(469, 157)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(62, 14)
        Me.Label21.TabIndex = 50
        Me.Label21.Text = "e-mail ID :"
        '
        'cmb_State
        '
        Me.cmb_State.FormattingEnabled = True
        Me.cmb_State.Location = New System.Drawing.Point(119, 153)
        Me.cmb_State.Name = "cmb_State"
        Me.cmb_State.Size = New System.Drawing.Size(342, 22)
        Me.cmb_State.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(2, 157)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 14)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "State:"
        '
        'cmb_City
        '
        Me.cmb_City.FormattingEnabled = True
        Me.cmb_City.Location = New System.Drawing.Point(119, 129)
        Me.cmb_City.MaxLength = 100
        Me.cmb_City.Name = "cmb_City"
        Me.cmb_City.Size = New System.Drawing.Size(343, 22)
        Me.cmb_City.TabIndex = 5
        '
        'txtPhone
        '
        Me.txtPhone.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPhone.Location = New System.Drawing.Point(555, 129)
        Me.txtPhone.MaxLength = 50
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(174, 22)
        Me.txtPhone.TabIndex = 12
        '
        'cmb_decimals
        '
        Me.cmb_decimals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_decimals.FormattingEnabled = True
        Me.cmb_decimals.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cmb_decimals.Location = New System.Drawing.Point(622, 203)
        Me.cmb_decimals.MaxLength = 20
        Me.cmb_decimals.Name = "cmb_decimals"
        Me.cmb_decimals.Size = New System.Drawing.Size(107, 22)
        Me.cmb_decimals.TabIndex = 16
        Me.tolTips.SetToolTip(Me.cmb_decimals, "Number of Decimal Places using in this Company")
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(565, 206)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(57, 14)
        Me.Label22.TabIndex = 51
        Me.Label22.Text = "Decimals:"
        '
        'txt_Mobile
        '
        Me.txt_Mobile.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Mobile.Location = New System.Drawing.Point(555, 104)
        Me.txt_Mobile.MaxLength = 50
        Me.txt_Mobile.Name = "txt_Mobile"
        Me.txt_Mobile.Size = New System.Drawing.Size(174, 22)
        Me.txt_Mobile.TabIndex = 11
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(469, 107)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 14)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "Mobile:"
        '
        'txtExciseNo
        '
        Me.txtExciseNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtExciseNo.Location = New System.Drawing.Point(474, 178)
        Me.txtExciseNo.MaxLength = 60
        Me.txtExciseNo.Name = "txtExciseNo"
        Me.txtExciseNo.Size = New System.Drawing.Size(255, 22)
        Me.txtExciseNo.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(394, 181)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 14)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "GSTIN:"
        '
        'txtCentralTIN
        '
        Me.txtCentralTIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCentralTIN.Location = New System.Drawing.Point(119, 178)
        Me.txtCentralTIN.MaxLength = 60
        Me.txtCentralTIN.Name = "txtCentralTIN"
        Me.txtCentralTIN.Size = New System.Drawing.Size(272, 22)
        Me.txtCentralTIN.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(2, 181)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 14)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "Central TIN:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(2, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 14)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Town/City:"
        '
        'txtStateTIN
        '
        Me.txtStateTIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStateTIN.Location = New System.Drawing.Point(119, 203)
        Me.txtStateTIN.MaxLength = 60
        Me.txtStateTIN.Name = "txtStateTIN"
        Me.txtStateTIN.Size = New System.Drawing.Size(272, 22)
        Me.txtStateTIN.TabIndex = 8
        '
        'txtOthers
        '
        Me.txtOthers.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOthers.Location = New System.Drawing.Point(119, 104)
        Me.txtOthers.MaxLength = 100
        Me.txtOthers.Name = "txtOthers"
        Me.txtOthers.Size = New System.Drawing.Size(343, 22)
        Me.txtOthers.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(2, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 14)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Others:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(2, 206)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 14)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "State TIN:"
        '
        'txtRoadStret
        '
        Me.txtRoadStret.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRoadStret.Location = New System.Drawing.Point(119, 79)
        Me.txtRoadStret.MaxLength = 100
        Me.txtRoadStret.Name = "txtRoadStret"
        Me.txtRoadStret.Size = New System.Drawing.Size(343, 22)
        Me.txtRoadStret.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 14)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Company Name:"
        '
        'txtTAN
        '
        Me.txtTAN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTAN.Location = New System.Drawing.Point(555, 79)
        Me.txtTAN.MaxLength = 10
        Me.txtTAN.Name = "txtTAN"
        Me.txtTAN.Size = New System.Drawing.Size(174, 22)
        Me.txtTAN.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(469, 82)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 14)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "TA Number:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(2, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 14)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Street/Road:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(469, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 14)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "PA Number:"
        '
        'txtCoName
        '
        Me.txtCoName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCoName.Location = New System.Drawing.Point(119, 30)
        Me.txtCoName.MaxLength = 75
        Me.txtCoName.Name = "txtCoName"
        Me.txtCoName.Size = New System.Drawing.Size(343, 22)
        Me.txtCoName.TabIndex = 0
        '
        'txtPAN
        '
        Me.txtPAN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPAN.Location = New System.Drawing.Point(555, 54)
        Me.txtPAN.MaxLength = 10
        Me.txtPAN.Name = "txtPAN"
        Me.txtPAN.Size = New System.Drawing.Size(174, 22)
        Me.txtPAN.TabIndex = 9
        '
        'txtShop
        '
        Me.txtShop.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtShop.Location = New System.Drawing.Point(119, 54)
        Me.txtShop.MaxLength = 100
        Me.txtShop.Name = "txtShop"
        Me.txtShop.Size = New System.Drawing.Size(343, 22)
        Me.txtShop.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 14)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Shop No./Building:"
        '
        'btn_Addnew
        '
        Me.btn_Addnew.Location = New System.Drawing.Point(481, 495)
        Me.btn_Addnew.Name = "btn_Addnew"
        Me.btn_Addnew.Size = New System.Drawing.Size(128, 31)
        Me.btn_Addnew.TabIndex = 3
        Me.btn_Addnew.Text = "Save [Ctrl+S]"
        Me.btn_Addnew.UseVisualStyleBackColor = True
        '
        'tolTips
        '
        Me.tolTips.AutoPopDelay = 5000
        Me.tolTips.BackColor = System.Drawing.Color.PeachPuff
        Me.tolTips.InitialDelay = 1000
        Me.tolTips.IsBalloon = True
        Me.tolTips.ReshowDelay = 100
        Me.tolTips.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.tolTips.ToolTipTitle = "Help & Support"
        '
        'txtCoGroup
        '
        Me.txtCoGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCoGroup.Location = New System.Drawing.Point(456, 77)
        Me.txtCoGroup.MaxLength = 70
        Me.txtCoGroup.Name = "txtCoGroup"
        Me.txtCoGroup.Size = New System.Drawing.Size(273, 22)
        Me.txtCoGroup.TabIndex = 5
        Me.tolTips.SetToolTip(Me.txtCoGroup, "Factory or Godown Address")
        '
        'TXT_CIN
        '
        Me.TXT_CIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CIN.Location = New System.Drawing.Point(119, 103)
        Me.TXT_CIN.MaxLength = 25
        Me.TXT_CIN.Name = "TXT_CIN"
        Me.TXT_CIN.Size = New System.Drawing.Size(216, 22)
        Me.TXT_CIN.TabIndex = 6
        Me.tolTips.SetToolTip(Me.TXT_CIN, "Factory or Godown Address")
        '
        'TXT_BAK_01
        '
        Me.TXT_BAK_01.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BAK_01.Location = New System.Drawing.Point(119, 129)
        Me.TXT_BAK_01.MaxLength = 150
        Me.TXT_BAK_01.Name = "TXT_BAK_01"
        Me.TXT_BAK_01.Size = New System.Drawing.Size(216, 22)
        Me.TXT_BAK_01.TabIndex = 9
        Me.tolTips.SetToolTip(Me.TXT_BAK_01, "Factory or Godown Address")
        '
        'TXT_BAK_02
        '
        Me.TXT_BAK_02.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BAK_02.Location = New System.Drawing.Point(119, 154)
        Me.TXT_BAK_02.MaxLength = 150
        Me.TXT_BAK_02.Name = "TXT_BAK_02"
        Me.TXT_BAK_02.Size = New System.Drawing.Size(216, 22)
        Me.TXT_BAK_02.TabIndex = 12
        Me.tolTips.SetToolTip(Me.TXT_BAK_02, "Factory or Godown Address")
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(611, 495)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(128, 31)
        Me.btn_Cancel.TabIndex = 4
        Me.btn_Cancel.Text = "Close [F9]"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'LblProcess
        '
        Me.LblProcess.AutoSize = True
        Me.LblProcess.BackColor = System.Drawing.Color.Transparent
        Me.LblProcess.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcess.ForeColor = System.Drawing.Color.Red
        Me.LblProcess.Location = New System.Drawing.Point(6, 497)
        Me.LblProcess.Name = "LblProcess"
        Me.LblProcess.Size = New System.Drawing.Size(55, 14)
        Me.LblProcess.TabIndex = 6
        Me.LblProcess.Text = "Label18"
        '
        'btn_del
        '
        Me.btn_del.Location = New System.Drawing.Point(351, 495)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(128, 31)
        Me.btn_del.TabIndex = 4
        Me.btn_del.TabStop = False
        Me.btn_del.Text = "Delete [Ctrl+Del]"
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'gp_main
        '
        Me.gp_main.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rectangular
        Me.gp_main.Controls.Add(Me.UltraGroupBox2)
        Me.gp_main.Controls.Add(Me.UltraGroupBox1)
        Me.gp_main.Controls.Add(Me.LblProcess)
        Me.gp_main.Controls.Add(Me.btn_del)
        Me.gp_main.Controls.Add(Me.gp_filters)
        Me.gp_main.Controls.Add(Me.btn_Cancel)
        Me.gp_main.Controls.Add(Me.btn_Addnew)
        Me.gp_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gp_main.Location = New System.Drawing.Point(0, 0)
        Me.gp_main.Name = "gp_main"
        Me.gp_main.Size = New System.Drawing.Size(742, 530)
        Me.gp_main.TabIndex = 7
        Me.gp_main.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraGroupBox2
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox2.Appearance = Appearance1
        Me.UltraGroupBox2.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.CornerMask
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.BackColor2 = System.Drawing.Color.Transparent
        Appearance2.BorderColor = System.Drawing.Color.LightSkyBlue
        Appearance2.BorderColor2 = System.Drawing.Color.SteelBlue
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance2
        Me.UltraGroupBox2.Controls.Add(Me.CHK_AUTO_PRETRN)
        Me.UltraGroupBox2.Controls.Add(Me.CHK_ASK_ADAT)
        Me.UltraGroupBox2.Controls.Add(Me.CHK_STAX)
        Me.UltraGroupBox2.Controls.Add(Me.lbl_Year)
        Me.UltraGroupBox2.Controls.Add(Me.lbl_to_dt)
        Me.UltraGroupBox2.Controls.Add(Me.cmb_coyear)
        Me.UltraGroupBox2.Controls.Add(Me.txt_to_dt)
        Me.UltraGroupBox2.Controls.Add(Me.lbl_frm_dt)
        Me.UltraGroupBox2.Controls.Add(Me.txt_accode)
        Me.UltraGroupBox2.Controls.Add(Me.Label23)
        Me.UltraGroupBox2.Controls.Add(Me.txt_frm_dt)
        Appearance3.BackColor = System.Drawing.Color.RoyalBlue
        Appearance3.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.Color.SteelBlue
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.ForeColor = System.Drawing.Color.White
        Me.UltraGroupBox2.HeaderAppearance = Appearance3
        Me.UltraGroupBox2.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.SolidAutoErase
        Me.UltraGroupBox2.Location = New System.Drawing.Point(3, 419)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(736, 73)
        Me.UltraGroupBox2.TabIndex = 2
        Me.UltraGroupBox2.Text = "Working Period"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'CHK_AUTO_PRETRN
        '
        Me.CHK_AUTO_PRETRN.AutoSize = True
        Me.CHK_AUTO_PRETRN.Location = New System.Drawing.Point(405, 52)
        Me.CHK_AUTO_PRETRN.Name = "CHK_AUTO_PRETRN"
        Me.CHK_AUTO_PRETRN.Size = New System.Drawing.Size(313, 18)
        Me.CHK_AUTO_PRETRN.TabIndex = 6
        Me.CHK_AUTO_PRETRN.Text = "A&uto Purchase return from Sales Return (Adat Only)"
        Me.CHK_AUTO_PRETRN.UseVisualStyleBackColor = True
        '
        'CHK_ASK_ADAT
        '
        Me.CHK_ASK_ADAT.AutoSize = True
        Me.CHK_ASK_ADAT.Location = New System.Drawing.Point(6, 52)
        Me.CHK_ASK_ADAT.Name = "CHK_ASK_ADAT"
        Me.CHK_ASK_ADAT.Size = New System.Drawing.Size(308, 18)
        Me.CHK_ASK_ADAT.TabIndex = 5
        Me.CHK_ASK_ADAT.Text = "Ask for calculation of aadat on Sale Bill (Aadat Only)"
        Me.CHK_ASK_ADAT.UseVisualStyleBackColor = True
        '
        'CHK_STAX
        '
        Me.CHK_STAX.AutoSize = True
        Me.CHK_STAX.Location = New System.Drawing.Point(594, 28)
        Me.CHK_STAX.Name = "CHK_STAX"
        Me.CHK_STAX.Size = New System.Drawing.Size(130, 18)
        Me.CHK_STAX.TabIndex = 4
        Me.CHK_STAX.Text = "Enable Service-ta&x "
        Me.CHK_STAX.UseVisualStyleBackColor = True
        '
        'lbl_to_dt
        '
        Me.lbl_to_dt.AutoSize = True
        Me.lbl_to_dt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_to_dt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_to_dt.Location = New System.Drawing.Point(279, 29)
        Me.lbl_to_dt.Name = "lbl_to_dt"
        Me.lbl_to_dt.Size = New System.Drawing.Size(22, 14)
        Me.lbl_to_dt.TabIndex = 7
        Me.lbl_to_dt.Text = "To"
        '
        'txt_to_dt
        '
        Me.txt_to_dt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_to_dt.Location = New System.Drawing.Point(307, 26)
        Me.txt_to_dt.Mask = "00/00/0000"
        Me.txt_to_dt.Name = "txt_to_dt"
        Me.txt_to_dt.Size = New System.Drawing.Size(89, 22)
        Me.txt_to_dt.TabIndex = 2
        Me.txt_to_dt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_to_dt.ValidatingType = GetType(Date)
        '
        'lbl_frm_dt
        '
        Me.lbl_frm_dt.AutoSize = True
        Me.lbl_frm_dt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_frm_dt.Location = New System.Drawing.Point(140, 29)
        Me.lbl_frm_dt.Name = "lbl_frm_dt"
        Me.lbl_frm_dt.Size = New System.Drawing.Size(38, 14)
        Me.lbl_frm_dt.TabIndex = 4
        Me.lbl_frm_dt.Text = "From:"
        '
        'txt_frm_dt
        '
        Me.txt_frm_dt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_frm_dt.Location = New System.Drawing.Point(184, 26)
        Me.txt_frm_dt.Mask = "00/00/0000"
        Me.txt_frm_dt.Name = "txt_frm_dt"
        Me.txt_frm_dt.Size = New System.Drawing.Size(89, 22)
        Me.txt_frm_dt.TabIndex = 1
        Me.txt_frm_dt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_frm_dt.ValidatingType = GetType(Date)
        '
        'UltraGroupBox1
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Appearance = Appearance4
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.CornerMask
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.BackColor2 = System.Drawing.Color.Transparent
        Appearance5.BorderColor = System.Drawing.Color.LightSkyBlue
        Appearance5.BorderColor2 = System.Drawing.Color.SteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance5
        Me.UltraGroupBox1.Controls.Add(Me.txtMsmeDate)
        Me.UltraGroupBox1.Controls.Add(Me.cmbMsmeType)
        Me.UltraGroupBox1.Controls.Add(Me.Label33)
        Me.UltraGroupBox1.Controls.Add(Me.Label32)
        Me.UltraGroupBox1.Controls.Add(Me.Label31)
        Me.UltraGroupBox1.Controls.Add(Me.txtMsmeNo)
        Me.UltraGroupBox1.Controls.Add(Me.TXT_SMS_USR)
        Me.UltraGroupBox1.Controls.Add(Me.Label30)
        Me.UltraGroupBox1.Controls.Add(Me.TXT_SMS_KEY)
        Me.UltraGroupBox1.Controls.Add(Me.TXT_SMS_SNR_ID)
        Me.UltraGroupBox1.Controls.Add(Me.Label29)
        Me.UltraGroupBox1.Controls.Add(Me.Label28)
        Me.UltraGroupBox1.Controls.Add(Me.TXT_BAK_02)
        Me.UltraGroupBox1.Controls.Add(Me.Label26)
        Me.UltraGroupBox1.Controls.Add(Me.TXT_BAK_01)
        Me.UltraGroupBox1.Controls.Add(Me.Label25)
        Me.UltraGroupBox1.Controls.Add(Me.TXT_CIN)
        Me.UltraGroupBox1.Controls.Add(Me.Label24)
        Me.UltraGroupBox1.Controls.Add(Me.txtCoGroup)
        Me.UltraGroupBox1.Controls.Add(Me.Label15)
        Me.UltraGroupBox1.Controls.Add(Me.Label20)
        Me.UltraGroupBox1.Controls.Add(Me.Label16)
        Me.UltraGroupBox1.Controls.Add(Me.txt_FactAddr)
        Me.UltraGroupBox1.Controls.Add(Me.txtAutPern)
        Me.UltraGroupBox1.Controls.Add(Me.Label18)
        Me.UltraGroupBox1.Controls.Add(Me.Label17)
        Me.UltraGroupBox1.Controls.Add(Me.txtDesignation)
        Me.UltraGroupBox1.Controls.Add(Me.Label19)
        Me.UltraGroupBox1.Controls.Add(Me.cmb_CoNature)
        Me.UltraGroupBox1.Controls.Add(Me.cmb_CoType)
        Appearance6.BackColor = System.Drawing.Color.RoyalBlue
        Appearance6.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.BorderColor = System.Drawing.Color.SteelBlue
        Appearance6.FontData.BoldAsString = "True"
        Appearance6.ForeColor = System.Drawing.Color.White
        Me.UltraGroupBox1.HeaderAppearance = Appearance6
        Me.UltraGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.SolidAutoErase
        Me.UltraGroupBox1.Location = New System.Drawing.Point(3, 235)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(736, 180)
        Me.UltraGroupBox1.TabIndex = 1
        Me.UltraGroupBox1.Text = "Other Info"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txtMsmeDate
        '
        Me.txtMsmeDate.Location = New System.Drawing.Point(455, 156)
        Me.txtMsmeDate.MaxLength = 15
        Me.txtMsmeDate.Name = "txtMsmeDate"
        Me.txtMsmeDate.Size = New System.Drawing.Size(103, 22)
        Me.txtMsmeDate.TabIndex = 13
        '
        'cmbMsmeType
        '
        Me.cmbMsmeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMsmeType.FormattingEnabled = True
        Me.cmbMsmeType.Items.AddRange(New Object() {"", "MICRO", "SMALL", "MEDIUM"})
        Me.cmbMsmeType.Location = New System.Drawing.Point(456, 103)
        Me.cmbMsmeType.Name = "cmbMsmeType"
        Me.cmbMsmeType.Size = New System.Drawing.Size(103, 22)
        Me.cmbMsmeType.TabIndex = 7
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(341, 157)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(73, 14)
        Me.Label33.TabIndex = 58
        Me.Label33.Text = "MSME Date:"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(341, 132)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(90, 14)
        Me.Label32.TabIndex = 58
        Me.Label32.Text = "MSME Number:"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(341, 106)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(75, 14)
        Me.Label31.TabIndex = 58
        Me.Label31.Text = "MSME Type:"
        '
        'txtMsmeNo
        '
        Me.txtMsmeNo.Location = New System.Drawing.Point(456, 129)
        Me.txtMsmeNo.MaxLength = 20
        Me.txtMsmeNo.Name = "txtMsmeNo"
        Me.txtMsmeNo.Size = New System.Drawing.Size(103, 22)
        Me.txtMsmeNo.TabIndex = 10
        '
        'TXT_SMS_USR
        '
        Me.TXT_SMS_USR.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TXT_SMS_USR.Location = New System.Drawing.Point(624, 103)
        Me.TXT_SMS_USR.MaxLength = 50
        Me.TXT_SMS_USR.Name = "TXT_SMS_USR"
        Me.TXT_SMS_USR.Size = New System.Drawing.Size(105, 22)
        Me.TXT_SMS_USR.TabIndex = 8
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(565, 106)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(34, 14)
        Me.Label30.TabIndex = 57
        Me.Label30.Text = "VPA:"
        '
        'TXT_SMS_KEY
        '
        Me.TXT_SMS_KEY.Location = New System.Drawing.Point(624, 154)
        Me.TXT_SMS_KEY.MaxLength = 15
        Me.TXT_SMS_KEY.Name = "TXT_SMS_KEY"
        Me.TXT_SMS_KEY.Size = New System.Drawing.Size(105, 22)
        Me.TXT_SMS_KEY.TabIndex = 14
        '
        'TXT_SMS_SNR_ID
        '
        Me.TXT_SMS_SNR_ID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SMS_SNR_ID.Location = New System.Drawing.Point(624, 129)
        Me.TXT_SMS_SNR_ID.MaxLength = 6
        Me.TXT_SMS_SNR_ID.Name = "TXT_SMS_SNR_ID"
        Me.TXT_SMS_SNR_ID.Size = New System.Drawing.Size(105, 22)
        Me.TXT_SMS_SNR_ID.TabIndex = 11
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(565, 157)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(58, 14)
        Me.Label29.TabIndex = 56
        Me.Label29.Text = "SMS Key:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(565, 132)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(50, 14)
        Me.Label28.TabIndex = 56
        Me.Label28.Text = "SMS ID:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(2, 159)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(89, 14)
        Me.Label26.TabIndex = 55
        Me.Label26.Text = "Bank Detail 02:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(2, 132)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(89, 14)
        Me.Label25.TabIndex = 53
        Me.Label25.Text = "Bank Detail 01:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(2, 106)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 14)
        Me.Label24.TabIndex = 51
        Me.Label24.Text = "CIN No.:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(341, 80)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(98, 14)
        Me.Label15.TabIndex = 50
        Me.Label15.Text = "Company Group:"
        '
        'gp_filters
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.gp_filters.Appearance = Appearance7
        Me.gp_filters.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.CornerMask
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.BackColor2 = System.Drawing.Color.Transparent
        Appearance8.BorderColor = System.Drawing.Color.LightSkyBlue
        Me.gp_filters.ContentAreaAppearance = Appearance8
        Me.gp_filters.Controls.Add(Me.TXT_PINCD)
        Me.gp_filters.Controls.Add(Me.Label27)
        Me.gp_filters.Controls.Add(Me.Label21)
        Me.gp_filters.Controls.Add(Me.Label2)
        Me.gp_filters.Controls.Add(Me.txt_Email)
        Me.gp_filters.Controls.Add(Me.Label3)
        Me.gp_filters.Controls.Add(Me.cmb_decimals)
        Me.gp_filters.Controls.Add(Me.txtShop)
        Me.gp_filters.Controls.Add(Me.Label22)
        Me.gp_filters.Controls.Add(Me.txtPAN)
        Me.gp_filters.Controls.Add(Me.txt_Mobile)
        Me.gp_filters.Controls.Add(Me.txtCoName)
        Me.gp_filters.Controls.Add(Me.Label14)
        Me.gp_filters.Controls.Add(Me.Label9)
        Me.gp_filters.Controls.Add(Me.cmb_City)
        Me.gp_filters.Controls.Add(Me.Label4)
        Me.gp_filters.Controls.Add(Me.txtExciseNo)
        Me.gp_filters.Controls.Add(Me.Label10)
        Me.gp_filters.Controls.Add(Me.txtPhone)
        Me.gp_filters.Controls.Add(Me.txtTAN)
        Me.gp_filters.Controls.Add(Me.Label8)
        Me.gp_filters.Controls.Add(Me.txtRoadStret)
        Me.gp_filters.Controls.Add(Me.Label13)
        Me.gp_filters.Controls.Add(Me.Label11)
        Me.gp_filters.Controls.Add(Me.txtShtName)
        Me.gp_filters.Controls.Add(Me.Label5)
        Me.gp_filters.Controls.Add(Me.txtCentralTIN)
        Me.gp_filters.Controls.Add(Me.txtOthers)
        Me.gp_filters.Controls.Add(Me.Label1)
        Me.gp_filters.Controls.Add(Me.txtStateTIN)
        Me.gp_filters.Controls.Add(Me.cmb_State)
        Me.gp_filters.Controls.Add(Me.Label6)
        Me.gp_filters.Controls.Add(Me.Label12)
        Me.gp_filters.Controls.Add(Me.Label7)
        Appearance9.BackColor = System.Drawing.Color.RoyalBlue
        Appearance9.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.Color.SteelBlue
        Appearance9.FontData.BoldAsString = "True"
        Appearance9.ForeColor = System.Drawing.Color.White
        Me.gp_filters.HeaderAppearance = Appearance9
        Me.gp_filters.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.SolidAutoErase
        Me.gp_filters.Location = New System.Drawing.Point(3, 3)
        Me.gp_filters.Name = "gp_filters"
        Me.gp_filters.Size = New System.Drawing.Size(736, 231)
        Me.gp_filters.TabIndex = 0
        Me.gp_filters.Text = "Company Info"
        Me.gp_filters.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'TXT_PINCD
        '
        Me.TXT_PINCD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PINCD.Location = New System.Drawing.Point(474, 203)
        Me.TXT_PINCD.MaxLength = 60
        Me.TXT_PINCD.Name = "TXT_PINCD"
        Me.TXT_PINCD.Size = New System.Drawing.Size(85, 22)
        Me.TXT_PINCD.TabIndex = 15
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(394, 206)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(30, 14)
        Me.Label27.TabIndex = 52
        Me.Label27.Text = "PIN:"
        '
        'compmstform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DodgerBlue
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(742, 530)
        Me.Controls.Add(Me.gp_main)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "compmstform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CompanyMstrBasic"
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_main.ResumeLayout(False)
        Me.gp_main.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.gp_filters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_filters.ResumeLayout(False)
        Me.gp_filters.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
