Partial Class SalesOrderEntryForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SalesOrderEntryForm))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.gp_pro = New Infragistics.Win.Misc.UltraGroupBox()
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
        Me.txtmsk_chDate = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_ch_dt = New System.Windows.Forms.Label()
        Me.txt_challan = New System.Windows.Forms.TextBox()
        Me.lbl_challan = New System.Windows.Forms.Label()
        Me.txtmsk_Date = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_bil_dt = New System.Windows.Forms.Label()
        Me.txt_bill = New System.Windows.Forms.TextBox()
        Me.lbl_bill = New System.Windows.Forms.Label()
        Me.gp_entry = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx_ETotals = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_Entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gp_ctrls = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btn_Refresh = New System.Windows.Forms.Button()
        Me.chkbx_moving = New System.Windows.Forms.CheckBox()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.btn_Previous = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Next = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_copybill = New System.Windows.Forms.Button()
        Me.txt_GrdEditor = New System.Windows.Forms.TextBox()
        Me.pnl_ItemList = New System.Windows.Forms.Panel()
        Me.flx_ItemList = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider()
        Me.gp_ref_vhers = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ll_ref_vh_lister = New System.Windows.Forms.LinkLabel()
        Me.txt_ref_vhno = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gp_vhlister = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flxSubTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnListOK = New System.Windows.Forms.Button()
        Me.btnListCancel = New System.Windows.Forms.Button()
        Me.flxsubItem = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gp_addless = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx_AlTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_AddLess = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gp_trans = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmb_haste = New System.Windows.Forms.ComboBox()
        Me.txt_pdays = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_dhara = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_broker = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gp_notes = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txt_netamt = New Infragistics.Win.Misc.UltraLabel()
        Me.lbl_netamt = New System.Windows.Forms.Label()
        Me.txt_remarks = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_delivto = New System.Windows.Forms.TextBox()
        Me.lbl_devto = New System.Windows.Forms.Label()
        Me.gp_despatch = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txt_desti = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_freight = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_transport = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_case_no = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_msk_lrdate = New System.Windows.Forms.MaskedTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_cases = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_weight = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_lrno = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        CType(Me.gp_pro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_pro.SuspendLayout()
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
        CType(Me.gp_ref_vhers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_ref_vhers.SuspendLayout()
        CType(Me.gp_vhlister, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_vhlister.SuspendLayout()
        CType(Me.flxSubTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxsubItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_addless, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_addless.SuspendLayout()
        CType(Me.flx_AlTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_AddLess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_trans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_trans.SuspendLayout()
        CType(Me.gp_notes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_notes.SuspendLayout()
        CType(Me.gp_despatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_despatch.SuspendLayout()
        Me.SuspendLayout()
        '
        'gp_pro
        '
        Me.gp_pro.Controls.Add(Me.txt_MainAc)
        Me.gp_pro.Controls.Add(Me.lbl_PurcseAc)
        Me.gp_pro.Controls.Add(Me.txt_Account)
        Me.gp_pro.Controls.Add(Me.lbl_AcName)
        Me.gp_pro.Location = New System.Drawing.Point(12, 12)
        Me.gp_pro.Name = "gp_pro"
        Me.gp_pro.Size = New System.Drawing.Size(487, 77)
        Me.gp_pro.TabIndex = 0
        Me.gp_pro.Text = "Purchase"
        Me.gp_pro.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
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
        Me.lbl_PurcseAc.Size = New System.Drawing.Size(62, 14)
        Me.lbl_PurcseAc.TabIndex = 14
        Me.lbl_PurcseAc.Text = "Book A/C:"
        '
        'txt_Account
        '
        Me.txt_Account.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Account.Location = New System.Drawing.Point(96, 46)
        Me.txt_Account.MaxLength = 40
        Me.txt_Account.Name = "txt_Account"
        Me.txt_Account.Size = New System.Drawing.Size(226, 22)
        Me.txt_Account.TabIndex = 2
        '
        'lbl_AcName
        '
        Me.lbl_AcName.AutoSize = True
        Me.lbl_AcName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AcName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AcName.ForeColor = System.Drawing.Color.Black
        Me.lbl_AcName.Location = New System.Drawing.Point(6, 49)
        Me.lbl_AcName.Name = "lbl_AcName"
        Me.lbl_AcName.Size = New System.Drawing.Size(63, 14)
        Me.lbl_AcName.TabIndex = 11
        Me.lbl_AcName.Text = "Party A/C:"
        '
        'gp_vhr
        '
        Me.gp_vhr.Controls.Add(Me.lbl_process)
        Me.gp_vhr.Controls.Add(Me.pic_proc)
        Me.gp_vhr.Controls.Add(Me.txt_VucherNo)
        Me.gp_vhr.Controls.Add(Me.lbl_vhr)
        Me.gp_vhr.Location = New System.Drawing.Point(350, 12)
        Me.gp_vhr.Name = "gp_vhr"
        Me.gp_vhr.Size = New System.Drawing.Size(170, 77)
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
        Me.lbl_process.Location = New System.Drawing.Point(47, 50)
        Me.lbl_process.Name = "lbl_process"
        Me.lbl_process.Size = New System.Drawing.Size(56, 13)
        Me.lbl_process.TabIndex = 17
        Me.lbl_process.Text = "Voucher:"
        '
        'pic_proc
        '
        Me.pic_proc.BackColor = System.Drawing.Color.Transparent
        Me.pic_proc.Image = My.Resources.Resources.i_animated_loading_32_2
        Me.pic_proc.Location = New System.Drawing.Point(9, 40)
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
        Me.gp_chlan.Controls.Add(Me.txtmsk_chDate)
        Me.gp_chlan.Controls.Add(Me.lbl_ch_dt)
        Me.gp_chlan.Controls.Add(Me.txt_challan)
        Me.gp_chlan.Controls.Add(Me.lbl_challan)
        Me.gp_chlan.Controls.Add(Me.txtmsk_Date)
        Me.gp_chlan.Controls.Add(Me.lbl_bil_dt)
        Me.gp_chlan.Controls.Add(Me.txt_bill)
        Me.gp_chlan.Controls.Add(Me.lbl_bill)
        Me.gp_chlan.Location = New System.Drawing.Point(526, 12)
        Me.gp_chlan.Name = "gp_chlan"
        Me.gp_chlan.Size = New System.Drawing.Size(301, 77)
        Me.gp_chlan.TabIndex = 2
        Me.gp_chlan.Text = "Bill & Challan"
        Me.gp_chlan.UseMnemonic = False
        Me.gp_chlan.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txtmsk_chDate
        '
        Me.txtmsk_chDate.BeepOnError = True
        Me.txtmsk_chDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_chDate.Location = New System.Drawing.Point(200, 46)
        Me.txtmsk_chDate.Mask = "00/00/0000"
        Me.txtmsk_chDate.Name = "txtmsk_chDate"
        Me.txtmsk_chDate.PromptChar = ChrW(32)
        Me.txtmsk_chDate.Size = New System.Drawing.Size(95, 22)
        Me.txtmsk_chDate.TabIndex = 4
        Me.txtmsk_chDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_chDate.ValidatingType = GetType(Date)
        '
        'lbl_ch_dt
        '
        Me.lbl_ch_dt.AutoSize = True
        Me.lbl_ch_dt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ch_dt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ch_dt.ForeColor = System.Drawing.Color.Black
        Me.lbl_ch_dt.Location = New System.Drawing.Point(145, 49)
        Me.lbl_ch_dt.Name = "lbl_ch_dt"
        Me.lbl_ch_dt.Size = New System.Drawing.Size(55, 14)
        Me.lbl_ch_dt.TabIndex = 16
        Me.lbl_ch_dt.Text = "Ch.Date:"
        '
        'txt_challan
        '
        Me.txt_challan.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_challan.Location = New System.Drawing.Point(200, 22)
        Me.txt_challan.MaxLength = 10
        Me.txt_challan.Name = "txt_challan"
        Me.txt_challan.Size = New System.Drawing.Size(95, 22)
        Me.txt_challan.TabIndex = 2
        '
        'lbl_challan
        '
        Me.lbl_challan.AutoSize = True
        Me.lbl_challan.BackColor = System.Drawing.Color.Transparent
        Me.lbl_challan.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_challan.ForeColor = System.Drawing.Color.Black
        Me.lbl_challan.Location = New System.Drawing.Point(145, 25)
        Me.lbl_challan.Name = "lbl_challan"
        Me.lbl_challan.Size = New System.Drawing.Size(48, 14)
        Me.lbl_challan.TabIndex = 15
        Me.lbl_challan.Text = "Challan:"
        '
        'txtmsk_Date
        '
        Me.txtmsk_Date.BeepOnError = True
        Me.txtmsk_Date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_Date.Location = New System.Drawing.Point(44, 46)
        Me.txtmsk_Date.Mask = "00/00/0000"
        Me.txtmsk_Date.Name = "txtmsk_Date"
        Me.txtmsk_Date.PromptChar = ChrW(32)
        Me.txtmsk_Date.Size = New System.Drawing.Size(95, 22)
        Me.txtmsk_Date.TabIndex = 3
        Me.txtmsk_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_Date.ValidatingType = GetType(Date)
        '
        'lbl_bil_dt
        '
        Me.lbl_bil_dt.AutoSize = True
        Me.lbl_bil_dt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_bil_dt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_bil_dt.ForeColor = System.Drawing.Color.Black
        Me.lbl_bil_dt.Location = New System.Drawing.Point(6, 49)
        Me.lbl_bil_dt.Name = "lbl_bil_dt"
        Me.lbl_bil_dt.Size = New System.Drawing.Size(37, 14)
        Me.lbl_bil_dt.TabIndex = 12
        Me.lbl_bil_dt.Text = "Date:"
        '
        'txt_bill
        '
        Me.txt_bill.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_bill.Location = New System.Drawing.Point(44, 22)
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
        Me.lbl_bill.Size = New System.Drawing.Size(24, 14)
        Me.lbl_bill.TabIndex = 10
        Me.lbl_bill.Text = "Bill:"
        '
        'gp_entry
        '
        Me.gp_entry.Controls.Add(Me.flx_ETotals)
        Me.gp_entry.Controls.Add(Me.flx_Entry)
        Me.gp_entry.Location = New System.Drawing.Point(12, 100)
        Me.gp_entry.Name = "gp_entry"
        Me.gp_entry.Size = New System.Drawing.Size(884, 233)
        Me.gp_entry.TabIndex = 4
        Me.gp_entry.Text = "Purchase Entry [Keys: Ins - Inserts New Row | Shift+Arrows - Selects multiple Row" & _
    "s  | Shift+Del - Deletes selected rows | Shift+Pause - Saves Column Width | Esc " & _
    "- Move Next]"
        Me.gp_entry.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'flx_ETotals
        '
        Me.flx_ETotals.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_ETotals.ColumnInfo = "1,1,0,0,0,95,Columns:"
        Me.flx_ETotals.Enabled = False
        Me.flx_ETotals.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_ETotals.Location = New System.Drawing.Point(3, 205)
        Me.flx_ETotals.Name = "flx_ETotals"
        Me.flx_ETotals.Rows.Count = 1
        Me.flx_ETotals.Rows.DefaultSize = 19
        Me.flx_ETotals.Size = New System.Drawing.Size(711, 21)
        Me.flx_ETotals.StyleInfo = resources.GetString("flx_ETotals.StyleInfo")
        Me.flx_ETotals.TabIndex = 2
        Me.flx_ETotals.TabStop = False
        Me.flx_ETotals.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_Entry
        '
        Me.flx_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Entry.ColumnInfo = "1,1,0,0,0,95,Columns:"
        Me.flx_Entry.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_Entry.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_Entry.Location = New System.Drawing.Point(3, 21)
        Me.flx_Entry.Name = "flx_Entry"
        Me.flx_Entry.Rows.Count = 1
        Me.flx_Entry.Rows.DefaultSize = 19
        Me.flx_Entry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_Entry.ShowCellLabels = True
        Me.flx_Entry.ShowCursor = True
        Me.flx_Entry.Size = New System.Drawing.Size(875, 178)
        Me.flx_Entry.StyleInfo = resources.GetString("flx_Entry.StyleInfo")
        Me.flx_Entry.TabIndex = 1
        Me.flx_Entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'gp_ctrls
        '
        Me.gp_ctrls.Controls.Add(Me.btn_Refresh)
        Me.gp_ctrls.Controls.Add(Me.chkbx_moving)
        Me.gp_ctrls.Controls.Add(Me.btn_Print)
        Me.gp_ctrls.Controls.Add(Me.btn_Previous)
        Me.gp_ctrls.Controls.Add(Me.btn_Close)
        Me.gp_ctrls.Controls.Add(Me.btn_Next)
        Me.gp_ctrls.Controls.Add(Me.btn_Save)
        Me.gp_ctrls.Controls.Add(Me.btn_copybill)
        Me.gp_ctrls.Location = New System.Drawing.Point(70, 460)
        Me.gp_ctrls.Name = "gp_ctrls"
        Me.gp_ctrls.Size = New System.Drawing.Size(884, 51)
        Me.gp_ctrls.TabIndex = 9
        Me.gp_ctrls.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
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
        'chkbx_moving
        '
        Me.chkbx_moving.BackColor = System.Drawing.Color.Transparent
        Me.chkbx_moving.Location = New System.Drawing.Point(98, 3)
        Me.chkbx_moving.Name = "chkbx_moving"
        Me.chkbx_moving.Size = New System.Drawing.Size(105, 46)
        Me.chkbx_moving.TabIndex = 1
        Me.chkbx_moving.TabStop = False
        Me.chkbx_moving.Text = "&Move this Party Vouchers only"
        Me.chkbx_moving.UseVisualStyleBackColor = False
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
        Me.btn_copybill.Text = "Send to  [Ctrl+Ins]"
        Me.btn_copybill.UseVisualStyleBackColor = True
        '
        'txt_GrdEditor
        '
        Me.txt_GrdEditor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_GrdEditor.Location = New System.Drawing.Point(870, 1)
        Me.txt_GrdEditor.Name = "txt_GrdEditor"
        Me.txt_GrdEditor.Size = New System.Drawing.Size(100, 22)
        Me.txt_GrdEditor.TabIndex = 44
        Me.txt_GrdEditor.Visible = False
        '
        'pnl_ItemList
        '
        Me.pnl_ItemList.Controls.Add(Me.flx_ItemList)
        Me.pnl_ItemList.Location = New System.Drawing.Point(870, 40)
        Me.pnl_ItemList.Name = "pnl_ItemList"
        Me.pnl_ItemList.Size = New System.Drawing.Size(480, 112)
        Me.pnl_ItemList.TabIndex = 45
        Me.pnl_ItemList.TabStop = True
        '
        'flx_ItemList
        '
        Me.flx_ItemList.AllowEditing = False
        Me.flx_ItemList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_ItemList.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_ItemList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_ItemList.Enabled = False
        Me.flx_ItemList.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_ItemList.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_ItemList.Location = New System.Drawing.Point(0, 0)
        Me.flx_ItemList.Name = "flx_ItemList"
        Me.flx_ItemList.Rows.DefaultSize = 19
        Me.flx_ItemList.Size = New System.Drawing.Size(480, 112)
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
        'gp_ref_vhers
        '
        Me.gp_ref_vhers.Controls.Add(Me.ll_ref_vh_lister)
        Me.gp_ref_vhers.Controls.Add(Me.txt_ref_vhno)
        Me.gp_ref_vhers.Controls.Add(Me.Label2)
        Me.gp_ref_vhers.Location = New System.Drawing.Point(833, 17)
        Me.gp_ref_vhers.Name = "gp_ref_vhers"
        Me.gp_ref_vhers.Size = New System.Drawing.Size(162, 77)
        Me.gp_ref_vhers.TabIndex = 3
        Me.gp_ref_vhers.Text = "Reference A\C Vouchers"
        Me.gp_ref_vhers.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'll_ref_vh_lister
        '
        Me.ll_ref_vh_lister.BackColor = System.Drawing.Color.Transparent
        Me.ll_ref_vh_lister.Location = New System.Drawing.Point(5, 53)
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
        Me.gp_vhlister.Controls.Add(Me.flxSubTotal)
        Me.gp_vhlister.Controls.Add(Me.btnListOK)
        Me.gp_vhlister.Controls.Add(Me.btnListCancel)
        Me.gp_vhlister.Controls.Add(Me.flxsubItem)
        Me.gp_vhlister.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Appearance5.BackColor = System.Drawing.Color.DodgerBlue
        Appearance5.BackColor2 = System.Drawing.Color.RoyalBlue
        Appearance5.FontData.BoldAsString = "True"
        Appearance5.ForeColor = System.Drawing.Color.White
        Me.gp_vhlister.HeaderAppearance = Appearance5
        Me.gp_vhlister.Location = New System.Drawing.Point(44, 90)
        Me.gp_vhlister.Name = "gp_vhlister"
        Me.gp_vhlister.Size = New System.Drawing.Size(700, 350)
        Me.gp_vhlister.TabIndex = 46
        Me.gp_vhlister.Text = "Lister"
        Me.gp_vhlister.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'flxSubTotal
        '
        Me.flxSubTotal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxSubTotal.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flxSubTotal.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.flxSubTotal.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxSubTotal.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flxSubTotal.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxSubTotal.Location = New System.Drawing.Point(4, 293)
        Me.flxSubTotal.Name = "flxSubTotal"
        Me.flxSubTotal.Rows.DefaultSize = 19
        Me.flxSubTotal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flxSubTotal.ShowCellLabels = True
        Me.flxSubTotal.ShowCursor = True
        Me.flxSubTotal.Size = New System.Drawing.Size(691, 24)
        Me.flxSubTotal.StyleInfo = resources.GetString("flxSubTotal.StyleInfo")
        Me.flxSubTotal.TabIndex = 5
        Me.flxSubTotal.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btnListOK
        '
        Me.btnListOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnListOK.Location = New System.Drawing.Point(504, 320)
        Me.btnListOK.Name = "btnListOK"
        Me.btnListOK.Size = New System.Drawing.Size(95, 26)
        Me.btnListOK.TabIndex = 4
        Me.btnListOK.Text = "OK [Esc]"
        Me.btnListOK.UseVisualStyleBackColor = True
        '
        'btnListCancel
        '
        Me.btnListCancel.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.btnListCancel.Location = New System.Drawing.Point(600, 320)
        Me.btnListCancel.Name = "btnListCancel"
        Me.btnListCancel.Size = New System.Drawing.Size(95, 26)
        Me.btnListCancel.TabIndex = 3
        Me.btnListCancel.Text = "Cancel [F3]"
        Me.btnListCancel.UseVisualStyleBackColor = True
        '
        'flxsubItem
        '
        Me.flxsubItem.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxsubItem.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxsubItem.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flxsubItem.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.flxsubItem.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxsubItem.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flxsubItem.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxsubItem.Location = New System.Drawing.Point(4, 21)
        Me.flxsubItem.Name = "flxsubItem"
        Me.flxsubItem.Rows.DefaultSize = 19
        Me.flxsubItem.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flxsubItem.ShowCellLabels = True
        Me.flxsubItem.ShowCursor = True
        Me.flxsubItem.Size = New System.Drawing.Size(691, 270)
        Me.flxsubItem.StyleInfo = resources.GetString("flxsubItem.StyleInfo")
        Me.flxsubItem.TabIndex = 0
        Me.flxsubItem.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'gp_addless
        '
        Me.gp_addless.Controls.Add(Me.flx_AlTotal)
        Me.gp_addless.Controls.Add(Me.flx_AddLess)
        Me.gp_addless.Location = New System.Drawing.Point(12, 339)
        Me.gp_addless.Name = "gp_addless"
        Me.gp_addless.Size = New System.Drawing.Size(600, 124)
        Me.gp_addless.TabIndex = 5
        Me.gp_addless.Text = "Add/Less Entry [Keys : All keys you can use as mentioned above | Shift+Ins - Inse" & _
    "rts a blank row at your cursor]"
        Me.gp_addless.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'flx_AlTotal
        '
        Me.flx_AlTotal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_AlTotal.ColumnInfo = "1,1,0,0,0,95,Columns:"
        Me.flx_AlTotal.Enabled = False
        Me.flx_AlTotal.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_AlTotal.Location = New System.Drawing.Point(3, 97)
        Me.flx_AlTotal.Name = "flx_AlTotal"
        Me.flx_AlTotal.Rows.Count = 1
        Me.flx_AlTotal.Rows.DefaultSize = 19
        Me.flx_AlTotal.Size = New System.Drawing.Size(563, 21)
        Me.flx_AlTotal.StyleInfo = resources.GetString("flx_AlTotal.StyleInfo")
        Me.flx_AlTotal.TabIndex = 4
        Me.flx_AlTotal.TabStop = False
        Me.flx_AlTotal.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_AddLess
        '
        Me.flx_AddLess.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_AddLess.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_AddLess.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_AddLess.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_AddLess.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_AddLess.Location = New System.Drawing.Point(3, 21)
        Me.flx_AddLess.Name = "flx_AddLess"
        Me.flx_AddLess.Rows.Count = 1
        Me.flx_AddLess.Rows.DefaultSize = 19
        Me.flx_AddLess.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_AddLess.ShowCellLabels = True
        Me.flx_AddLess.ShowCursor = True
        Me.flx_AddLess.Size = New System.Drawing.Size(172, 70)
        Me.flx_AddLess.StyleInfo = resources.GetString("flx_AddLess.StyleInfo")
        Me.flx_AddLess.TabIndex = 3
        Me.flx_AddLess.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'gp_trans
        '
        Me.gp_trans.Controls.Add(Me.cmb_haste)
        Me.gp_trans.Controls.Add(Me.txt_pdays)
        Me.gp_trans.Controls.Add(Me.Label5)
        Me.gp_trans.Controls.Add(Me.txt_dhara)
        Me.gp_trans.Controls.Add(Me.Label4)
        Me.gp_trans.Controls.Add(Me.Label3)
        Me.gp_trans.Controls.Add(Me.txt_broker)
        Me.gp_trans.Controls.Add(Me.Label1)
        Me.gp_trans.Location = New System.Drawing.Point(618, 339)
        Me.gp_trans.Name = "gp_trans"
        Me.gp_trans.Size = New System.Drawing.Size(259, 97)
        Me.gp_trans.TabIndex = 6
        Me.gp_trans.Text = "Transactions"
        Me.gp_trans.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'cmb_haste
        '
        Me.cmb_haste.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmb_haste.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_haste.FormattingEnabled = True
        Me.cmb_haste.Location = New System.Drawing.Point(56, 44)
        Me.cmb_haste.Name = "cmb_haste"
        Me.cmb_haste.Size = New System.Drawing.Size(197, 22)
        Me.cmb_haste.TabIndex = 2
        '
        'txt_pdays
        '
        Me.txt_pdays.Location = New System.Drawing.Point(191, 68)
        Me.txt_pdays.Name = "txt_pdays"
        Me.txt_pdays.Size = New System.Drawing.Size(62, 22)
        Me.txt_pdays.TabIndex = 4
        Me.txt_pdays.Text = "0"
        Me.txt_pdays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(130, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 14)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Pay Days:"
        '
        'txt_dhara
        '
        Me.txt_dhara.Location = New System.Drawing.Point(56, 68)
        Me.txt_dhara.Name = "txt_dhara"
        Me.txt_dhara.Size = New System.Drawing.Size(71, 22)
        Me.txt_dhara.TabIndex = 3
        Me.txt_dhara.Text = "0"
        Me.txt_dhara.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(6, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 14)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Dhara:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(6, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 14)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Haste:"
        '
        'txt_broker
        '
        Me.txt_broker.Location = New System.Drawing.Point(56, 20)
        Me.txt_broker.Name = "txt_broker"
        Me.txt_broker.Size = New System.Drawing.Size(197, 22)
        Me.txt_broker.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 14)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Agent:"
        '
        'gp_notes
        '
        Me.gp_notes.Controls.Add(Me.txt_netamt)
        Me.gp_notes.Controls.Add(Me.lbl_netamt)
        Me.gp_notes.Controls.Add(Me.txt_remarks)
        Me.gp_notes.Controls.Add(Me.Label8)
        Me.gp_notes.Controls.Add(Me.txt_delivto)
        Me.gp_notes.Controls.Add(Me.lbl_devto)
        Me.gp_notes.Location = New System.Drawing.Point(924, 213)
        Me.gp_notes.Name = "gp_notes"
        Me.gp_notes.Size = New System.Drawing.Size(295, 97)
        Me.gp_notes.TabIndex = 7
        Me.gp_notes.Text = "Notes"
        Me.gp_notes.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txt_netamt
        '
        Appearance6.BackColor = System.Drawing.Color.DodgerBlue
        Appearance6.BackColor2 = System.Drawing.Color.LightSkyBlue
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        Appearance6.FontData.BoldAsString = "True"
        Appearance6.FontData.Name = "Tahoma"
        Appearance6.FontData.StrikeoutAsString = "False"
        Appearance6.ForeColor = System.Drawing.Color.White
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.txt_netamt.Appearance = Appearance6
        Me.txt_netamt.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_netamt.Location = New System.Drawing.Point(85, 67)
        Me.txt_netamt.Name = "txt_netamt"
        Me.txt_netamt.Size = New System.Drawing.Size(203, 26)
        Me.txt_netamt.TabIndex = 17
        Me.txt_netamt.Text = "0.00"
        '
        'lbl_netamt
        '
        Me.lbl_netamt.AutoSize = True
        Me.lbl_netamt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_netamt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_netamt.ForeColor = System.Drawing.Color.Black
        Me.lbl_netamt.Location = New System.Drawing.Point(6, 70)
        Me.lbl_netamt.Name = "lbl_netamt"
        Me.lbl_netamt.Size = New System.Drawing.Size(79, 14)
        Me.lbl_netamt.TabIndex = 16
        Me.lbl_netamt.Text = "Net Amount:"
        '
        'txt_remarks
        '
        Me.txt_remarks.Location = New System.Drawing.Point(85, 43)
        Me.txt_remarks.Name = "txt_remarks"
        Me.txt_remarks.Size = New System.Drawing.Size(203, 22)
        Me.txt_remarks.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(7, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 14)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Remarks:"
        '
        'txt_delivto
        '
        Me.txt_delivto.Location = New System.Drawing.Point(85, 20)
        Me.txt_delivto.Name = "txt_delivto"
        Me.txt_delivto.Size = New System.Drawing.Size(203, 22)
        Me.txt_delivto.TabIndex = 1
        '
        'lbl_devto
        '
        Me.lbl_devto.AutoSize = True
        Me.lbl_devto.BackColor = System.Drawing.Color.Transparent
        Me.lbl_devto.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_devto.ForeColor = System.Drawing.Color.Black
        Me.lbl_devto.Location = New System.Drawing.Point(6, 23)
        Me.lbl_devto.Name = "lbl_devto"
        Me.lbl_devto.Size = New System.Drawing.Size(69, 14)
        Me.lbl_devto.TabIndex = 12
        Me.lbl_devto.Text = "Delivery to:"
        '
        'gp_despatch
        '
        Me.gp_despatch.Controls.Add(Me.txt_desti)
        Me.gp_despatch.Controls.Add(Me.Label15)
        Me.gp_despatch.Controls.Add(Me.txt_freight)
        Me.gp_despatch.Controls.Add(Me.Label10)
        Me.gp_despatch.Controls.Add(Me.cmb_transport)
        Me.gp_despatch.Controls.Add(Me.Label14)
        Me.gp_despatch.Controls.Add(Me.txt_case_no)
        Me.gp_despatch.Controls.Add(Me.Label13)
        Me.gp_despatch.Controls.Add(Me.txt_msk_lrdate)
        Me.gp_despatch.Controls.Add(Me.Label12)
        Me.gp_despatch.Controls.Add(Me.txt_cases)
        Me.gp_despatch.Controls.Add(Me.Label6)
        Me.gp_despatch.Controls.Add(Me.txt_weight)
        Me.gp_despatch.Controls.Add(Me.Label7)
        Me.gp_despatch.Controls.Add(Me.txt_lrno)
        Me.gp_despatch.Controls.Add(Me.Label11)
        Me.gp_despatch.Location = New System.Drawing.Point(2, 263)
        Me.gp_despatch.Name = "gp_despatch"
        Me.gp_despatch.Size = New System.Drawing.Size(784, 70)
        Me.gp_despatch.TabIndex = 8
        Me.gp_despatch.Text = "Dispatch Details"
        Me.gp_despatch.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txt_desti
        '
        Me.txt_desti.Location = New System.Drawing.Point(550, 43)
        Me.txt_desti.Name = "txt_desti"
        Me.txt_desti.Size = New System.Drawing.Size(227, 22)
        Me.txt_desti.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(469, 46)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 14)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "Destination:"
        '
        'txt_freight
        '
        Me.txt_freight.Location = New System.Drawing.Point(204, 43)
        Me.txt_freight.Name = "txt_freight"
        Me.txt_freight.Size = New System.Drawing.Size(95, 22)
        Me.txt_freight.TabIndex = 6
        Me.txt_freight.Text = "0"
        Me.txt_freight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(154, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 14)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Freight:"
        '
        'cmb_transport
        '
        Me.cmb_transport.FormattingEnabled = True
        Me.cmb_transport.Location = New System.Drawing.Point(550, 20)
        Me.cmb_transport.Name = "cmb_transport"
        Me.cmb_transport.Size = New System.Drawing.Size(227, 22)
        Me.cmb_transport.TabIndex = 4
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(469, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 14)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Transporter:"
        '
        'txt_case_no
        '
        Me.txt_case_no.Location = New System.Drawing.Point(365, 20)
        Me.txt_case_no.Name = "txt_case_no"
        Me.txt_case_no.Size = New System.Drawing.Size(98, 22)
        Me.txt_case_no.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(305, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 14)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Case No.:"
        '
        'txt_msk_lrdate
        '
        Me.txt_msk_lrdate.BeepOnError = True
        Me.txt_msk_lrdate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_msk_lrdate.Location = New System.Drawing.Point(204, 20)
        Me.txt_msk_lrdate.Mask = "00/00/0000"
        Me.txt_msk_lrdate.Name = "txt_msk_lrdate"
        Me.txt_msk_lrdate.PromptChar = ChrW(32)
        Me.txt_msk_lrdate.Size = New System.Drawing.Size(95, 22)
        Me.txt_msk_lrdate.TabIndex = 2
        Me.txt_msk_lrdate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_msk_lrdate.ValidatingType = GetType(Date)
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(154, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 14)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "Date:"
        '
        'txt_cases
        '
        Me.txt_cases.Location = New System.Drawing.Point(365, 43)
        Me.txt_cases.Name = "txt_cases"
        Me.txt_cases.Size = New System.Drawing.Size(98, 22)
        Me.txt_cases.TabIndex = 7
        Me.txt_cases.Text = "0"
        Me.txt_cases.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(305, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 14)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Cases:"
        '
        'txt_weight
        '
        Me.txt_weight.Location = New System.Drawing.Point(56, 43)
        Me.txt_weight.Name = "txt_weight"
        Me.txt_weight.Size = New System.Drawing.Size(92, 22)
        Me.txt_weight.TabIndex = 5
        Me.txt_weight.Text = "0"
        Me.txt_weight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(6, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 14)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Weight:"
        '
        'txt_lrno
        '
        Me.txt_lrno.Location = New System.Drawing.Point(56, 20)
        Me.txt_lrno.Name = "txt_lrno"
        Me.txt_lrno.Size = New System.Drawing.Size(92, 22)
        Me.txt_lrno.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(6, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 14)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "LR No.:"
        '
        'SalesOrderEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1058, 505)
        Me.Controls.Add(Me.gp_pro)
        Me.Controls.Add(Me.gp_vhr)
        Me.Controls.Add(Me.gp_vhlister)
        Me.Controls.Add(Me.gp_notes)
        Me.Controls.Add(Me.gp_addless)
        Me.Controls.Add(Me.gp_ref_vhers)
        Me.Controls.Add(Me.gp_entry)
        Me.Controls.Add(Me.pnl_ItemList)
        Me.Controls.Add(Me.txt_GrdEditor)
        Me.Controls.Add(Me.gp_ctrls)
        Me.Controls.Add(Me.gp_chlan)
        Me.Controls.Add(Me.gp_trans)
        Me.Controls.Add(Me.gp_despatch)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SalesOrderEntryForm"
        Me.ShowInTaskbar = False
        Me.Text = "gramtPurchform"
        CType(Me.gp_pro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_pro.ResumeLayout(False)
        Me.gp_pro.PerformLayout()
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
        Me.pnl_ItemList.ResumeLayout(False)
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_ref_vhers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_ref_vhers.ResumeLayout(False)
        Me.gp_ref_vhers.PerformLayout()
        CType(Me.gp_vhlister, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_vhlister.ResumeLayout(False)
        CType(Me.flxSubTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxsubItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_addless, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_addless.ResumeLayout(False)
        CType(Me.flx_AlTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_AddLess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_trans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_trans.ResumeLayout(False)
        Me.gp_trans.PerformLayout()
        CType(Me.gp_notes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_notes.ResumeLayout(False)
        Me.gp_notes.PerformLayout()
        CType(Me.gp_despatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_despatch.ResumeLayout(False)
        Me.gp_despatch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
