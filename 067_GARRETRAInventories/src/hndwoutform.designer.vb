Partial Class hndwoutform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(hndwoutform))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.gp_pro = New Infragistics.Win.Misc.UltraGroupBox()
        Me.CMB_REF_AC = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_MainAc = New System.Windows.Forms.TextBox()
        Me.lbl_PurcseAc = New System.Windows.Forms.Label()
        Me.txt_Account = New System.Windows.Forms.TextBox()
        Me.lbl_AcName = New System.Windows.Forms.Label()
        Me.gp_vhr = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lbl_process = New System.Windows.Forms.Label()
        Me.pic_proc = New System.Windows.Forms.PictureBox()
        Me.txt_VucherNo = New System.Windows.Forms.TextBox()
        Me.lbl_vhr = New System.Windows.Forms.Label()
        Me.gp_chlan = New Infragistics.Win.Misc.UltraGroupBox()
        Me.LBL_STOK = New System.Windows.Forms.Label()
        Me.TXT_DUE_DATE = New System.Windows.Forms.MaskedTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CMB_LOT_DESG = New System.Windows.Forms.ComboBox()
        Me.txtmsk_Date = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_bil_dt = New System.Windows.Forms.Label()
        Me.txt_bill = New System.Windows.Forms.TextBox()
        Me.lbl_bill = New System.Windows.Forms.Label()
        Me.gp_entry = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx_ETotals = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_Entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gp_ctrls = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Lbl_InwVouchers = New System.Windows.Forms.Label()
        Me.btn_Refresh = New System.Windows.Forms.Button()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.btn_Previous = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Next = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_copybill = New System.Windows.Forms.Button()
        Me.txt_GrdEditor = New System.Windows.Forms.TextBox()
        Me.pnl_ItemList = New System.Windows.Forms.Panel()
        Me.flx_ItemList = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.gp_others = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtBroker = New DevExpress.XtraEditors.TextEdit()
        Me.TxtCases = New DevExpress.XtraEditors.TextEdit()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtCaseNO = New DevExpress.XtraEditors.TextEdit()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtFreight = New DevExpress.XtraEditors.TextEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtWeight = New DevExpress.XtraEditors.TextEdit()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmbTransport = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtLRNO = New DevExpress.XtraEditors.TextEdit()
        Me.TxtLrDate = New DevExpress.XtraEditors.DateEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TXT_REVAL_DT = New System.Windows.Forms.TextBox()
        Me.LBL_REVAL_DT = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_remark = New System.Windows.Forms.Label()
        Me.txt_remarks = New System.Windows.Forms.TextBox()
        Me.gp_ref_vhers = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ll_ref_vh_lister = New System.Windows.Forms.LinkLabel()
        Me.txt_ref_vhno = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gp_vhlister = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ll_select = New System.Windows.Forms.LinkLabel()
        Me.ll_cancel = New System.Windows.Forms.LinkLabel()
        Me.flx_inw_items = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_inw_vhers = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gp_netamt = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txt_netamt = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.PIC_DESG = New System.Windows.Forms.PictureBox()
        Me.ToolTipCtrl = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_DevlTo = New DevExpress.XtraEditors.TextEdit()
        CType(Me.gp_pro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_pro.SuspendLayout()
        CType(Me.CMB_REF_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_vhr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_vhr.SuspendLayout()
        CType(Me.pic_proc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_chlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_chlan.SuspendLayout()
        CType(Me.gp_entry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_entry.SuspendLayout()
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_ctrls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_ctrls.SuspendLayout()
        Me.pnl_ItemList.SuspendLayout()
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_others, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_others.SuspendLayout()
        CType(Me.txtBroker.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCases.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCaseNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtFreight.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtWeight.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbTransport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLRNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLrDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLrDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_ref_vhers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_ref_vhers.SuspendLayout()
        CType(Me.gp_vhlister, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_vhlister.SuspendLayout()
        CType(Me.flx_inw_items, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_inw_vhers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_netamt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_netamt.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.PIC_DESG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DevlTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gp_pro
        '
        Me.gp_pro.Controls.Add(Me.CMB_REF_AC)
        Me.gp_pro.Controls.Add(Me.Label4)
        Me.gp_pro.Controls.Add(Me.txt_MainAc)
        Me.gp_pro.Controls.Add(Me.lbl_PurcseAc)
        Me.gp_pro.Controls.Add(Me.txt_Account)
        Me.gp_pro.Controls.Add(Me.lbl_AcName)
        Me.gp_pro.Location = New System.Drawing.Point(2, 3)
        Me.gp_pro.Name = "gp_pro"
        Me.gp_pro.Size = New System.Drawing.Size(332, 99)
        Me.gp_pro.TabIndex = 0
        Me.gp_pro.Text = "Handwork Outward"
        Me.gp_pro.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'CMB_REF_AC
        '
        Me.CMB_REF_AC.EnterMoveNextControl = True
        Me.CMB_REF_AC.Location = New System.Drawing.Point(96, 71)
        Me.CMB_REF_AC.Name = "CMB_REF_AC"
        Me.CMB_REF_AC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.CMB_REF_AC.Properties.Appearance.Options.UseFont = True
        Me.CMB_REF_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.CMB_REF_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_REF_AC.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.CMB_REF_AC.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_REF_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.CMB_REF_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_REF_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.CMB_REF_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_REF_AC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_REF_AC.Size = New System.Drawing.Size(226, 20)
        Me.CMB_REF_AC.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(6, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 14)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Reference:"
        '
        'txt_MainAc
        '
        Me.txt_MainAc.BackColor = System.Drawing.Color.White
        Me.txt_MainAc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_MainAc.Location = New System.Drawing.Point(96, 22)
        Me.txt_MainAc.MaxLength = 40
        Me.txt_MainAc.Name = "txt_MainAc"
        Me.txt_MainAc.ReadOnly = True
        Me.txt_MainAc.Size = New System.Drawing.Size(226, 22)
        Me.txt_MainAc.TabIndex = 1
        Me.txt_MainAc.TabStop = False
        '
        'lbl_PurcseAc
        '
        Me.lbl_PurcseAc.AutoSize = True
        Me.lbl_PurcseAc.BackColor = System.Drawing.Color.Transparent
        Me.lbl_PurcseAc.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PurcseAc.ForeColor = System.Drawing.Color.Black
        Me.lbl_PurcseAc.Location = New System.Drawing.Point(6, 25)
        Me.lbl_PurcseAc.Name = "lbl_PurcseAc"
        Me.lbl_PurcseAc.Size = New System.Drawing.Size(60, 14)
        Me.lbl_PurcseAc.TabIndex = 14
        Me.lbl_PurcseAc.Text = "Menu AC:"
        '
        'txt_Account
        '
        Me.txt_Account.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Account.Location = New System.Drawing.Point(96, 46)
        Me.txt_Account.MaxLength = 40
        Me.txt_Account.Name = "txt_Account"
        Me.txt_Account.Size = New System.Drawing.Size(226, 22)
        Me.txt_Account.TabIndex = 2
        Me.ToolTipCtrl.SetToolTipIconType(Me.txt_Account, DevExpress.Utils.ToolTipIconType.Hand)
        '
        'lbl_AcName
        '
        Me.lbl_AcName.AutoSize = True
        Me.lbl_AcName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AcName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AcName.ForeColor = System.Drawing.Color.Black
        Me.lbl_AcName.Location = New System.Drawing.Point(6, 49)
        Me.lbl_AcName.Name = "lbl_AcName"
        Me.lbl_AcName.Size = New System.Drawing.Size(78, 14)
        Me.lbl_AcName.TabIndex = 11
        Me.lbl_AcName.Text = "Outward AC:"
        '
        'gp_vhr
        '
        Me.gp_vhr.Controls.Add(Me.lbl_process)
        Me.gp_vhr.Controls.Add(Me.pic_proc)
        Me.gp_vhr.Controls.Add(Me.txt_VucherNo)
        Me.gp_vhr.Controls.Add(Me.lbl_vhr)
        Me.gp_vhr.Location = New System.Drawing.Point(350, 3)
        Me.gp_vhr.Name = "gp_vhr"
        Me.gp_vhr.Size = New System.Drawing.Size(170, 99)
        Me.gp_vhr.TabIndex = 1
        Me.gp_vhr.Text = "Voucher for New/Edit"
        Me.gp_vhr.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'lbl_process
        '
        Me.lbl_process.AutoSize = True
        Me.lbl_process.BackColor = System.Drawing.Color.Transparent
        Me.lbl_process.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_process.ForeColor = System.Drawing.Color.Blue
        Me.lbl_process.Location = New System.Drawing.Point(47, 69)
        Me.lbl_process.Name = "lbl_process"
        Me.lbl_process.Size = New System.Drawing.Size(56, 13)
        Me.lbl_process.TabIndex = 17
        Me.lbl_process.Text = "Voucher:"
        '
        'pic_proc
        '
        Me.pic_proc.BackColor = System.Drawing.Color.Transparent
        Me.pic_proc.Image = My.Resources.Resources.i_animated_loading_32_2
        Me.pic_proc.Location = New System.Drawing.Point(9, 58)
        Me.pic_proc.Name = "pic_proc"
        Me.pic_proc.Size = New System.Drawing.Size(32, 32)
        Me.pic_proc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_proc.TabIndex = 16
        Me.pic_proc.TabStop = False
        '
        'txt_VucherNo
        '
        Me.txt_VucherNo.BackColor = System.Drawing.Color.White
        Me.txt_VucherNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VucherNo.ForeColor = System.Drawing.Color.Red
        Me.txt_VucherNo.Location = New System.Drawing.Point(70, 23)
        Me.txt_VucherNo.MaxLength = 8
        Me.txt_VucherNo.Name = "txt_VucherNo"
        Me.txt_VucherNo.Size = New System.Drawing.Size(94, 21)
        Me.txt_VucherNo.TabIndex = 1
        Me.txt_VucherNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_vhr
        '
        Me.lbl_vhr.AutoSize = True
        Me.lbl_vhr.BackColor = System.Drawing.Color.Transparent
        Me.lbl_vhr.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_vhr.ForeColor = System.Drawing.Color.Black
        Me.lbl_vhr.Location = New System.Drawing.Point(6, 25)
        Me.lbl_vhr.Name = "lbl_vhr"
        Me.lbl_vhr.Size = New System.Drawing.Size(57, 14)
        Me.lbl_vhr.TabIndex = 14
        Me.lbl_vhr.Text = "Voucher:"
        '
        'gp_chlan
        '
        Me.gp_chlan.Controls.Add(Me.LBL_STOK)
        Me.gp_chlan.Controls.Add(Me.TXT_DUE_DATE)
        Me.gp_chlan.Controls.Add(Me.Label3)
        Me.gp_chlan.Controls.Add(Me.Label1)
        Me.gp_chlan.Controls.Add(Me.CMB_LOT_DESG)
        Me.gp_chlan.Controls.Add(Me.txtmsk_Date)
        Me.gp_chlan.Controls.Add(Me.lbl_bil_dt)
        Me.gp_chlan.Controls.Add(Me.txt_bill)
        Me.gp_chlan.Controls.Add(Me.lbl_bill)
        Me.gp_chlan.Location = New System.Drawing.Point(526, 3)
        Me.gp_chlan.Name = "gp_chlan"
        Me.gp_chlan.Size = New System.Drawing.Size(340, 99)
        Me.gp_chlan.TabIndex = 2
        Me.gp_chlan.Text = "Challan Details"
        Me.gp_chlan.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'LBL_STOK
        '
        Me.LBL_STOK.AutoSize = True
        Me.LBL_STOK.BackColor = System.Drawing.Color.Transparent
        Me.LBL_STOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_STOK.ForeColor = System.Drawing.Color.Red
        Me.LBL_STOK.Location = New System.Drawing.Point(164, 77)
        Me.LBL_STOK.Name = "LBL_STOK"
        Me.LBL_STOK.Size = New System.Drawing.Size(53, 16)
        Me.LBL_STOK.TabIndex = 18
        Me.LBL_STOK.Text = "STOCK:"
        '
        'TXT_DUE_DATE
        '
        Me.TXT_DUE_DATE.BeepOnError = True
        Me.TXT_DUE_DATE.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.TXT_DUE_DATE.Location = New System.Drawing.Point(235, 22)
        Me.TXT_DUE_DATE.Mask = "00/00/0000"
        Me.TXT_DUE_DATE.Name = "TXT_DUE_DATE"
        Me.TXT_DUE_DATE.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.TXT_DUE_DATE.Size = New System.Drawing.Size(99, 22)
        Me.TXT_DUE_DATE.TabIndex = 3
        Me.TXT_DUE_DATE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TXT_DUE_DATE.ValidatingType = GetType(Date)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(161, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 14)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Due Date:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(159, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 14)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "LOT/Design:"
        '
        'CMB_LOT_DESG
        '
        Me.CMB_LOT_DESG.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CMB_LOT_DESG.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMB_LOT_DESG.FormattingEnabled = True
        Me.CMB_LOT_DESG.Location = New System.Drawing.Point(235, 52)
        Me.CMB_LOT_DESG.Name = "CMB_LOT_DESG"
        Me.CMB_LOT_DESG.Size = New System.Drawing.Size(99, 22)
        Me.CMB_LOT_DESG.TabIndex = 4
        '
        'txtmsk_Date
        '
        Me.txtmsk_Date.BeepOnError = True
        Me.txtmsk_Date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_Date.Location = New System.Drawing.Point(58, 52)
        Me.txtmsk_Date.Mask = "00/00/0000"
        Me.txtmsk_Date.Name = "txtmsk_Date"
        Me.txtmsk_Date.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtmsk_Date.Size = New System.Drawing.Size(95, 22)
        Me.txtmsk_Date.TabIndex = 2
        Me.txtmsk_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_Date.ValidatingType = GetType(Date)
        '
        'lbl_bil_dt
        '
        Me.lbl_bil_dt.AutoSize = True
        Me.lbl_bil_dt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_bil_dt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_bil_dt.ForeColor = System.Drawing.Color.Black
        Me.lbl_bil_dt.Location = New System.Drawing.Point(6, 55)
        Me.lbl_bil_dt.Name = "lbl_bil_dt"
        Me.lbl_bil_dt.Size = New System.Drawing.Size(37, 14)
        Me.lbl_bil_dt.TabIndex = 12
        Me.lbl_bil_dt.Text = "Date:"
        '
        'txt_bill
        '
        Me.txt_bill.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_bill.Location = New System.Drawing.Point(58, 22)
        Me.txt_bill.MaxLength = 10
        Me.txt_bill.Name = "txt_bill"
        Me.txt_bill.Size = New System.Drawing.Size(95, 22)
        Me.txt_bill.TabIndex = 1
        '
        'lbl_bill
        '
        Me.lbl_bill.AutoSize = True
        Me.lbl_bill.BackColor = System.Drawing.Color.Transparent
        Me.lbl_bill.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_bill.ForeColor = System.Drawing.Color.Black
        Me.lbl_bill.Location = New System.Drawing.Point(6, 25)
        Me.lbl_bill.Name = "lbl_bill"
        Me.lbl_bill.Size = New System.Drawing.Size(48, 14)
        Me.lbl_bill.TabIndex = 10
        Me.lbl_bill.Text = "Challan:"
        '
        'gp_entry
        '
        Me.gp_entry.Controls.Add(Me.flx_ETotals)
        Me.gp_entry.Controls.Add(Me.flx_Entry)
        Me.gp_entry.Location = New System.Drawing.Point(12, 105)
        Me.gp_entry.Name = "gp_entry"
        Me.gp_entry.Size = New System.Drawing.Size(884, 131)
        Me.gp_entry.TabIndex = 4
        Me.gp_entry.Text = "Outward Entry [Keys: Ins - Inserts New Row | Shift+Arrows - Select multiple Rows " &
    " | Shift+Del - Deletes selected rows | Shift+Pause - Saves Column Width]"
        Me.gp_entry.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'flx_ETotals
        '
        Me.flx_ETotals.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_ETotals.Enabled = False
        Me.flx_ETotals.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_ETotals.Location = New System.Drawing.Point(3, 104)
        Me.flx_ETotals.Name = "flx_ETotals"
        Me.flx_ETotals.Rows.DefaultSize = 21
        Me.flx_ETotals.Size = New System.Drawing.Size(711, 20)
        Me.flx_ETotals.TabIndex = 2
        Me.flx_ETotals.TabStop = False
        '
        'flx_Entry
        '
        Me.flx_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_Entry.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_Entry.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_Entry.Location = New System.Drawing.Point(3, 21)
        Me.flx_Entry.Name = "flx_Entry"
        Me.flx_Entry.Rows.DefaultSize = 21
        Me.flx_Entry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_Entry.ShowCellLabels = True
        Me.flx_Entry.ShowCursor = True
        Me.flx_Entry.Size = New System.Drawing.Size(875, 80)
        Me.flx_Entry.TabIndex = 1
        '
        'gp_ctrls
        '
        Me.gp_ctrls.Controls.Add(Me.Lbl_InwVouchers)
        Me.gp_ctrls.Controls.Add(Me.btn_Refresh)
        Me.gp_ctrls.Controls.Add(Me.btn_Print)
        Me.gp_ctrls.Controls.Add(Me.btn_Previous)
        Me.gp_ctrls.Controls.Add(Me.btn_Close)
        Me.gp_ctrls.Controls.Add(Me.btn_Next)
        Me.gp_ctrls.Controls.Add(Me.btn_Save)
        Me.gp_ctrls.Controls.Add(Me.btn_copybill)
        Me.gp_ctrls.Location = New System.Drawing.Point(12, 404)
        Me.gp_ctrls.Name = "gp_ctrls"
        Me.gp_ctrls.Size = New System.Drawing.Size(923, 51)
        Me.gp_ctrls.TabIndex = 6
        Me.gp_ctrls.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'Lbl_InwVouchers
        '
        Me.Lbl_InwVouchers.AutoSize = True
        Me.Lbl_InwVouchers.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_InwVouchers.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_InwVouchers.ForeColor = System.Drawing.Color.Black
        Me.Lbl_InwVouchers.Location = New System.Drawing.Point(58, 0)
        Me.Lbl_InwVouchers.Name = "Lbl_InwVouchers"
        Me.Lbl_InwVouchers.Size = New System.Drawing.Size(111, 14)
        Me.Lbl_InwVouchers.TabIndex = 67
        Me.Lbl_InwVouchers.Text = "Inward Vouchers"
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Location = New System.Drawing.Point(465, 12)
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(103, 28)
        Me.btn_Refresh.TabIndex = 63
        Me.btn_Refresh.TabStop = False
        Me.btn_Refresh.Text = "Re&fresh [F5]"
        Me.btn_Refresh.UseVisualStyleBackColor = True
        '
        'btn_Print
        '
        Me.btn_Print.Location = New System.Drawing.Point(572, 12)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(103, 28)
        Me.btn_Print.TabIndex = 62
        Me.btn_Print.Text = "&Print [Ctrl+P]"
        Me.btn_Print.UseVisualStyleBackColor = True
        '
        'btn_Previous
        '
        Me.btn_Previous.Location = New System.Drawing.Point(157, 12)
        Me.btn_Previous.Name = "btn_Previous"
        Me.btn_Previous.Size = New System.Drawing.Size(148, 28)
        Me.btn_Previous.TabIndex = 65
        Me.btn_Previous.Text = "&Previous [Ctrl+PgDn]"
        Me.btn_Previous.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(790, 12)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(103, 28)
        Me.btn_Close.TabIndex = 66
        Me.btn_Close.Text = "&Close [F9]"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(311, 12)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(148, 28)
        Me.btn_Next.TabIndex = 64
        Me.btn_Next.Text = "&Next [Ctrl+PgUp]"
        Me.btn_Next.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(681, 12)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(103, 28)
        Me.btn_Save.TabIndex = 61
        Me.btn_Save.Text = "&Save [Ctrl+S]"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_copybill
        '
        Me.btn_copybill.Location = New System.Drawing.Point(3, 12)
        Me.btn_copybill.Name = "btn_copybill"
        Me.btn_copybill.Size = New System.Drawing.Size(148, 28)
        Me.btn_copybill.TabIndex = 60
        Me.btn_copybill.TabStop = False
        Me.btn_copybill.Text = "Copy Cha&llan [Ctrl+Ins]"
        Me.btn_copybill.UseVisualStyleBackColor = True
        '
        'txt_GrdEditor
        '
        Me.txt_GrdEditor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_GrdEditor.Location = New System.Drawing.Point(798, 12)
        Me.txt_GrdEditor.Name = "txt_GrdEditor"
        Me.txt_GrdEditor.Size = New System.Drawing.Size(100, 22)
        Me.txt_GrdEditor.TabIndex = 44
        Me.txt_GrdEditor.Visible = False
        '
        'pnl_ItemList
        '
        Me.pnl_ItemList.Controls.Add(Me.flx_ItemList)
        Me.pnl_ItemList.Location = New System.Drawing.Point(15, 361)
        Me.pnl_ItemList.Name = "pnl_ItemList"
        Me.pnl_ItemList.Size = New System.Drawing.Size(811, 112)
        Me.pnl_ItemList.TabIndex = 45
        Me.pnl_ItemList.TabStop = True
        '
        'flx_ItemList
        '
        Me.flx_ItemList.AllowEditing = False
        Me.flx_ItemList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_ItemList.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_ItemList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_ItemList.Enabled = False
        Me.flx_ItemList.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_ItemList.Location = New System.Drawing.Point(0, 0)
        Me.flx_ItemList.Name = "flx_ItemList"
        Me.flx_ItemList.Rows.DefaultSize = 21
        Me.flx_ItemList.Size = New System.Drawing.Size(811, 112)
        Me.flx_ItemList.StyleInfo = resources.GetString("flx_ItemList.StyleInfo")
        Me.flx_ItemList.TabIndex = 0
        Me.flx_ItemList.TabStop = False
        Me.flx_ItemList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        '
        'gp_others
        '
        Me.gp_others.Controls.Add(Me.txt_DevlTo)
        Me.gp_others.Controls.Add(Me.txtBroker)
        Me.gp_others.Controls.Add(Me.TxtCases)
        Me.gp_others.Controls.Add(Me.Label11)
        Me.gp_others.Controls.Add(Me.TxtCaseNO)
        Me.gp_others.Controls.Add(Me.Label10)
        Me.gp_others.Controls.Add(Me.TxtFreight)
        Me.gp_others.Controls.Add(Me.Label9)
        Me.gp_others.Controls.Add(Me.TxtWeight)
        Me.gp_others.Controls.Add(Me.Label8)
        Me.gp_others.Controls.Add(Me.CmbTransport)
        Me.gp_others.Controls.Add(Me.Label7)
        Me.gp_others.Controls.Add(Me.TxtLRNO)
        Me.gp_others.Controls.Add(Me.TxtLrDate)
        Me.gp_others.Controls.Add(Me.Label6)
        Me.gp_others.Controls.Add(Me.TXT_REVAL_DT)
        Me.gp_others.Controls.Add(Me.Label13)
        Me.gp_others.Controls.Add(Me.LBL_REVAL_DT)
        Me.gp_others.Controls.Add(Me.Label12)
        Me.gp_others.Controls.Add(Me.Label5)
        Me.gp_others.Controls.Add(Me.lbl_remark)
        Me.gp_others.Controls.Add(Me.txt_remarks)
        Me.gp_others.Location = New System.Drawing.Point(12, 242)
        Me.gp_others.Name = "gp_others"
        Me.gp_others.Size = New System.Drawing.Size(1155, 113)
        Me.gp_others.TabIndex = 5
        Me.gp_others.Text = "Others"
        Me.gp_others.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txtBroker
        '
        Me.txtBroker.EnterMoveNextControl = True
        Me.txtBroker.Location = New System.Drawing.Point(786, 21)
        Me.txtBroker.Name = "txtBroker"
        Me.txtBroker.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBroker.Properties.Appearance.Options.UseFont = True
        Me.txtBroker.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBroker.Properties.MaxLength = 20
        Me.txtBroker.Size = New System.Drawing.Size(181, 22)
        Me.txtBroker.TabIndex = 4
        '
        'TxtCases
        '
        Me.TxtCases.EditValue = ""
        Me.TxtCases.EnterMoveNextControl = True
        Me.TxtCases.Location = New System.Drawing.Point(636, 51)
        Me.TxtCases.Name = "TxtCases"
        Me.TxtCases.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCases.Properties.Appearance.Options.UseFont = True
        Me.TxtCases.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCases.Properties.MaxLength = 10
        Me.TxtCases.Size = New System.Drawing.Size(93, 22)
        Me.TxtCases.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(593, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 14)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Cases:"
        '
        'TxtCaseNO
        '
        Me.TxtCaseNO.EditValue = ""
        Me.TxtCaseNO.EnterMoveNextControl = True
        Me.TxtCaseNO.Location = New System.Drawing.Point(494, 51)
        Me.TxtCaseNO.Name = "TxtCaseNO"
        Me.TxtCaseNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCaseNO.Properties.Appearance.Options.UseFont = True
        Me.TxtCaseNO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCaseNO.Properties.MaxLength = 20
        Me.TxtCaseNO.Size = New System.Drawing.Size(93, 22)
        Me.TxtCaseNO.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(424, 55)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 14)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Case No.:"
        '
        'TxtFreight
        '
        Me.TxtFreight.EditValue = ""
        Me.TxtFreight.EnterMoveNextControl = True
        Me.TxtFreight.Location = New System.Drawing.Point(302, 51)
        Me.TxtFreight.Name = "TxtFreight"
        Me.TxtFreight.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFreight.Properties.Appearance.Options.UseFont = True
        Me.TxtFreight.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtFreight.Properties.MaxLength = 10
        Me.TxtFreight.Size = New System.Drawing.Size(116, 22)
        Me.TxtFreight.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(242, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 14)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Freight:"
        '
        'TxtWeight
        '
        Me.TxtWeight.EditValue = ""
        Me.TxtWeight.EnterMoveNextControl = True
        Me.TxtWeight.Location = New System.Drawing.Point(84, 51)
        Me.TxtWeight.Name = "TxtWeight"
        Me.TxtWeight.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWeight.Properties.Appearance.Options.UseFont = True
        Me.TxtWeight.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtWeight.Properties.MaxLength = 10
        Me.TxtWeight.Size = New System.Drawing.Size(152, 22)
        Me.TxtWeight.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(7, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 14)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Weight:"
        '
        'CmbTransport
        '
        Me.CmbTransport.EnterMoveNextControl = True
        Me.CmbTransport.Location = New System.Drawing.Point(494, 21)
        Me.CmbTransport.Name = "CmbTransport"
        Me.CmbTransport.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTransport.Properties.Appearance.Options.UseFont = True
        Me.CmbTransport.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbTransport.Size = New System.Drawing.Size(235, 22)
        Me.CmbTransport.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(424, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 14)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Transport:"
        '
        'TxtLRNO
        '
        Me.TxtLRNO.EnterMoveNextControl = True
        Me.TxtLRNO.Location = New System.Drawing.Point(84, 23)
        Me.TxtLRNO.Name = "TxtLRNO"
        Me.TxtLRNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLRNO.Properties.Appearance.Options.UseFont = True
        Me.TxtLRNO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtLRNO.Properties.MaxLength = 20
        Me.TxtLRNO.Size = New System.Drawing.Size(152, 22)
        Me.TxtLRNO.TabIndex = 1
        '
        'TxtLrDate
        '
        Me.TxtLrDate.EditValue = New Date(2023, 5, 5, 2, 50, 8, 34)
        Me.TxtLrDate.EnterMoveNextControl = True
        Me.TxtLrDate.Location = New System.Drawing.Point(302, 23)
        Me.TxtLrDate.Name = "TxtLrDate"
        Me.TxtLrDate.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLrDate.Properties.Appearance.Options.UseFont = True
        Me.TxtLrDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TxtLrDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TxtLrDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TxtLrDate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtLrDate.Size = New System.Drawing.Size(116, 22)
        Me.TxtLrDate.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(242, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 14)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "LR Date:"
        '
        'TXT_REVAL_DT
        '
        Me.TXT_REVAL_DT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_REVAL_DT.Location = New System.Drawing.Point(334, 79)
        Me.TXT_REVAL_DT.MaxLength = 20
        Me.TXT_REVAL_DT.Name = "TXT_REVAL_DT"
        Me.TXT_REVAL_DT.Size = New System.Drawing.Size(182, 22)
        Me.TXT_REVAL_DT.TabIndex = 10
        '
        'LBL_REVAL_DT
        '
        Me.LBL_REVAL_DT.AutoSize = True
        Me.LBL_REVAL_DT.BackColor = System.Drawing.Color.Transparent
        Me.LBL_REVAL_DT.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_REVAL_DT.ForeColor = System.Drawing.Color.Black
        Me.LBL_REVAL_DT.Location = New System.Drawing.Point(242, 82)
        Me.LBL_REVAL_DT.Name = "LBL_REVAL_DT"
        Me.LBL_REVAL_DT.Size = New System.Drawing.Size(86, 14)
        Me.LBL_REVAL_DT.TabIndex = 13
        Me.LBL_REVAL_DT.Text = "Removal Date:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(735, 27)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 14)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Broker:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(7, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 14)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "LR Number:"
        '
        'lbl_remark
        '
        Me.lbl_remark.AutoSize = True
        Me.lbl_remark.BackColor = System.Drawing.Color.Transparent
        Me.lbl_remark.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_remark.ForeColor = System.Drawing.Color.Black
        Me.lbl_remark.Location = New System.Drawing.Point(7, 82)
        Me.lbl_remark.Name = "lbl_remark"
        Me.lbl_remark.Size = New System.Drawing.Size(56, 14)
        Me.lbl_remark.TabIndex = 12
        Me.lbl_remark.Text = "Remarks:"
        '
        'txt_remarks
        '
        Me.txt_remarks.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_remarks.Location = New System.Drawing.Point(84, 79)
        Me.txt_remarks.MaxLength = 100
        Me.txt_remarks.Name = "txt_remarks"
        Me.txt_remarks.Size = New System.Drawing.Size(152, 22)
        Me.txt_remarks.TabIndex = 9
        '
        'gp_ref_vhers
        '
        Me.gp_ref_vhers.Controls.Add(Me.ll_ref_vh_lister)
        Me.gp_ref_vhers.Controls.Add(Me.txt_ref_vhno)
        Me.gp_ref_vhers.Controls.Add(Me.Label2)
        Me.gp_ref_vhers.Location = New System.Drawing.Point(872, 3)
        Me.gp_ref_vhers.Name = "gp_ref_vhers"
        Me.gp_ref_vhers.Size = New System.Drawing.Size(162, 99)
        Me.gp_ref_vhers.TabIndex = 3
        Me.gp_ref_vhers.Text = "Reference A\C Vouchers"
        Me.gp_ref_vhers.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'll_ref_vh_lister
        '
        Me.ll_ref_vh_lister.BackColor = System.Drawing.Color.Transparent
        Me.ll_ref_vh_lister.Location = New System.Drawing.Point(5, 62)
        Me.ll_ref_vh_lister.Name = "ll_ref_vh_lister"
        Me.ll_ref_vh_lister.Size = New System.Drawing.Size(153, 14)
        Me.ll_ref_vh_lister.TabIndex = 2
        Me.ll_ref_vh_lister.TabStop = True
        Me.ll_ref_vh_lister.Text = "Pending Voucher List [F3]"
        Me.ll_ref_vh_lister.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_ref_vhno
        '
        Me.txt_ref_vhno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_ref_vhno.Location = New System.Drawing.Point(65, 22)
        Me.txt_ref_vhno.MaxLength = 10
        Me.txt_ref_vhno.Name = "txt_ref_vhno"
        Me.txt_ref_vhno.Size = New System.Drawing.Size(89, 22)
        Me.txt_ref_vhno.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 14)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Voucher:"
        '
        'gp_vhlister
        '
        Me.gp_vhlister.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.gp_vhlister.Controls.Add(Me.ll_select)
        Me.gp_vhlister.Controls.Add(Me.ll_cancel)
        Me.gp_vhlister.Controls.Add(Me.flx_inw_items)
        Me.gp_vhlister.Controls.Add(Me.flx_inw_vhers)
        Me.gp_vhlister.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Appearance1.BackColor = System.Drawing.Color.DodgerBlue
        Appearance1.BackColor2 = System.Drawing.Color.RoyalBlue
        Appearance1.FontData.BoldAsString = "True"
        Appearance1.ForeColor = System.Drawing.Color.White
        Me.gp_vhlister.HeaderAppearance = Appearance1
        Me.gp_vhlister.Location = New System.Drawing.Point(46, 419)
        Me.gp_vhlister.Name = "gp_vhlister"
        Me.gp_vhlister.Size = New System.Drawing.Size(701, 334)
        Me.gp_vhlister.TabIndex = 46
        Me.gp_vhlister.Text = "Voucher Lister"
        Me.gp_vhlister.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'll_select
        '
        Me.ll_select.AutoSize = True
        Me.ll_select.BackColor = System.Drawing.Color.Transparent
        Me.ll_select.Location = New System.Drawing.Point(547, 313)
        Me.ll_select.Name = "ll_select"
        Me.ll_select.Size = New System.Drawing.Size(73, 14)
        Me.ll_select.TabIndex = 5
        Me.ll_select.TabStop = True
        Me.ll_select.Text = "Select [Esc]"
        '
        'll_cancel
        '
        Me.ll_cancel.AutoSize = True
        Me.ll_cancel.BackColor = System.Drawing.Color.Transparent
        Me.ll_cancel.Location = New System.Drawing.Point(626, 313)
        Me.ll_cancel.Name = "ll_cancel"
        Me.ll_cancel.Size = New System.Drawing.Size(69, 14)
        Me.ll_cancel.TabIndex = 4
        Me.ll_cancel.TabStop = True
        Me.ll_cancel.Text = "Cancel [F3]"
        '
        'flx_inw_items
        '
        Me.flx_inw_items.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_inw_items.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_inw_items.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.flx_inw_items.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_inw_items.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_inw_items.Location = New System.Drawing.Point(4, 167)
        Me.flx_inw_items.Name = "flx_inw_items"
        Me.flx_inw_items.Rows.DefaultSize = 21
        Me.flx_inw_items.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_inw_items.ShowCellLabels = True
        Me.flx_inw_items.ShowCursor = True
        Me.flx_inw_items.Size = New System.Drawing.Size(691, 142)
        Me.flx_inw_items.StyleInfo = resources.GetString("flx_inw_items.StyleInfo")
        Me.flx_inw_items.TabIndex = 3
        Me.flx_inw_items.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_inw_vhers
        '
        Me.flx_inw_vhers.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_inw_vhers.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_inw_vhers.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.flx_inw_vhers.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_inw_vhers.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_inw_vhers.Location = New System.Drawing.Point(4, 21)
        Me.flx_inw_vhers.Name = "flx_inw_vhers"
        Me.flx_inw_vhers.Rows.DefaultSize = 21
        Me.flx_inw_vhers.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_inw_vhers.ShowCellLabels = True
        Me.flx_inw_vhers.ShowCursor = True
        Me.flx_inw_vhers.Size = New System.Drawing.Size(691, 143)
        Me.flx_inw_vhers.StyleInfo = resources.GetString("flx_inw_vhers.StyleInfo")
        Me.flx_inw_vhers.TabIndex = 2
        Me.flx_inw_vhers.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'gp_netamt
        '
        Me.gp_netamt.Controls.Add(Me.txt_netamt)
        Me.gp_netamt.Location = New System.Drawing.Point(985, 242)
        Me.gp_netamt.Name = "gp_netamt"
        Me.gp_netamt.Size = New System.Drawing.Size(176, 113)
        Me.gp_netamt.TabIndex = 47
        Me.gp_netamt.Text = "NET Amount"
        Me.gp_netamt.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txt_netamt
        '
        Appearance2.BackColor = System.Drawing.Color.DodgerBlue
        Appearance2.BackColor2 = System.Drawing.Color.LightSkyBlue
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.FontData.Name = "Tahoma"
        Appearance2.FontData.StrikeoutAsString = "False"
        Appearance2.ForeColor = System.Drawing.Color.White
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.txt_netamt.Appearance = Appearance2
        Me.txt_netamt.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_netamt.Location = New System.Drawing.Point(6, 19)
        Me.txt_netamt.Name = "txt_netamt"
        Me.txt_netamt.Size = New System.Drawing.Size(165, 26)
        Me.txt_netamt.TabIndex = 17
        Me.txt_netamt.Text = "0.00"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.Controls.Add(Me.PIC_DESG)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(343, 169)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(380, 290)
        Me.UltraGroupBox1.TabIndex = 48
        Me.UltraGroupBox1.Text = "Image"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'PIC_DESG
        '
        Me.PIC_DESG.BackColor = System.Drawing.Color.White
        Me.PIC_DESG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PIC_DESG.Location = New System.Drawing.Point(3, 18)
        Me.PIC_DESG.Name = "PIC_DESG"
        Me.PIC_DESG.Size = New System.Drawing.Size(374, 269)
        Me.PIC_DESG.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PIC_DESG.TabIndex = 0
        Me.PIC_DESG.TabStop = False
        '
        'ToolTipCtrl
        '
        Me.ToolTipCtrl.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolTipCtrl.Appearance.Options.UseFont = True
        Me.ToolTipCtrl.AppearanceTitle.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolTipCtrl.AppearanceTitle.Options.UseFont = True
        Me.ToolTipCtrl.Rounded = True
        Me.ToolTipCtrl.ToolTipLocation = DevExpress.Utils.ToolTipLocation.BottomLeft
        Me.ToolTipCtrl.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(735, 55)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 14)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Delv. to:"
        '
        'txt_DevlTo
        '
        Me.txt_DevlTo.EnterMoveNextControl = True
        Me.txt_DevlTo.Location = New System.Drawing.Point(786, 51)
        Me.txt_DevlTo.Name = "txt_DevlTo"
        Me.txt_DevlTo.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DevlTo.Properties.Appearance.Options.UseFont = True
        Me.txt_DevlTo.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_DevlTo.Properties.MaxLength = 20
        Me.txt_DevlTo.Size = New System.Drawing.Size(181, 22)
        Me.txt_DevlTo.TabIndex = 4
        '
        'hndwoutform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1179, 579)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.gp_ctrls)
        Me.Controls.Add(Me.gp_chlan)
        Me.Controls.Add(Me.gp_netamt)
        Me.Controls.Add(Me.gp_vhlister)
        Me.Controls.Add(Me.gp_ref_vhers)
        Me.Controls.Add(Me.gp_others)
        Me.Controls.Add(Me.gp_entry)
        Me.Controls.Add(Me.pnl_ItemList)
        Me.Controls.Add(Me.txt_GrdEditor)
        Me.Controls.Add(Me.gp_vhr)
        Me.Controls.Add(Me.gp_pro)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "hndwoutform"
        Me.ShowInTaskbar = False
        Me.Text = "hndwoutform"
        CType(Me.gp_pro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_pro.ResumeLayout(False)
        Me.gp_pro.PerformLayout()
        CType(Me.CMB_REF_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_vhr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_vhr.ResumeLayout(False)
        Me.gp_vhr.PerformLayout()
        CType(Me.pic_proc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_chlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_chlan.ResumeLayout(False)
        Me.gp_chlan.PerformLayout()
        CType(Me.gp_entry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_entry.ResumeLayout(False)
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_ctrls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_ctrls.ResumeLayout(False)
        Me.gp_ctrls.PerformLayout()
        Me.pnl_ItemList.ResumeLayout(False)
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_others, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_others.ResumeLayout(False)
        Me.gp_others.PerformLayout()
        CType(Me.txtBroker.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCases.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCaseNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtFreight.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtWeight.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbTransport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLRNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLrDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLrDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_ref_vhers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_ref_vhers.ResumeLayout(False)
        Me.gp_ref_vhers.PerformLayout()
        CType(Me.gp_vhlister, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_vhlister.ResumeLayout(False)
        Me.gp_vhlister.PerformLayout()
        CType(Me.flx_inw_items, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_inw_vhers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_netamt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_netamt.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.PIC_DESG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DevlTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
