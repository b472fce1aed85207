Partial Class cbsfrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(cbsfrm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_party = New System.Windows.Forms.TextBox()
        Me.txt_bill = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_trgp = New C1.Win.C1Input.C1NumericEdit()
        Me.txt_rg = New C1.Win.C1Input.C1NumericEdit()
        Me.txt_tal = New C1.Win.C1Input.C1NumericEdit()
        Me.txt_bal = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkstst = New System.Windows.Forms.CheckBox()
        Me.txtmsk_Date = New System.Windows.Forms.MaskedTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.numedtamt = New C1.Win.C1Input.C1NumericEdit()
        Me.lbl_payd = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_remak = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_netamt = New System.Windows.Forms.TextBox()
        Me.lbl_bd = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_status = New System.Windows.Forms.Label()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.tabCtrl = New System.Windows.Forms.TabControl()
        Me.tp_bills = New System.Windows.Forms.TabPage()
        Me.CHK_2B_CLEAR = New System.Windows.Forms.CheckBox()
        Me.txtBrokDate = New System.Windows.Forms.MaskedTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtBrokerage = New C1.Win.C1Input.C1NumericEdit()
        Me.TxtTDS = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TXT_DCNOTE = New C1.Win.C1Input.C1NumericEdit()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TXT_BOOK = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.LBL_BDT = New System.Windows.Forms.Label()
        Me.CMB_HASTE = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CHK_STK_CLEAR = New System.Windows.Forms.CheckBox()
        Me.TXT_OLD_PART = New C1.Win.C1Input.C1NumericEdit()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TXT_BROKER = New System.Windows.Forms.TextBox()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.txt_paid = New C1.Win.C1Input.C1NumericEdit()
        Me.lnklbl_hist = New System.Windows.Forms.LinkLabel()
        Me.lbl_stst_msg = New System.Windows.Forms.Label()
        Me.lbl_post = New System.Windows.Forms.Label()
        Me.cmb_postjv = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rb_all = New System.Windows.Forms.RadioButton()
        Me.rb_salesreturn = New System.Windows.Forms.RadioButton()
        Me.rb_purc = New System.Windows.Forms.RadioButton()
        Me.rb_sales = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.flxal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lbl_ald = New System.Windows.Forms.Label()
        Me.lbl_rgd = New System.Windows.Forms.Label()
        Me.tp_jobpend = New System.Windows.Forms.TabPage()
        Me.pbarJob = New System.Windows.Forms.ProgressBar()
        Me.btnjobWoff = New System.Windows.Forms.Button()
        Me.btnjbLoad = New System.Windows.Forms.Button()
        Me.chkJobSel = New System.Windows.Forms.CheckBox()
        Me.txtjobParty = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbMenu = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.flxJob = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.txt_trgp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_rg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_tal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numedtamt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCtrl.SuspendLayout()
        Me.tp_bills.SuspendLayout()
        CType(Me.txtBrokerage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DCNOTE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_OLD_PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_paid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.flxal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tp_jobpend.SuspendLayout()
        CType(Me.flxJob, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(220, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Party:"
        '
        'txt_party
        '
        Me.txt_party.BackColor = System.Drawing.Color.White
        Me.txt_party.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_party.Location = New System.Drawing.Point(262, 59)
        Me.txt_party.Name = "txt_party"
        Me.txt_party.ReadOnly = True
        Me.txt_party.Size = New System.Drawing.Size(299, 21)
        Me.txt_party.TabIndex = 4
        Me.txt_party.TabStop = False
        '
        'txt_bill
        '
        Me.txt_bill.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_bill.Location = New System.Drawing.Point(262, 7)
        Me.txt_bill.Name = "txt_bill"
        Me.txt_bill.Size = New System.Drawing.Size(78, 21)
        Me.txt_bill.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(220, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Bill:"
        '
        'txt_trgp
        '
        Me.txt_trgp.DataType = GetType(Double)
        Me.txt_trgp.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txt_trgp.Location = New System.Drawing.Point(630, 159)
        Me.txt_trgp.Name = "txt_trgp"
        Me.txt_trgp.NullText = "0"
        Me.txt_trgp.Size = New System.Drawing.Size(100, 19)
        Me.txt_trgp.TabIndex = 10
        Me.txt_trgp.Tag = Nothing
        Me.txt_trgp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_trgp.Value = 0.0R
        Me.txt_trgp.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'txt_rg
        '
        Me.txt_rg.DataType = GetType(Double)
        Me.txt_rg.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txt_rg.Location = New System.Drawing.Point(443, 159)
        Me.txt_rg.Name = "txt_rg"
        Me.txt_rg.NullText = "0"
        Me.txt_rg.Size = New System.Drawing.Size(100, 19)
        Me.txt_rg.TabIndex = 9
        Me.txt_rg.Tag = Nothing
        Me.txt_rg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_rg.Value = 0.0R
        Me.txt_rg.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'txt_tal
        '
        Me.txt_tal.DataType = GetType(Double)
        Me.txt_tal.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txt_tal.Location = New System.Drawing.Point(259, 159)
        Me.txt_tal.Name = "txt_tal"
        Me.txt_tal.NullText = "0"
        Me.txt_tal.Size = New System.Drawing.Size(100, 19)
        Me.txt_tal.TabIndex = 8
        Me.txt_tal.Tag = Nothing
        Me.txt_tal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_tal.Value = 0.0R
        Me.txt_tal.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'txt_bal
        '
        Me.txt_bal.BackColor = System.Drawing.Color.White
        Me.txt_bal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_bal.ForeColor = System.Drawing.Color.Blue
        Me.txt_bal.Location = New System.Drawing.Point(443, 210)
        Me.txt_bal.Name = "txt_bal"
        Me.txt_bal.ReadOnly = True
        Me.txt_bal.Size = New System.Drawing.Size(100, 21)
        Me.txt_bal.TabIndex = 15
        Me.txt_bal.TabStop = False
        Me.txt_bal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(374, 213)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 13)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Balance:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(0, 189)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(58, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "Total Paid:"
        '
        'chkstst
        '
        Me.chkstst.AutoSize = True
        Me.chkstst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkstst.ForeColor = System.Drawing.Color.Red
        Me.chkstst.Location = New System.Drawing.Point(388, 385)
        Me.chkstst.Name = "chkstst"
        Me.chkstst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkstst.Size = New System.Drawing.Size(81, 17)
        Me.chkstst.TabIndex = 21
        Me.chkstst.Text = "&PAID BILL"
        Me.chkstst.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkstst.UseVisualStyleBackColor = True
        '
        'txtmsk_Date
        '
        Me.txtmsk_Date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_Date.Location = New System.Drawing.Point(282, 381)
        Me.txtmsk_Date.Mask = "00/00/0000"
        Me.txtmsk_Date.Name = "txtmsk_Date"
        Me.txtmsk_Date.Size = New System.Drawing.Size(100, 21)
        Me.txtmsk_Date.TabIndex = 17
        Me.txtmsk_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_Date.ValidatingType = GetType(Date)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(176, 386)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Bill Paid Date:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(0, 386)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Amount:"
        '
        'numedtamt
        '
        Me.numedtamt.DataType = GetType(Double)
        Me.numedtamt.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.numedtamt.Location = New System.Drawing.Point(69, 383)
        Me.numedtamt.Name = "numedtamt"
        Me.numedtamt.NullText = "0"
        Me.numedtamt.Size = New System.Drawing.Size(100, 19)
        Me.numedtamt.TabIndex = 16
        Me.numedtamt.Tag = Nothing
        Me.numedtamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numedtamt.Value = 0.0R
        Me.numedtamt.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'lbl_payd
        '
        Me.lbl_payd.AutoSize = True
        Me.lbl_payd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_payd.ForeColor = System.Drawing.Color.Black
        Me.lbl_payd.Location = New System.Drawing.Point(0, 362)
        Me.lbl_payd.Name = "lbl_payd"
        Me.lbl_payd.Size = New System.Drawing.Size(149, 13)
        Me.lbl_payd.TabIndex = 19
        Me.lbl_payd.Text = "Payment/Receipt Details"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1, 436)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Remarks:"
        '
        'txt_remak
        '
        Me.txt_remak.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_remak.Location = New System.Drawing.Point(69, 433)
        Me.txt_remak.MaxLength = 60
        Me.txt_remak.Name = "txt_remak"
        Me.txt_remak.Size = New System.Drawing.Size(313, 21)
        Me.txt_remak.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(549, 162)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Total RG Paid:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(374, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Total RG:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(176, 162)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Total Add/Less:"
        '
        'txt_netamt
        '
        Me.txt_netamt.BackColor = System.Drawing.Color.White
        Me.txt_netamt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_netamt.ForeColor = System.Drawing.Color.Blue
        Me.txt_netamt.Location = New System.Drawing.Point(69, 159)
        Me.txt_netamt.Name = "txt_netamt"
        Me.txt_netamt.Size = New System.Drawing.Size(100, 21)
        Me.txt_netamt.TabIndex = 7
        Me.txt_netamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_bd
        '
        Me.lbl_bd.AutoSize = True
        Me.lbl_bd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_bd.ForeColor = System.Drawing.Color.Black
        Me.lbl_bd.Location = New System.Drawing.Point(0, 139)
        Me.lbl_bd.Name = "lbl_bd"
        Me.lbl_bd.Size = New System.Drawing.Size(65, 13)
        Me.lbl_bd.TabIndex = 9
        Me.lbl_bd.Text = "Bill Details"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Net Amount:"
        '
        'lbl_status
        '
        Me.lbl_status.AutoSize = True
        Me.lbl_status.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_status.ForeColor = System.Drawing.Color.Red
        Me.lbl_status.Location = New System.Drawing.Point(564, 28)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(44, 16)
        Me.lbl_status.TabIndex = 7
        Me.lbl_status.Text = "staus"
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(633, 514)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(111, 28)
        Me.btn_close.TabIndex = 1
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(524, 441)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(100, 28)
        Me.btn_Save.TabIndex = 23
        Me.btn_Save.Text = "&Save [Ctrl+S]"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'tabCtrl
        '
        Me.tabCtrl.Controls.Add(Me.tp_bills)
        Me.tabCtrl.Controls.Add(Me.tp_jobpend)
        Me.tabCtrl.Location = New System.Drawing.Point(3, 2)
        Me.tabCtrl.Name = "tabCtrl"
        Me.tabCtrl.SelectedIndex = 0
        Me.tabCtrl.ShowToolTips = True
        Me.tabCtrl.Size = New System.Drawing.Size(745, 506)
        Me.tabCtrl.TabIndex = 0
        '
        'tp_bills
        '
        Me.tp_bills.Controls.Add(Me.CHK_2B_CLEAR)
        Me.tp_bills.Controls.Add(Me.txtBrokDate)
        Me.tp_bills.Controls.Add(Me.Label14)
        Me.tp_bills.Controls.Add(Me.Label22)
        Me.tp_bills.Controls.Add(Me.txtBrokerage)
        Me.tp_bills.Controls.Add(Me.TxtTDS)
        Me.tp_bills.Controls.Add(Me.Label21)
        Me.tp_bills.Controls.Add(Me.TXT_DCNOTE)
        Me.tp_bills.Controls.Add(Me.Label20)
        Me.tp_bills.Controls.Add(Me.TXT_BOOK)
        Me.tp_bills.Controls.Add(Me.Label19)
        Me.tp_bills.Controls.Add(Me.LBL_BDT)
        Me.tp_bills.Controls.Add(Me.CMB_HASTE)
        Me.tp_bills.Controls.Add(Me.Label18)
        Me.tp_bills.Controls.Add(Me.CHK_STK_CLEAR)
        Me.tp_bills.Controls.Add(Me.TXT_OLD_PART)
        Me.tp_bills.Controls.Add(Me.Label17)
        Me.tp_bills.Controls.Add(Me.Label16)
        Me.tp_bills.Controls.Add(Me.TXT_BROKER)
        Me.tp_bills.Controls.Add(Me.btn_cancel)
        Me.tp_bills.Controls.Add(Me.txt_paid)
        Me.tp_bills.Controls.Add(Me.lnklbl_hist)
        Me.tp_bills.Controls.Add(Me.lbl_stst_msg)
        Me.tp_bills.Controls.Add(Me.lbl_post)
        Me.tp_bills.Controls.Add(Me.lbl_status)
        Me.tp_bills.Controls.Add(Me.cmb_postjv)
        Me.tp_bills.Controls.Add(Me.txt_party)
        Me.tp_bills.Controls.Add(Me.Label1)
        Me.tp_bills.Controls.Add(Me.GroupBox1)
        Me.tp_bills.Controls.Add(Me.Label2)
        Me.tp_bills.Controls.Add(Me.Label9)
        Me.tp_bills.Controls.Add(Me.txt_bill)
        Me.tp_bills.Controls.Add(Me.flxal)
        Me.tp_bills.Controls.Add(Me.lbl_ald)
        Me.tp_bills.Controls.Add(Me.lbl_rgd)
        Me.tp_bills.Controls.Add(Me.Label12)
        Me.tp_bills.Controls.Add(Me.chkstst)
        Me.tp_bills.Controls.Add(Me.txt_remak)
        Me.tp_bills.Controls.Add(Me.Label6)
        Me.tp_bills.Controls.Add(Me.Label8)
        Me.tp_bills.Controls.Add(Me.txt_trgp)
        Me.tp_bills.Controls.Add(Me.txtmsk_Date)
        Me.tp_bills.Controls.Add(Me.Label11)
        Me.tp_bills.Controls.Add(Me.Label10)
        Me.tp_bills.Controls.Add(Me.txt_bal)
        Me.tp_bills.Controls.Add(Me.numedtamt)
        Me.tp_bills.Controls.Add(Me.Label13)
        Me.tp_bills.Controls.Add(Me.txt_rg)
        Me.tp_bills.Controls.Add(Me.lbl_payd)
        Me.tp_bills.Controls.Add(Me.Label5)
        Me.tp_bills.Controls.Add(Me.btn_Save)
        Me.tp_bills.Controls.Add(Me.txt_tal)
        Me.tp_bills.Controls.Add(Me.Label7)
        Me.tp_bills.Controls.Add(Me.Label4)
        Me.tp_bills.Controls.Add(Me.lbl_bd)
        Me.tp_bills.Controls.Add(Me.txt_netamt)
        Me.tp_bills.Location = New System.Drawing.Point(4, 22)
        Me.tp_bills.Name = "tp_bills"
        Me.tp_bills.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_bills.Size = New System.Drawing.Size(737, 480)
        Me.tp_bills.TabIndex = 0
        Me.tp_bills.Text = "Bills"
        Me.tp_bills.UseVisualStyleBackColor = True
        '
        'CHK_2B_CLEAR
        '
        Me.CHK_2B_CLEAR.AutoSize = True
        Me.CHK_2B_CLEAR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_2B_CLEAR.ForeColor = System.Drawing.Color.Red
        Me.CHK_2B_CLEAR.Location = New System.Drawing.Point(610, 385)
        Me.CHK_2B_CLEAR.Name = "CHK_2B_CLEAR"
        Me.CHK_2B_CLEAR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_2B_CLEAR.Size = New System.Drawing.Size(103, 17)
        Me.CHK_2B_CLEAR.TabIndex = 23
        Me.CHK_2B_CLEAR.TabStop = False
        Me.CHK_2B_CLEAR.Text = "RECONCILE 2B"
        Me.CHK_2B_CLEAR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CHK_2B_CLEAR.UseVisualStyleBackColor = True
        '
        'txtBrokDate
        '
        Me.txtBrokDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtBrokDate.Location = New System.Drawing.Point(282, 408)
        Me.txtBrokDate.Mask = "00/00/0000"
        Me.txtBrokDate.Name = "txtBrokDate"
        Me.txtBrokDate.Size = New System.Drawing.Size(100, 21)
        Me.txtBrokDate.TabIndex = 19
        Me.txtBrokDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtBrokDate.ValidatingType = GetType(Date)
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(176, 411)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(109, 13)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "Brokerage Paid Date:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(1, 411)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 13)
        Me.Label22.TabIndex = 48
        Me.Label22.Text = "Brokerage:"
        '
        'txtBrokerage
        '
        Me.txtBrokerage.DataType = GetType(Double)
        Me.txtBrokerage.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtBrokerage.Location = New System.Drawing.Point(69, 408)
        Me.txtBrokerage.Name = "txtBrokerage"
        Me.txtBrokerage.NullText = "0"
        Me.txtBrokerage.Size = New System.Drawing.Size(100, 19)
        Me.txtBrokerage.TabIndex = 18
        Me.txtBrokerage.Tag = Nothing
        Me.txtBrokerage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBrokerage.Value = 0.0R
        Me.txtBrokerage.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'TxtTDS
        '
        Me.TxtTDS.BackColor = System.Drawing.Color.White
        Me.TxtTDS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTDS.ForeColor = System.Drawing.Color.Blue
        Me.TxtTDS.Location = New System.Drawing.Point(259, 210)
        Me.TxtTDS.Name = "TxtTDS"
        Me.TxtTDS.Size = New System.Drawing.Size(100, 21)
        Me.TxtTDS.TabIndex = 45
        Me.TxtTDS.Text = "0"
        Me.TxtTDS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(176, 213)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(30, 13)
        Me.Label21.TabIndex = 44
        Me.Label21.Text = "TDS:"
        '
        'TXT_DCNOTE
        '
        Me.TXT_DCNOTE.DataType = GetType(Double)
        Me.TXT_DCNOTE.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DCNOTE.Location = New System.Drawing.Point(259, 186)
        Me.TXT_DCNOTE.Name = "TXT_DCNOTE"
        Me.TXT_DCNOTE.NullText = "0"
        Me.TXT_DCNOTE.Size = New System.Drawing.Size(100, 19)
        Me.TXT_DCNOTE.TabIndex = 12
        Me.TXT_DCNOTE.Tag = Nothing
        Me.TXT_DCNOTE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_DCNOTE.Value = 0.0R
        Me.TXT_DCNOTE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(176, 189)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 13)
        Me.Label20.TabIndex = 43
        Me.Label20.Text = "D/C Note (+/-):"
        '
        'TXT_BOOK
        '
        Me.TXT_BOOK.BackColor = System.Drawing.Color.White
        Me.TXT_BOOK.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BOOK.Location = New System.Drawing.Point(262, 34)
        Me.TXT_BOOK.Name = "TXT_BOOK"
        Me.TXT_BOOK.ReadOnly = True
        Me.TXT_BOOK.Size = New System.Drawing.Size(299, 21)
        Me.TXT_BOOK.TabIndex = 3
        Me.TXT_BOOK.TabStop = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(220, 38)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(34, 13)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "Book:"
        '
        'LBL_BDT
        '
        Me.LBL_BDT.AutoSize = True
        Me.LBL_BDT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_BDT.Location = New System.Drawing.Point(567, 108)
        Me.LBL_BDT.Name = "LBL_BDT"
        Me.LBL_BDT.Size = New System.Drawing.Size(16, 13)
        Me.LBL_BDT.TabIndex = 40
        Me.LBL_BDT.Text = "#"
        '
        'CMB_HASTE
        '
        Me.CMB_HASTE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_HASTE.FormattingEnabled = True
        Me.CMB_HASTE.Location = New System.Drawing.Point(262, 105)
        Me.CMB_HASTE.Name = "CMB_HASTE"
        Me.CMB_HASTE.Size = New System.Drawing.Size(299, 21)
        Me.CMB_HASTE.TabIndex = 6
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(220, 108)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 13)
        Me.Label18.TabIndex = 39
        Me.Label18.Text = "Haste:"
        '
        'CHK_STK_CLEAR
        '
        Me.CHK_STK_CLEAR.AutoSize = True
        Me.CHK_STK_CLEAR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_STK_CLEAR.ForeColor = System.Drawing.Color.Red
        Me.CHK_STK_CLEAR.Location = New System.Drawing.Point(485, 385)
        Me.CHK_STK_CLEAR.Name = "CHK_STK_CLEAR"
        Me.CHK_STK_CLEAR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_STK_CLEAR.Size = New System.Drawing.Size(100, 17)
        Me.CHK_STK_CLEAR.TabIndex = 22
        Me.CHK_STK_CLEAR.TabStop = False
        Me.CHK_STK_CLEAR.Text = "CLEAR STOCK"
        Me.CHK_STK_CLEAR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CHK_STK_CLEAR.UseVisualStyleBackColor = True
        '
        'TXT_OLD_PART
        '
        Me.TXT_OLD_PART.DataType = GetType(Double)
        Me.TXT_OLD_PART.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_OLD_PART.Location = New System.Drawing.Point(88, 210)
        Me.TXT_OLD_PART.Name = "TXT_OLD_PART"
        Me.TXT_OLD_PART.NullText = "0"
        Me.TXT_OLD_PART.Size = New System.Drawing.Size(81, 19)
        Me.TXT_OLD_PART.TabIndex = 14
        Me.TXT_OLD_PART.Tag = Nothing
        Me.TXT_OLD_PART.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_OLD_PART.Value = 0.0R
        Me.TXT_OLD_PART.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(1, 213)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 13)
        Me.Label17.TabIndex = 37
        Me.Label17.Text = "Part (Old Year) :"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(220, 85)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(42, 13)
        Me.Label16.TabIndex = 35
        Me.Label16.Text = "Broker:"
        '
        'TXT_BROKER
        '
        Me.TXT_BROKER.BackColor = System.Drawing.Color.White
        Me.TXT_BROKER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BROKER.Location = New System.Drawing.Point(262, 82)
        Me.TXT_BROKER.Name = "TXT_BROKER"
        Me.TXT_BROKER.Size = New System.Drawing.Size(299, 21)
        Me.TXT_BROKER.TabIndex = 5
        Me.TXT_BROKER.TabStop = False
        '
        'btn_cancel
        '
        Me.btn_cancel.Enabled = False
        Me.btn_cancel.Location = New System.Drawing.Point(630, 441)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(100, 28)
        Me.btn_cancel.TabIndex = 24
        Me.btn_cancel.Text = "&Cancel [F8]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'txt_paid
        '
        Me.txt_paid.Calculator.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_paid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_paid.ForeColor = System.Drawing.Color.Blue
        Me.txt_paid.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txt_paid.Location = New System.Drawing.Point(69, 186)
        Me.txt_paid.Name = "txt_paid"
        Me.txt_paid.NullText = "0"
        Me.txt_paid.Size = New System.Drawing.Size(100, 19)
        Me.txt_paid.TabIndex = 11
        Me.txt_paid.Tag = Nothing
        Me.txt_paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_paid.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_paid.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'lnklbl_hist
        '
        Me.lnklbl_hist.AutoSize = True
        Me.lnklbl_hist.Location = New System.Drawing.Point(346, 10)
        Me.lnklbl_hist.Name = "lnklbl_hist"
        Me.lnklbl_hist.Size = New System.Drawing.Size(93, 13)
        Me.lnklbl_hist.TabIndex = 30
        Me.lnklbl_hist.TabStop = True
        Me.lnklbl_hist.Text = "Show History (F2)"
        Me.lnklbl_hist.Visible = False
        '
        'lbl_stst_msg
        '
        Me.lbl_stst_msg.AutoSize = True
        Me.lbl_stst_msg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_stst_msg.Location = New System.Drawing.Point(564, 8)
        Me.lbl_stst_msg.Name = "lbl_stst_msg"
        Me.lbl_stst_msg.Size = New System.Drawing.Size(63, 13)
        Me.lbl_stst_msg.TabIndex = 6
        Me.lbl_stst_msg.Text = "Bill Status"
        '
        'lbl_post
        '
        Me.lbl_post.AutoSize = True
        Me.lbl_post.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_post.ForeColor = System.Drawing.Color.Red
        Me.lbl_post.Location = New System.Drawing.Point(549, 185)
        Me.lbl_post.Name = "lbl_post"
        Me.lbl_post.Size = New System.Drawing.Size(32, 13)
        Me.lbl_post.TabIndex = 31
        Me.lbl_post.Text = "Post"
        '
        'cmb_postjv
        '
        Me.cmb_postjv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_postjv.FormattingEnabled = True
        Me.cmb_postjv.Items.AddRange(New Object() {"NONE", "YES", "NO"})
        Me.cmb_postjv.Location = New System.Drawing.Point(443, 182)
        Me.cmb_postjv.Name = "cmb_postjv"
        Me.cmb_postjv.Size = New System.Drawing.Size(100, 21)
        Me.cmb_postjv.TabIndex = 13
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rb_all)
        Me.GroupBox1.Controls.Add(Me.rb_salesreturn)
        Me.GroupBox1.Controls.Add(Me.rb_purc)
        Me.GroupBox1.Controls.Add(Me.rb_sales)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(211, 67)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bill Types"
        '
        'rb_all
        '
        Me.rb_all.AutoSize = True
        Me.rb_all.Checked = True
        Me.rb_all.Location = New System.Drawing.Point(6, 19)
        Me.rb_all.Name = "rb_all"
        Me.rb_all.Size = New System.Drawing.Size(36, 17)
        Me.rb_all.TabIndex = 0
        Me.rb_all.TabStop = True
        Me.rb_all.Text = "&All"
        Me.rb_all.UseVisualStyleBackColor = True
        '
        'rb_salesreturn
        '
        Me.rb_salesreturn.AutoSize = True
        Me.rb_salesreturn.Location = New System.Drawing.Point(6, 42)
        Me.rb_salesreturn.Name = "rb_salesreturn"
        Me.rb_salesreturn.Size = New System.Drawing.Size(81, 17)
        Me.rb_salesreturn.TabIndex = 2
        Me.rb_salesreturn.Text = "Sal&e Return"
        Me.rb_salesreturn.UseVisualStyleBackColor = True
        '
        'rb_purc
        '
        Me.rb_purc.AutoSize = True
        Me.rb_purc.Location = New System.Drawing.Point(118, 42)
        Me.rb_purc.Name = "rb_purc"
        Me.rb_purc.Size = New System.Drawing.Size(69, 17)
        Me.rb_purc.TabIndex = 3
        Me.rb_purc.Text = "&Purchase"
        Me.rb_purc.UseVisualStyleBackColor = True
        '
        'rb_sales
        '
        Me.rb_sales.AutoSize = True
        Me.rb_sales.Location = New System.Drawing.Point(118, 19)
        Me.rb_sales.Name = "rb_sales"
        Me.rb_sales.Size = New System.Drawing.Size(45, 17)
        Me.rb_sales.TabIndex = 1
        Me.rb_sales.Text = "Sa&le"
        Me.rb_sales.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(374, 185)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "Post as JV:"
        '
        'flxal
        '
        Me.flxal.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flxal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxal.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flxal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flxal.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxal.Location = New System.Drawing.Point(3, 256)
        Me.flxal.Name = "flxal"
        Me.flxal.Rows.DefaultSize = 20
        Me.flxal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flxal.ShowCursor = True
        Me.flxal.Size = New System.Drawing.Size(727, 98)
        Me.flxal.StyleInfo = resources.GetString("flxal.StyleInfo")
        Me.flxal.TabIndex = 15
        Me.flxal.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'lbl_ald
        '
        Me.lbl_ald.AutoSize = True
        Me.lbl_ald.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ald.ForeColor = System.Drawing.Color.Black
        Me.lbl_ald.Location = New System.Drawing.Point(0, 236)
        Me.lbl_ald.Name = "lbl_ald"
        Me.lbl_ald.Size = New System.Drawing.Size(623, 13)
        Me.lbl_ald.TabIndex = 27
        Me.lbl_ald.Text = "Extra Add/Less Entries [Press F5 - Refreshes Add/Less Items | Shift+Del - Deletes" & _
            " Row | Ins - Adds new row]"
        '
        'lbl_rgd
        '
        Me.lbl_rgd.AutoSize = True
        Me.lbl_rgd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_rgd.ForeColor = System.Drawing.Color.Black
        Me.lbl_rgd.Location = New System.Drawing.Point(374, 139)
        Me.lbl_rgd.Name = "lbl_rgd"
        Me.lbl_rgd.Size = New System.Drawing.Size(65, 13)
        Me.lbl_rgd.TabIndex = 26
        Me.lbl_rgd.Text = "RG Details"
        '
        'tp_jobpend
        '
        Me.tp_jobpend.Controls.Add(Me.pbarJob)
        Me.tp_jobpend.Controls.Add(Me.btnjobWoff)
        Me.tp_jobpend.Controls.Add(Me.btnjbLoad)
        Me.tp_jobpend.Controls.Add(Me.chkJobSel)
        Me.tp_jobpend.Controls.Add(Me.txtjobParty)
        Me.tp_jobpend.Controls.Add(Me.Label15)
        Me.tp_jobpend.Controls.Add(Me.cmbMenu)
        Me.tp_jobpend.Controls.Add(Me.Label3)
        Me.tp_jobpend.Controls.Add(Me.flxJob)
        Me.tp_jobpend.Location = New System.Drawing.Point(4, 22)
        Me.tp_jobpend.Name = "tp_jobpend"
        Me.tp_jobpend.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_jobpend.Size = New System.Drawing.Size(737, 480)
        Me.tp_jobpend.TabIndex = 1
        Me.tp_jobpend.Text = "Jobwork"
        Me.tp_jobpend.UseVisualStyleBackColor = True
        '
        'pbarJob
        '
        Me.pbarJob.Location = New System.Drawing.Point(6, 343)
        Me.pbarJob.Name = "pbarJob"
        Me.pbarJob.Size = New System.Drawing.Size(383, 22)
        Me.pbarJob.TabIndex = 17
        '
        'btnjobWoff
        '
        Me.btnjobWoff.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnjobWoff.Location = New System.Drawing.Point(630, 343)
        Me.btnjobWoff.Name = "btnjobWoff"
        Me.btnjobWoff.Size = New System.Drawing.Size(100, 23)
        Me.btnjobWoff.TabIndex = 13
        Me.btnjobWoff.Text = "Update"
        Me.btnjobWoff.UseVisualStyleBackColor = True
        '
        'btnjbLoad
        '
        Me.btnjbLoad.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnjbLoad.Location = New System.Drawing.Point(630, 10)
        Me.btnjbLoad.Name = "btnjbLoad"
        Me.btnjbLoad.Size = New System.Drawing.Size(100, 23)
        Me.btnjbLoad.TabIndex = 12
        Me.btnjbLoad.Text = "&Load Challans"
        Me.btnjbLoad.UseVisualStyleBackColor = True
        '
        'chkJobSel
        '
        Me.chkJobSel.AutoSize = True
        Me.chkJobSel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJobSel.Location = New System.Drawing.Point(549, 13)
        Me.chkJobSel.Name = "chkJobSel"
        Me.chkJobSel.Size = New System.Drawing.Size(76, 18)
        Me.chkJobSel.TabIndex = 11
        Me.chkJobSel.Text = "Select &All"
        Me.chkJobSel.UseVisualStyleBackColor = True
        '
        'txtjobParty
        '
        Me.txtjobParty.Location = New System.Drawing.Point(300, 11)
        Me.txtjobParty.Name = "txtjobParty"
        Me.txtjobParty.Size = New System.Drawing.Size(243, 21)
        Me.txtjobParty.TabIndex = 10
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(255, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(0, 14)
        Me.Label15.TabIndex = 9
        '
        'cmbMenu
        '
        Me.cmbMenu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMenu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMenu.FormattingEnabled = True
        Me.cmbMenu.Location = New System.Drawing.Point(49, 11)
        Me.cmbMenu.Name = "cmbMenu"
        Me.cmbMenu.Size = New System.Drawing.Size(200, 22)
        Me.cmbMenu.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 14)
        Me.Label3.TabIndex = 7
        '
        'flxJob
        '
        Me.flxJob.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxJob.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxJob.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flxJob.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flxJob.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxJob.Location = New System.Drawing.Point(6, 39)
        Me.flxJob.Name = "flxJob"
        Me.flxJob.Rows.DefaultSize = 19
        Me.flxJob.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxJob.ShowCellLabels = True
        Me.flxJob.ShowCursor = True
        Me.flxJob.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flxJob.Size = New System.Drawing.Size(724, 298)
        Me.flxJob.StyleInfo = resources.GetString("flxJob.StyleInfo")
        Me.flxJob.TabIndex = 6
        Me.flxJob.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'cbsfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 544)
        Me.Controls.Add(Me.tabCtrl)
        Me.Controls.Add(Me.btn_close)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "cbsfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "bwffrm"
        CType(Me.txt_trgp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_rg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_tal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numedtamt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCtrl.ResumeLayout(False)
        Me.tp_bills.ResumeLayout(False)
        Me.tp_bills.PerformLayout()
        CType(Me.txtBrokerage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DCNOTE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_OLD_PART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_paid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.flxal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tp_jobpend.ResumeLayout(False)
        Me.tp_jobpend.PerformLayout()
        CType(Me.flxJob, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
