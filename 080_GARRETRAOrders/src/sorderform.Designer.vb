Partial Class sorderform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(sorderform))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.gp_pro = New Infragistics.Win.Misc.UltraGroupBox
        Me.txt_MainAc = New System.Windows.Forms.TextBox
        Me.lbl_PurcseAc = New System.Windows.Forms.Label
        Me.txt_Account = New System.Windows.Forms.TextBox
        Me.lbl_AcName = New System.Windows.Forms.Label
        Me.gp_vhr = New Infragistics.Win.Misc.UltraGroupBox
        Me.lbl_process = New System.Windows.Forms.Label
        Me.pic_proc = New System.Windows.Forms.PictureBox
        Me.txt_VucherNo = New System.Windows.Forms.TextBox
        Me.lbl_vhr = New System.Windows.Forms.Label
        Me.gp_chlan = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtmsk_Date = New System.Windows.Forms.MaskedTextBox
        Me.lbl_bil_dt = New System.Windows.Forms.Label
        Me.txt_bill = New System.Windows.Forms.TextBox
        Me.lbl_bill = New System.Windows.Forms.Label
        Me.gp_entry = New Infragistics.Win.Misc.UltraGroupBox
        Me.flx_ETotals = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_Entry = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.gp_ctrls = New Infragistics.Win.Misc.UltraGroupBox
        Me.BTN_BARCOD = New System.Windows.Forms.Button
        Me.btn_Refresh = New System.Windows.Forms.Button
        Me.btn_Print = New System.Windows.Forms.Button
        Me.btn_Previous = New System.Windows.Forms.Button
        Me.btn_Close = New System.Windows.Forms.Button
        Me.btn_Next = New System.Windows.Forms.Button
        Me.btn_Save = New System.Windows.Forms.Button
        Me.btn_copyImage = New System.Windows.Forms.Button
        Me.txt_GrdEditor = New System.Windows.Forms.TextBox
        Me.pnl_ItemList = New System.Windows.Forms.Panel
        Me.flx_ItemList = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.gp_others = New Infragistics.Win.Misc.UltraGroupBox
        Me.TXT_DELV_TO = New System.Windows.Forms.TextBox
        Me.LBL_DELV_TO = New System.Windows.Forms.Label
        Me.TXT_BILLPARTY = New System.Windows.Forms.TextBox
        Me.TXT_WITHPARCEL = New System.Windows.Forms.TextBox
        Me.LBL_BILLPARTY = New System.Windows.Forms.Label
        Me.LBL_WITHPARCEL = New System.Windows.Forms.Label
        Me.lbl_remark = New System.Windows.Forms.Label
        Me.chkbx_moving = New System.Windows.Forms.CheckBox
        Me.txt_remarks = New System.Windows.Forms.TextBox
        Me.gp_rlevels = New Infragistics.Win.Misc.UltraGroupBox
        Me.CHK_CLR_ITMS = New System.Windows.Forms.CheckBox
        Me.txt_order = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmb_ratelvl = New System.Windows.Forms.ComboBox
        Me.gp_despatch = New Infragistics.Win.Misc.UltraGroupBox
        Me.rb_type = New DevExpress.XtraEditors.RadioGroup
        Me.txt_netamt = New Infragistics.Win.Misc.UltraLabel
        Me.lbl_netamt = New System.Windows.Forms.Label
        Me.txt_desti = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmb_haste = New System.Windows.Forms.ComboBox
        Me.cmb_transport = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txt_broker = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.gp_salesman = New Infragistics.Win.Misc.UltraGroupBox
        Me.CMB_SALESMAN = New System.Windows.Forms.ComboBox
        Me.UGP_CAT = New Infragistics.Win.Misc.UltraGroupBox
        Me.BTN_CAT_LOAD = New DevExpress.XtraEditors.SimpleButton
        Me.CMB_CATLOG = New DevExpress.XtraEditors.CheckedComboBoxEdit
        Me.GP_IMAGE = New DevExpress.XtraEditors.PanelControl
        Me.IMG_ITEMS = New DevExpress.XtraEditors.PictureEdit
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
        CType(Me.gp_others, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_others.SuspendLayout()
        CType(Me.gp_rlevels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_rlevels.SuspendLayout()
        CType(Me.gp_despatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_despatch.SuspendLayout()
        CType(Me.rb_type.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_salesman, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_salesman.SuspendLayout()
        CType(Me.UGP_CAT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UGP_CAT.SuspendLayout()
        CType(Me.CMB_CATLOG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GP_IMAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GP_IMAGE.SuspendLayout()
        CType(Me.IMG_ITEMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.gp_pro.Size = New System.Drawing.Size(332, 77)
        Me.gp_pro.TabIndex = 0
        Me.gp_pro.Text = "Sale Order"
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
        '
        'lbl_AcName
        '
        Me.lbl_AcName.AutoSize = True
        Me.lbl_AcName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AcName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AcName.ForeColor = System.Drawing.Color.Black
        Me.lbl_AcName.Location = New System.Drawing.Point(6, 49)
        Me.lbl_AcName.Name = "lbl_AcName"
        Me.lbl_AcName.Size = New System.Drawing.Size(58, 14)
        Me.lbl_AcName.TabIndex = 11
        Me.lbl_AcName.Text = "Party AC:"
        '
        'gp_vhr
        '
        Me.gp_vhr.Controls.Add(Me.lbl_process)
        Me.gp_vhr.Controls.Add(Me.pic_proc)
        Me.gp_vhr.Controls.Add(Me.txt_VucherNo)
        Me.gp_vhr.Controls.Add(Me.lbl_vhr)
        Me.gp_vhr.Location = New System.Drawing.Point(350, 12)
        Me.gp_vhr.Name = "gp_vhr"
        Me.gp_vhr.Size = New System.Drawing.Size(144, 77)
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
        Me.lbl_process.Location = New System.Drawing.Point(47, 53)
        Me.lbl_process.Name = "lbl_process"
        Me.lbl_process.Size = New System.Drawing.Size(56, 13)
        Me.lbl_process.TabIndex = 17
        Me.lbl_process.Text = "Voucher:"
        '
        'pic_proc
        '
        Me.pic_proc.BackColor = System.Drawing.Color.Transparent
        Me.pic_proc.Image = Global.GARRETRA.Orders.My.Resources.Resources.i_animated_loading_32_2
        Me.pic_proc.Location = New System.Drawing.Point(9, 42)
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
        Me.txt_VucherNo.Size = New System.Drawing.Size(67, 21)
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
        Me.gp_chlan.Controls.Add(Me.txtmsk_Date)
        Me.gp_chlan.Controls.Add(Me.lbl_bil_dt)
        Me.gp_chlan.Controls.Add(Me.txt_bill)
        Me.gp_chlan.Controls.Add(Me.lbl_bill)
        Me.gp_chlan.Location = New System.Drawing.Point(526, 12)
        Me.gp_chlan.Name = "gp_chlan"
        Me.gp_chlan.Size = New System.Drawing.Size(145, 77)
        Me.gp_chlan.TabIndex = 2
        Me.gp_chlan.Text = "Challan Details"
        Me.gp_chlan.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txtmsk_Date
        '
        Me.txtmsk_Date.BeepOnError = True
        Me.txtmsk_Date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_Date.Location = New System.Drawing.Point(58, 46)
        Me.txtmsk_Date.Mask = "00/00/0000"
        Me.txtmsk_Date.Name = "txtmsk_Date"
        Me.txtmsk_Date.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtmsk_Date.Size = New System.Drawing.Size(81, 22)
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
        Me.lbl_bil_dt.Location = New System.Drawing.Point(6, 49)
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
        Me.txt_bill.Size = New System.Drawing.Size(81, 22)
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
        Me.gp_entry.Location = New System.Drawing.Point(12, 93)
        Me.gp_entry.Name = "gp_entry"
        Me.gp_entry.Size = New System.Drawing.Size(684, 233)
        Me.gp_entry.TabIndex = 4
        Me.gp_entry.Text = "Sale Order [Keys: Ins - Inserts New Row | Shift + Arrows - Select multiple Rows  " & _
            "| Shift+Del - Deletes selected rows]"
        Me.gp_entry.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'flx_ETotals
        '
        Me.flx_ETotals.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_ETotals.Enabled = False
        Me.flx_ETotals.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_ETotals.Location = New System.Drawing.Point(3, 205)
        Me.flx_ETotals.Name = "flx_ETotals"
        Me.flx_ETotals.Rows.DefaultSize = 21
        Me.flx_ETotals.Size = New System.Drawing.Size(711, 20)
        Me.flx_ETotals.StyleInfo = resources.GetString("flx_ETotals.StyleInfo")
        Me.flx_ETotals.TabIndex = 2
        Me.flx_ETotals.TabStop = False
        Me.flx_ETotals.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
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
        Me.flx_Entry.Size = New System.Drawing.Size(673, 178)
        Me.flx_Entry.StyleInfo = resources.GetString("flx_Entry.StyleInfo")
        Me.flx_Entry.TabIndex = 1
        Me.flx_Entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'gp_ctrls
        '
        Me.gp_ctrls.Controls.Add(Me.BTN_BARCOD)
        Me.gp_ctrls.Controls.Add(Me.btn_Refresh)
        Me.gp_ctrls.Controls.Add(Me.btn_Print)
        Me.gp_ctrls.Controls.Add(Me.btn_Previous)
        Me.gp_ctrls.Controls.Add(Me.btn_Close)
        Me.gp_ctrls.Controls.Add(Me.btn_Next)
        Me.gp_ctrls.Controls.Add(Me.btn_Save)
        Me.gp_ctrls.Controls.Add(Me.btn_copyImage)
        Me.gp_ctrls.Location = New System.Drawing.Point(12, 453)
        Me.gp_ctrls.Name = "gp_ctrls"
        Me.gp_ctrls.Size = New System.Drawing.Size(906, 51)
        Me.gp_ctrls.TabIndex = 6
        Me.gp_ctrls.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'BTN_BARCOD
        '
        Me.BTN_BARCOD.Location = New System.Drawing.Point(123, 3)
        Me.BTN_BARCOD.Name = "BTN_BARCOD"
        Me.BTN_BARCOD.Size = New System.Drawing.Size(121, 28)
        Me.BTN_BARCOD.TabIndex = 67
        Me.BTN_BARCOD.TabStop = False
        Me.BTN_BARCOD.Text = "Barcode [Ctrl+B]"
        Me.BTN_BARCOD.UseVisualStyleBackColor = True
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
        Me.btn_Next.Size = New System.Drawing.Size(130, 28)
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
        'btn_copyImage
        '
        Me.btn_copyImage.Location = New System.Drawing.Point(3, 12)
        Me.btn_copyImage.Name = "btn_copyImage"
        Me.btn_copyImage.Size = New System.Drawing.Size(148, 28)
        Me.btn_copyImage.TabIndex = 60
        Me.btn_copyImage.TabStop = False
        Me.btn_copyImage.Text = "Copy Images [Ctrl+Ins]"
        Me.btn_copyImage.UseVisualStyleBackColor = True
        '
        'txt_GrdEditor
        '
        Me.txt_GrdEditor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_GrdEditor.Location = New System.Drawing.Point(748, 12)
        Me.txt_GrdEditor.Name = "txt_GrdEditor"
        Me.txt_GrdEditor.Size = New System.Drawing.Size(100, 22)
        Me.txt_GrdEditor.TabIndex = 44
        Me.txt_GrdEditor.Visible = False
        '
        'pnl_ItemList
        '
        Me.pnl_ItemList.Controls.Add(Me.flx_ItemList)
        Me.pnl_ItemList.Location = New System.Drawing.Point(748, 40)
        Me.pnl_ItemList.Name = "pnl_ItemList"
        Me.pnl_ItemList.Size = New System.Drawing.Size(334, 112)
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
        Me.flx_ItemList.Size = New System.Drawing.Size(334, 112)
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
        Me.gp_others.Controls.Add(Me.TXT_DELV_TO)
        Me.gp_others.Controls.Add(Me.LBL_DELV_TO)
        Me.gp_others.Controls.Add(Me.TXT_BILLPARTY)
        Me.gp_others.Controls.Add(Me.TXT_WITHPARCEL)
        Me.gp_others.Controls.Add(Me.LBL_BILLPARTY)
        Me.gp_others.Controls.Add(Me.LBL_WITHPARCEL)
        Me.gp_others.Controls.Add(Me.lbl_remark)
        Me.gp_others.Controls.Add(Me.chkbx_moving)
        Me.gp_others.Controls.Add(Me.txt_remarks)
        Me.gp_others.Location = New System.Drawing.Point(12, 388)
        Me.gp_others.Name = "gp_others"
        Me.gp_others.Size = New System.Drawing.Size(1156, 50)
        Me.gp_others.TabIndex = 5
        Me.gp_others.Text = "Others"
        Me.gp_others.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'TXT_DELV_TO
        '
        Me.TXT_DELV_TO.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DELV_TO.Location = New System.Drawing.Point(914, 21)
        Me.TXT_DELV_TO.MaxLength = 100
        Me.TXT_DELV_TO.Name = "TXT_DELV_TO"
        Me.TXT_DELV_TO.Size = New System.Drawing.Size(211, 22)
        Me.TXT_DELV_TO.TabIndex = 49
        '
        'LBL_DELV_TO
        '
        Me.LBL_DELV_TO.AutoSize = True
        Me.LBL_DELV_TO.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DELV_TO.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_DELV_TO.ForeColor = System.Drawing.Color.Black
        Me.LBL_DELV_TO.Location = New System.Drawing.Point(839, 24)
        Me.LBL_DELV_TO.Name = "LBL_DELV_TO"
        Me.LBL_DELV_TO.Size = New System.Drawing.Size(69, 14)
        Me.LBL_DELV_TO.TabIndex = 48
        Me.LBL_DELV_TO.Text = "Delivery to:"
        '
        'TXT_BILLPARTY
        '
        Me.TXT_BILLPARTY.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BILLPARTY.Location = New System.Drawing.Point(713, 21)
        Me.TXT_BILLPARTY.MaxLength = 100
        Me.TXT_BILLPARTY.Name = "TXT_BILLPARTY"
        Me.TXT_BILLPARTY.Size = New System.Drawing.Size(123, 22)
        Me.TXT_BILLPARTY.TabIndex = 4
        '
        'TXT_WITHPARCEL
        '
        Me.TXT_WITHPARCEL.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_WITHPARCEL.Location = New System.Drawing.Point(560, 21)
        Me.TXT_WITHPARCEL.MaxLength = 100
        Me.TXT_WITHPARCEL.Name = "TXT_WITHPARCEL"
        Me.TXT_WITHPARCEL.Size = New System.Drawing.Size(92, 22)
        Me.TXT_WITHPARCEL.TabIndex = 3
        '
        'LBL_BILLPARTY
        '
        Me.LBL_BILLPARTY.AutoSize = True
        Me.LBL_BILLPARTY.BackColor = System.Drawing.Color.Transparent
        Me.LBL_BILLPARTY.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_BILLPARTY.ForeColor = System.Drawing.Color.Black
        Me.LBL_BILLPARTY.Location = New System.Drawing.Point(658, 24)
        Me.LBL_BILLPARTY.Name = "LBL_BILLPARTY"
        Me.LBL_BILLPARTY.Size = New System.Drawing.Size(56, 14)
        Me.LBL_BILLPARTY.TabIndex = 47
        Me.LBL_BILLPARTY.Text = "Bill Party:"
        '
        'LBL_WITHPARCEL
        '
        Me.LBL_WITHPARCEL.AutoSize = True
        Me.LBL_WITHPARCEL.BackColor = System.Drawing.Color.Transparent
        Me.LBL_WITHPARCEL.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_WITHPARCEL.ForeColor = System.Drawing.Color.Black
        Me.LBL_WITHPARCEL.Location = New System.Drawing.Point(481, 24)
        Me.LBL_WITHPARCEL.Name = "LBL_WITHPARCEL"
        Me.LBL_WITHPARCEL.Size = New System.Drawing.Size(73, 14)
        Me.LBL_WITHPARCEL.TabIndex = 47
        Me.LBL_WITHPARCEL.Text = "With Parcel:"
        '
        'lbl_remark
        '
        Me.lbl_remark.AutoSize = True
        Me.lbl_remark.BackColor = System.Drawing.Color.Transparent
        Me.lbl_remark.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_remark.ForeColor = System.Drawing.Color.Black
        Me.lbl_remark.Location = New System.Drawing.Point(278, 24)
        Me.lbl_remark.Name = "lbl_remark"
        Me.lbl_remark.Size = New System.Drawing.Size(56, 14)
        Me.lbl_remark.TabIndex = 12
        Me.lbl_remark.Text = "Remarks:"
        '
        'chkbx_moving
        '
        Me.chkbx_moving.AutoSize = True
        Me.chkbx_moving.BackColor = System.Drawing.Color.Transparent
        Me.chkbx_moving.Location = New System.Drawing.Point(6, 23)
        Me.chkbx_moving.Name = "chkbx_moving"
        Me.chkbx_moving.Size = New System.Drawing.Size(252, 18)
        Me.chkbx_moving.TabIndex = 1
        Me.chkbx_moving.TabStop = False
        Me.chkbx_moving.Text = "&Move Vouchers of referred Party AC Only"
        Me.chkbx_moving.UseVisualStyleBackColor = False
        '
        'txt_remarks
        '
        Me.txt_remarks.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_remarks.Location = New System.Drawing.Point(335, 21)
        Me.txt_remarks.MaxLength = 400
        Me.txt_remarks.Name = "txt_remarks"
        Me.txt_remarks.Size = New System.Drawing.Size(142, 22)
        Me.txt_remarks.TabIndex = 2
        '
        'gp_rlevels
        '
        Me.gp_rlevels.Controls.Add(Me.CHK_CLR_ITMS)
        Me.gp_rlevels.Controls.Add(Me.txt_order)
        Me.gp_rlevels.Controls.Add(Me.Label2)
        Me.gp_rlevels.Controls.Add(Me.cmb_ratelvl)
        Me.gp_rlevels.Location = New System.Drawing.Point(693, 9)
        Me.gp_rlevels.Name = "gp_rlevels"
        Me.gp_rlevels.Size = New System.Drawing.Size(253, 77)
        Me.gp_rlevels.TabIndex = 3
        Me.gp_rlevels.Text = "Rate Levels"
        Me.gp_rlevels.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'CHK_CLR_ITMS
        '
        Me.CHK_CLR_ITMS.AutoSize = True
        Me.CHK_CLR_ITMS.BackColor = System.Drawing.Color.Transparent
        Me.CHK_CLR_ITMS.Location = New System.Drawing.Point(6, 51)
        Me.CHK_CLR_ITMS.Name = "CHK_CLR_ITMS"
        Me.CHK_CLR_ITMS.Size = New System.Drawing.Size(199, 18)
        Me.CHK_CLR_ITMS.TabIndex = 14
        Me.CHK_CLR_ITMS.TabStop = False
        Me.CHK_CLR_ITMS.Text = "Preserve items to ne&xt voucher"
        Me.CHK_CLR_ITMS.UseVisualStyleBackColor = False
        '
        'txt_order
        '
        Me.txt_order.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_order.Location = New System.Drawing.Point(55, 23)
        Me.txt_order.MaxLength = 29
        Me.txt_order.Name = "txt_order"
        Me.txt_order.Size = New System.Drawing.Size(65, 22)
        Me.txt_order.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(3, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 14)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "P.O:"
        '
        'cmb_ratelvl
        '
        Me.cmb_ratelvl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ratelvl.FormattingEnabled = True
        Me.cmb_ratelvl.Location = New System.Drawing.Point(122, 23)
        Me.cmb_ratelvl.Name = "cmb_ratelvl"
        Me.cmb_ratelvl.Size = New System.Drawing.Size(125, 22)
        Me.cmb_ratelvl.TabIndex = 1
        '
        'gp_despatch
        '
        Me.gp_despatch.Controls.Add(Me.rb_type)
        Me.gp_despatch.Controls.Add(Me.txt_netamt)
        Me.gp_despatch.Controls.Add(Me.lbl_netamt)
        Me.gp_despatch.Controls.Add(Me.txt_desti)
        Me.gp_despatch.Controls.Add(Me.Label15)
        Me.gp_despatch.Controls.Add(Me.cmb_haste)
        Me.gp_despatch.Controls.Add(Me.cmb_transport)
        Me.gp_despatch.Controls.Add(Me.Label3)
        Me.gp_despatch.Controls.Add(Me.Label14)
        Me.gp_despatch.Controls.Add(Me.txt_broker)
        Me.gp_despatch.Controls.Add(Me.Label1)
        Me.gp_despatch.Location = New System.Drawing.Point(12, 307)
        Me.gp_despatch.Name = "gp_despatch"
        Me.gp_despatch.Size = New System.Drawing.Size(1156, 75)
        Me.gp_despatch.TabIndex = 5
        Me.gp_despatch.Text = "Sub Details"
        Me.gp_despatch.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'rb_type
        '
        Me.rb_type.EditValue = True
        Me.rb_type.EnterMoveNextControl = True
        Me.rb_type.Location = New System.Drawing.Point(749, 46)
        Me.rb_type.Name = "rb_type"
        Me.rb_type.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rb_type.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_type.Properties.Appearance.Options.UseBackColor = True
        Me.rb_type.Properties.Appearance.Options.UseFont = True
        Me.rb_type.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rb_type.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "&None"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "WithBox"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "WithoutBox"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "ChainBag")})
        Me.rb_type.Size = New System.Drawing.Size(371, 29)
        Me.rb_type.TabIndex = 4
        '
        'txt_netamt
        '
        Appearance5.BackColor = System.Drawing.Color.DodgerBlue
        Appearance5.BackColor2 = System.Drawing.Color.LightSkyBlue
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        Appearance5.FontData.BoldAsString = "True"
        Appearance5.FontData.Name = "Tahoma"
        Appearance5.FontData.StrikeoutAsString = "False"
        Appearance5.ForeColor = System.Drawing.Color.White
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.txt_netamt.Appearance = Appearance5
        Me.txt_netamt.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_netamt.Location = New System.Drawing.Point(822, 22)
        Me.txt_netamt.Name = "txt_netamt"
        Me.txt_netamt.Size = New System.Drawing.Size(299, 22)
        Me.txt_netamt.TabIndex = 17
        Me.txt_netamt.Text = "0.00"
        '
        'lbl_netamt
        '
        Me.lbl_netamt.AutoSize = True
        Me.lbl_netamt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_netamt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_netamt.ForeColor = System.Drawing.Color.Black
        Me.lbl_netamt.Location = New System.Drawing.Point(746, 26)
        Me.lbl_netamt.Name = "lbl_netamt"
        Me.lbl_netamt.Size = New System.Drawing.Size(79, 14)
        Me.lbl_netamt.TabIndex = 16
        Me.lbl_netamt.Text = "Net Amount:"
        '
        'txt_desti
        '
        Me.txt_desti.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_desti.Location = New System.Drawing.Point(376, 47)
        Me.txt_desti.MaxLength = 50
        Me.txt_desti.Name = "txt_desti"
        Me.txt_desti.Size = New System.Drawing.Size(83, 22)
        Me.txt_desti.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(306, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 14)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "Destination:"
        '
        'cmb_haste
        '
        Me.cmb_haste.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_haste.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_haste.FormattingEnabled = True
        Me.cmb_haste.Location = New System.Drawing.Point(57, 47)
        Me.cmb_haste.Name = "cmb_haste"
        Me.cmb_haste.Size = New System.Drawing.Size(245, 22)
        Me.cmb_haste.TabIndex = 1
        '
        'cmb_transport
        '
        Me.cmb_transport.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_transport.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_transport.FormattingEnabled = True
        Me.cmb_transport.Location = New System.Drawing.Point(376, 23)
        Me.cmb_transport.Name = "cmb_transport"
        Me.cmb_transport.Size = New System.Drawing.Size(83, 22)
        Me.cmb_transport.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(6, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 14)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Haste:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(306, 26)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 14)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Transporter:"
        '
        'txt_broker
        '
        Me.txt_broker.Location = New System.Drawing.Point(57, 23)
        Me.txt_broker.Name = "txt_broker"
        Me.txt_broker.Size = New System.Drawing.Size(245, 22)
        Me.txt_broker.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 14)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Agent:"
        '
        'gp_salesman
        '
        Me.gp_salesman.Controls.Add(Me.CMB_SALESMAN)
        Me.gp_salesman.Location = New System.Drawing.Point(699, 157)
        Me.gp_salesman.Name = "gp_salesman"
        Me.gp_salesman.Size = New System.Drawing.Size(114, 77)
        Me.gp_salesman.TabIndex = 47
        Me.gp_salesman.Text = "Sales Man"
        Me.gp_salesman.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'CMB_SALESMAN
        '
        Me.CMB_SALESMAN.FormattingEnabled = True
        Me.CMB_SALESMAN.Location = New System.Drawing.Point(7, 33)
        Me.CMB_SALESMAN.Name = "CMB_SALESMAN"
        Me.CMB_SALESMAN.Size = New System.Drawing.Size(99, 22)
        Me.CMB_SALESMAN.TabIndex = 2
        '
        'UGP_CAT
        '
        Me.UGP_CAT.Controls.Add(Me.BTN_CAT_LOAD)
        Me.UGP_CAT.Controls.Add(Me.CMB_CATLOG)
        Me.UGP_CAT.Location = New System.Drawing.Point(867, 157)
        Me.UGP_CAT.Name = "UGP_CAT"
        Me.UGP_CAT.Size = New System.Drawing.Size(120, 77)
        Me.UGP_CAT.TabIndex = 49
        Me.UGP_CAT.Text = "Catalogue"
        Me.UGP_CAT.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'BTN_CAT_LOAD
        '
        Me.BTN_CAT_LOAD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CAT_LOAD.Appearance.Options.UseFont = True
        Me.BTN_CAT_LOAD.Location = New System.Drawing.Point(6, 49)
        Me.BTN_CAT_LOAD.Name = "BTN_CAT_LOAD"
        Me.BTN_CAT_LOAD.Size = New System.Drawing.Size(107, 23)
        Me.BTN_CAT_LOAD.TabIndex = 1
        Me.BTN_CAT_LOAD.Text = "Load [Ctrl+F8]"
        '
        'CMB_CATLOG
        '
        Me.CMB_CATLOG.Location = New System.Drawing.Point(6, 21)
        Me.CMB_CATLOG.Name = "CMB_CATLOG"
        Me.CMB_CATLOG.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CATLOG.Properties.Appearance.Options.UseFont = True
        Me.CMB_CATLOG.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CATLOG.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CATLOG.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CATLOG.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CATLOG.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CATLOG.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CATLOG.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CATLOG.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CATLOG.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CATLOG.Size = New System.Drawing.Size(107, 22)
        Me.CMB_CATLOG.TabIndex = 0
        '
        'GP_IMAGE
        '
        Me.GP_IMAGE.Controls.Add(Me.IMG_ITEMS)
        Me.GP_IMAGE.Location = New System.Drawing.Point(873, 52)
        Me.GP_IMAGE.Name = "GP_IMAGE"
        Me.GP_IMAGE.Size = New System.Drawing.Size(264, 240)
        Me.GP_IMAGE.TabIndex = 50
        '
        'IMG_ITEMS
        '
        Me.IMG_ITEMS.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_ITEMS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IMG_ITEMS.Location = New System.Drawing.Point(2, 2)
        Me.IMG_ITEMS.Name = "IMG_ITEMS"
        Me.IMG_ITEMS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.IMG_ITEMS.Properties.Appearance.Options.UseBackColor = True
        Me.IMG_ITEMS.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.IMG_ITEMS.Properties.ZoomAccelerationFactor = 1.0R
        Me.IMG_ITEMS.Size = New System.Drawing.Size(260, 236)
        Me.IMG_ITEMS.TabIndex = 0
        '
        'sorderform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1212, 505)
        Me.Controls.Add(Me.gp_despatch)
        Me.Controls.Add(Me.GP_IMAGE)
        Me.Controls.Add(Me.UGP_CAT)
        Me.Controls.Add(Me.gp_salesman)
        Me.Controls.Add(Me.gp_rlevels)
        Me.Controls.Add(Me.gp_others)
        Me.Controls.Add(Me.gp_entry)
        Me.Controls.Add(Me.pnl_ItemList)
        Me.Controls.Add(Me.txt_GrdEditor)
        Me.Controls.Add(Me.gp_ctrls)
        Me.Controls.Add(Me.gp_chlan)
        Me.Controls.Add(Me.gp_vhr)
        Me.Controls.Add(Me.gp_pro)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "sorderform"
        Me.ShowInTaskbar = False
        Me.Text = "sorderform"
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
        CType(Me.gp_others, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_others.ResumeLayout(False)
        Me.gp_others.PerformLayout()
        CType(Me.gp_rlevels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_rlevels.ResumeLayout(False)
        Me.gp_rlevels.PerformLayout()
        CType(Me.gp_despatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_despatch.ResumeLayout(False)
        Me.gp_despatch.PerformLayout()
        CType(Me.rb_type.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_salesman, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_salesman.ResumeLayout(False)
        CType(Me.UGP_CAT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UGP_CAT.ResumeLayout(False)
        CType(Me.CMB_CATLOG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GP_IMAGE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GP_IMAGE.ResumeLayout(False)
        CType(Me.IMG_ITEMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
