Imports System.ComponentModel
Imports System.Drawing
Imports Infragistics.Win.Misc
Partial Class winimpform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(winimpform))
        Me.gp_impfrm = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lbl_preyear = New System.Windows.Forms.Label()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_impot = New System.Windows.Forms.Button()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lbl_coid = New System.Windows.Forms.Label()
        Me.cmb_com = New System.Windows.Forms.ComboBox()
        Me.rb_pur_stock = New System.Windows.Forms.RadioButton()
        Me.rb_hndin = New System.Windows.Forms.RadioButton()
        Me.rb_millin = New System.Windows.Forms.RadioButton()
        Me.rb_greypurc = New System.Windows.Forms.RadioButton()
        Me.rb_hndout = New System.Windows.Forms.RadioButton()
        Me.rb_millout = New System.Windows.Forms.RadioButton()
        Me.rb_purch = New System.Windows.Forms.RadioButton()
        Me.rb_sales = New System.Windows.Forms.RadioButton()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lbl_pro_vhrs_cnt = New System.Windows.Forms.Label()
        Me.lbl_pro_mens_cnt = New System.Windows.Forms.Label()
        Me.txt_comtblk = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbar_vhrs = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.lbl_pro_vhrs = New System.Windows.Forms.Label()
        Me.pbar_menus = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.lbl_pro_mens = New System.Windows.Forms.Label()
        Me.BTN_CLEAN = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RB_CHALN_STK = New System.Windows.Forms.RadioButton()
        Me.rb_STOK_TRNSFER = New System.Windows.Forms.RadioButton()
        Me.rb_desgn_orderstk = New System.Windows.Forms.RadioButton()
        Me.rb_part_receipt = New System.Windows.Forms.RadioButton()
        Me.rb_part_payment = New System.Windows.Forms.RadioButton()
        Me.rb_purreturn = New System.Windows.Forms.RadioButton()
        Me.rb_sreturn = New System.Windows.Forms.RadioButton()
        Me.RB_GREYSTOCK = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BTN_SETROLL = New System.Windows.Forms.Button()
        CType(Me.gp_impfrm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_impfrm.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gp_impfrm
        '
        Me.gp_impfrm.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Justify
        Me.gp_impfrm.Controls.Add(Me.lbl_preyear)
        Me.gp_impfrm.Location = New System.Drawing.Point(1, 2)
        Me.gp_impfrm.Name = "gp_impfrm"
        Me.gp_impfrm.Size = New System.Drawing.Size(96, 94)
        Me.gp_impfrm.TabIndex = 0
        Me.gp_impfrm.Text = "Import"
        Me.gp_impfrm.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lbl_preyear
        '
        Me.lbl_preyear.BackColor = System.Drawing.Color.Transparent
        Me.lbl_preyear.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_preyear.Location = New System.Drawing.Point(7, 25)
        Me.lbl_preyear.Name = "lbl_preyear"
        Me.lbl_preyear.Size = New System.Drawing.Size(79, 60)
        Me.lbl_preyear.TabIndex = 0
        Me.lbl_preyear.Text = "Label1"
        Me.lbl_preyear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(515, 374)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(110, 28)
        Me.btn_cancel.TabIndex = 1
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_impot
        '
        Me.btn_impot.Location = New System.Drawing.Point(403, 374)
        Me.btn_impot.Name = "btn_impot"
        Me.btn_impot.Size = New System.Drawing.Size(110, 28)
        Me.btn_impot.TabIndex = 2
        Me.btn_impot.Text = "&Import [F8]"
        Me.btn_impot.UseVisualStyleBackColor = True
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Justify
        Me.UltraGroupBox1.Controls.Add(Me.lbl_coid)
        Me.UltraGroupBox1.Controls.Add(Me.cmb_com)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(97, 2)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(528, 94)
        Me.UltraGroupBox1.TabIndex = 3
        Me.UltraGroupBox1.Text = "Companies"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lbl_coid
        '
        Me.lbl_coid.AutoSize = True
        Me.lbl_coid.BackColor = System.Drawing.Color.Transparent
        Me.lbl_coid.Location = New System.Drawing.Point(6, 66)
        Me.lbl_coid.Name = "lbl_coid"
        Me.lbl_coid.Size = New System.Drawing.Size(14, 14)
        Me.lbl_coid.TabIndex = 1
        Me.lbl_coid.Text = "0"
        '
        'cmb_com
        '
        Me.cmb_com.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_com.FormattingEnabled = True
        Me.cmb_com.Location = New System.Drawing.Point(6, 39)
        Me.cmb_com.Name = "cmb_com"
        Me.cmb_com.Size = New System.Drawing.Size(514, 22)
        Me.cmb_com.TabIndex = 0
        '
        'rb_pur_stock
        '
        Me.rb_pur_stock.AutoSize = True
        Me.rb_pur_stock.BackColor = System.Drawing.Color.Transparent
        Me.rb_pur_stock.Location = New System.Drawing.Point(385, 48)
        Me.rb_pur_stock.Name = "rb_pur_stock"
        Me.rb_pur_stock.Size = New System.Drawing.Size(186, 18)
        Me.rb_pur_stock.TabIndex = 12
        Me.rb_pur_stock.Text = "Godown Inward (Stock Only)"
        Me.rb_pur_stock.UseVisualStyleBackColor = False
        '
        'rb_hndin
        '
        Me.rb_hndin.AutoSize = True
        Me.rb_hndin.BackColor = System.Drawing.Color.Transparent
        Me.rb_hndin.Location = New System.Drawing.Point(254, 48)
        Me.rb_hndin.Name = "rb_hndin"
        Me.rb_hndin.Size = New System.Drawing.Size(131, 18)
        Me.rb_hndin.TabIndex = 9
        Me.rb_hndin.Text = "&Handwork Inwards "
        Me.rb_hndin.UseVisualStyleBackColor = False
        '
        'rb_millin
        '
        Me.rb_millin.AutoSize = True
        Me.rb_millin.BackColor = System.Drawing.Color.Transparent
        Me.rb_millin.Location = New System.Drawing.Point(120, 48)
        Me.rb_millin.Name = "rb_millin"
        Me.rb_millin.Size = New System.Drawing.Size(113, 18)
        Me.rb_millin.TabIndex = 5
        Me.rb_millin.Text = "&Process Charges"
        Me.rb_millin.UseVisualStyleBackColor = False
        '
        'rb_greypurc
        '
        Me.rb_greypurc.AutoSize = True
        Me.rb_greypurc.BackColor = System.Drawing.Color.Transparent
        Me.rb_greypurc.Location = New System.Drawing.Point(120, 24)
        Me.rb_greypurc.Name = "rb_greypurc"
        Me.rb_greypurc.Size = New System.Drawing.Size(108, 18)
        Me.rb_greypurc.TabIndex = 4
        Me.rb_greypurc.Text = "&Grey Purchases"
        Me.rb_greypurc.UseVisualStyleBackColor = False
        '
        'rb_hndout
        '
        Me.rb_hndout.AutoSize = True
        Me.rb_hndout.BackColor = System.Drawing.Color.Transparent
        Me.rb_hndout.Enabled = False
        Me.rb_hndout.Location = New System.Drawing.Point(479, 24)
        Me.rb_hndout.Name = "rb_hndout"
        Me.rb_hndout.Size = New System.Drawing.Size(137, 18)
        Me.rb_hndout.TabIndex = 14
        Me.rb_hndout.Text = "&Handwork Outwards"
        Me.rb_hndout.UseVisualStyleBackColor = False
        Me.rb_hndout.Visible = False
        '
        'rb_millout
        '
        Me.rb_millout.AutoSize = True
        Me.rb_millout.BackColor = System.Drawing.Color.Transparent
        Me.rb_millout.Location = New System.Drawing.Point(385, 24)
        Me.rb_millout.Name = "rb_millout"
        Me.rb_millout.Size = New System.Drawing.Size(75, 18)
        Me.rb_millout.TabIndex = 11
        Me.rb_millout.Text = "&Mill Stock"
        Me.rb_millout.UseVisualStyleBackColor = False
        '
        'rb_purch
        '
        Me.rb_purch.AutoSize = True
        Me.rb_purch.BackColor = System.Drawing.Color.Transparent
        Me.rb_purch.Location = New System.Drawing.Point(10, 24)
        Me.rb_purch.Name = "rb_purch"
        Me.rb_purch.Size = New System.Drawing.Size(83, 18)
        Me.rb_purch.TabIndex = 0
        Me.rb_purch.Text = "&Purchases "
        Me.rb_purch.UseVisualStyleBackColor = False
        '
        'rb_sales
        '
        Me.rb_sales.AutoSize = True
        Me.rb_sales.BackColor = System.Drawing.Color.Transparent
        Me.rb_sales.Location = New System.Drawing.Point(10, 48)
        Me.rb_sales.Name = "rb_sales"
        Me.rb_sales.Size = New System.Drawing.Size(52, 18)
        Me.rb_sales.TabIndex = 1
        Me.rb_sales.Text = "&Sales"
        Me.rb_sales.UseVisualStyleBackColor = False
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Justify
        Me.UltraGroupBox3.Controls.Add(Me.lbl_pro_vhrs_cnt)
        Me.UltraGroupBox3.Controls.Add(Me.lbl_pro_mens_cnt)
        Me.UltraGroupBox3.Controls.Add(Me.txt_comtblk)
        Me.UltraGroupBox3.Controls.Add(Me.Label1)
        Me.UltraGroupBox3.Controls.Add(Me.pbar_vhrs)
        Me.UltraGroupBox3.Controls.Add(Me.lbl_pro_vhrs)
        Me.UltraGroupBox3.Controls.Add(Me.pbar_menus)
        Me.UltraGroupBox3.Controls.Add(Me.lbl_pro_mens)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(1, 225)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(624, 143)
        Me.UltraGroupBox3.TabIndex = 5
        Me.UltraGroupBox3.Text = "Importing Process"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lbl_pro_vhrs_cnt
        '
        Me.lbl_pro_vhrs_cnt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pro_vhrs_cnt.ForeColor = System.Drawing.Color.Blue
        Me.lbl_pro_vhrs_cnt.Location = New System.Drawing.Point(514, 71)
        Me.lbl_pro_vhrs_cnt.Name = "lbl_pro_vhrs_cnt"
        Me.lbl_pro_vhrs_cnt.Size = New System.Drawing.Size(104, 14)
        Me.lbl_pro_vhrs_cnt.TabIndex = 9
        Me.lbl_pro_vhrs_cnt.Text = "#"
        Me.lbl_pro_vhrs_cnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_pro_mens_cnt
        '
        Me.lbl_pro_mens_cnt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pro_mens_cnt.ForeColor = System.Drawing.Color.Blue
        Me.lbl_pro_mens_cnt.Location = New System.Drawing.Point(514, 22)
        Me.lbl_pro_mens_cnt.Name = "lbl_pro_mens_cnt"
        Me.lbl_pro_mens_cnt.Size = New System.Drawing.Size(104, 14)
        Me.lbl_pro_mens_cnt.TabIndex = 8
        Me.lbl_pro_mens_cnt.Text = "#"
        Me.lbl_pro_mens_cnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_comtblk
        '
        Me.txt_comtblk.Location = New System.Drawing.Point(94, 115)
        Me.txt_comtblk.Name = "txt_comtblk"
        Me.txt_comtblk.Size = New System.Drawing.Size(63, 22)
        Me.txt_comtblk.TabIndex = 7
        Me.txt_comtblk.TabStop = False
        Me.txt_comtblk.Text = "150"
        Me.txt_comtblk.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(7, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 14)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Commit Block:"
        '
        'pbar_vhrs
        '
        Me.pbar_vhrs.Location = New System.Drawing.Point(7, 88)
        Me.pbar_vhrs.Name = "pbar_vhrs"
        Me.pbar_vhrs.Size = New System.Drawing.Size(611, 23)
        Me.pbar_vhrs.TabIndex = 5
        Me.pbar_vhrs.Text = "[Formatted]"
        '
        'lbl_pro_vhrs
        '
        Me.lbl_pro_vhrs.AutoSize = True
        Me.lbl_pro_vhrs.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pro_vhrs.Location = New System.Drawing.Point(4, 69)
        Me.lbl_pro_vhrs.Name = "lbl_pro_vhrs"
        Me.lbl_pro_vhrs.Size = New System.Drawing.Size(16, 14)
        Me.lbl_pro_vhrs.TabIndex = 4
        Me.lbl_pro_vhrs.Text = "#"
        '
        'pbar_menus
        '
        Me.pbar_menus.Location = New System.Drawing.Point(7, 41)
        Me.pbar_menus.Name = "pbar_menus"
        Me.pbar_menus.Size = New System.Drawing.Size(611, 23)
        Me.pbar_menus.TabIndex = 3
        Me.pbar_menus.Text = "[Formatted]"
        '
        'lbl_pro_mens
        '
        Me.lbl_pro_mens.AutoSize = True
        Me.lbl_pro_mens.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pro_mens.Location = New System.Drawing.Point(4, 22)
        Me.lbl_pro_mens.Name = "lbl_pro_mens"
        Me.lbl_pro_mens.Size = New System.Drawing.Size(16, 14)
        Me.lbl_pro_mens.TabIndex = 2
        Me.lbl_pro_mens.Text = "#"
        '
        'BTN_CLEAN
        '
        Me.BTN_CLEAN.ForeColor = System.Drawing.Color.Red
        Me.BTN_CLEAN.Location = New System.Drawing.Point(287, 374)
        Me.BTN_CLEAN.Name = "BTN_CLEAN"
        Me.BTN_CLEAN.Size = New System.Drawing.Size(110, 28)
        Me.BTN_CLEAN.TabIndex = 3
        Me.BTN_CLEAN.TabStop = False
        Me.BTN_CLEAN.Text = "&Clean Data"
        Me.BTN_CLEAN.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB_CHALN_STK)
        Me.GroupBox1.Controls.Add(Me.rb_STOK_TRNSFER)
        Me.GroupBox1.Controls.Add(Me.rb_desgn_orderstk)
        Me.GroupBox1.Controls.Add(Me.rb_part_receipt)
        Me.GroupBox1.Controls.Add(Me.rb_part_payment)
        Me.GroupBox1.Controls.Add(Me.rb_purreturn)
        Me.GroupBox1.Controls.Add(Me.rb_sreturn)
        Me.GroupBox1.Controls.Add(Me.rb_pur_stock)
        Me.GroupBox1.Controls.Add(Me.RB_GREYSTOCK)
        Me.GroupBox1.Controls.Add(Me.rb_hndout)
        Me.GroupBox1.Controls.Add(Me.rb_millout)
        Me.GroupBox1.Controls.Add(Me.rb_hndin)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.rb_purch)
        Me.GroupBox1.Controls.Add(Me.rb_sales)
        Me.GroupBox1.Controls.Add(Me.rb_greypurc)
        Me.GroupBox1.Controls.Add(Me.rb_millin)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 102)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(621, 118)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'RB_CHALN_STK
        '
        Me.RB_CHALN_STK.AutoSize = True
        Me.RB_CHALN_STK.BackColor = System.Drawing.Color.Transparent
        Me.RB_CHALN_STK.Location = New System.Drawing.Point(254, 98)
        Me.RB_CHALN_STK.Name = "RB_CHALN_STK"
        Me.RB_CHALN_STK.Size = New System.Drawing.Size(150, 18)
        Me.RB_CHALN_STK.TabIndex = 15
        Me.RB_CHALN_STK.Text = "Purchase Challan Stock"
        Me.RB_CHALN_STK.UseVisualStyleBackColor = False
        '
        'rb_STOK_TRNSFER
        '
        Me.rb_STOK_TRNSFER.AutoSize = True
        Me.rb_STOK_TRNSFER.BackColor = System.Drawing.Color.Transparent
        Me.rb_STOK_TRNSFER.Location = New System.Drawing.Point(385, 72)
        Me.rb_STOK_TRNSFER.Name = "rb_STOK_TRNSFER"
        Me.rb_STOK_TRNSFER.Size = New System.Drawing.Size(228, 18)
        Me.rb_STOK_TRNSFER.TabIndex = 13
        Me.rb_STOK_TRNSFER.Text = "Stock Transfer (Purchase/Sales Only)"
        Me.rb_STOK_TRNSFER.UseVisualStyleBackColor = False
        '
        'rb_desgn_orderstk
        '
        Me.rb_desgn_orderstk.AutoSize = True
        Me.rb_desgn_orderstk.BackColor = System.Drawing.Color.Transparent
        Me.rb_desgn_orderstk.Location = New System.Drawing.Point(254, 72)
        Me.rb_desgn_orderstk.Name = "rb_desgn_orderstk"
        Me.rb_desgn_orderstk.Size = New System.Drawing.Size(137, 18)
        Me.rb_desgn_orderstk.TabIndex = 10
        Me.rb_desgn_orderstk.Text = "Sales Order (Design)"
        Me.rb_desgn_orderstk.UseVisualStyleBackColor = False
        '
        'rb_part_receipt
        '
        Me.rb_part_receipt.AutoSize = True
        Me.rb_part_receipt.BackColor = System.Drawing.Color.Transparent
        Me.rb_part_receipt.Location = New System.Drawing.Point(120, 98)
        Me.rb_part_receipt.Name = "rb_part_receipt"
        Me.rb_part_receipt.Size = New System.Drawing.Size(97, 18)
        Me.rb_part_receipt.TabIndex = 7
        Me.rb_part_receipt.Text = "Part Receipts"
        Me.rb_part_receipt.UseVisualStyleBackColor = False
        '
        'rb_part_payment
        '
        Me.rb_part_payment.AutoSize = True
        Me.rb_part_payment.BackColor = System.Drawing.Color.Transparent
        Me.rb_part_payment.Location = New System.Drawing.Point(11, 98)
        Me.rb_part_payment.Name = "rb_part_payment"
        Me.rb_part_payment.Size = New System.Drawing.Size(104, 18)
        Me.rb_part_payment.TabIndex = 3
        Me.rb_part_payment.Text = "Part Payments"
        Me.rb_part_payment.UseVisualStyleBackColor = False
        '
        'rb_purreturn
        '
        Me.rb_purreturn.AutoSize = True
        Me.rb_purreturn.BackColor = System.Drawing.Color.Transparent
        Me.rb_purreturn.Location = New System.Drawing.Point(120, 72)
        Me.rb_purreturn.Name = "rb_purreturn"
        Me.rb_purreturn.Size = New System.Drawing.Size(115, 18)
        Me.rb_purreturn.TabIndex = 6
        Me.rb_purreturn.Text = "P&urchase Return"
        Me.rb_purreturn.UseVisualStyleBackColor = False
        '
        'rb_sreturn
        '
        Me.rb_sreturn.AutoSize = True
        Me.rb_sreturn.BackColor = System.Drawing.Color.Transparent
        Me.rb_sreturn.Location = New System.Drawing.Point(11, 72)
        Me.rb_sreturn.Name = "rb_sreturn"
        Me.rb_sreturn.Size = New System.Drawing.Size(93, 18)
        Me.rb_sreturn.TabIndex = 2
        Me.rb_sreturn.Text = "Sales &Return"
        Me.rb_sreturn.UseVisualStyleBackColor = False
        '
        'RB_GREYSTOCK
        '
        Me.RB_GREYSTOCK.AutoSize = True
        Me.RB_GREYSTOCK.BackColor = System.Drawing.Color.Transparent
        Me.RB_GREYSTOCK.Location = New System.Drawing.Point(254, 24)
        Me.RB_GREYSTOCK.Name = "RB_GREYSTOCK"
        Me.RB_GREYSTOCK.Size = New System.Drawing.Size(85, 18)
        Me.RB_GREYSTOCK.TabIndex = 8
        Me.RB_GREYSTOCK.Text = "&Grey Stock"
        Me.RB_GREYSTOCK.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(251, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 14)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Inventories"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 14)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Accounts"
        '
        'BTN_SETROLL
        '
        Me.BTN_SETROLL.Location = New System.Drawing.Point(4, 374)
        Me.BTN_SETROLL.Name = "BTN_SETROLL"
        Me.BTN_SETROLL.Size = New System.Drawing.Size(154, 28)
        Me.BTN_SETROLL.TabIndex = 6
        Me.BTN_SETROLL.Text = "Set Roll [Dubai Only]"
        Me.BTN_SETROLL.UseVisualStyleBackColor = True
        '
        'winimpform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 407)
        Me.Controls.Add(Me.BTN_SETROLL)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BTN_CLEAN)
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.btn_impot)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.gp_impfrm)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "winimpform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "winimpform"
        CType(Me.gp_impfrm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_impfrm.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gp_impfrm As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbl_preyear As System.Windows.Forms.Label
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_impot As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmb_com As System.Windows.Forms.ComboBox
    Friend WithEvents rb_purch As System.Windows.Forms.RadioButton
    Friend WithEvents rb_sales As System.Windows.Forms.RadioButton
    Friend WithEvents rb_millout As System.Windows.Forms.RadioButton
    Friend WithEvents rb_hndout As System.Windows.Forms.RadioButton
End Class
