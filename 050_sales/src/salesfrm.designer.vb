Partial Class salesfrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(salesfrm))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btn_Print = New System.Windows.Forms.Button
        Me.btn_Save = New System.Windows.Forms.Button
        Me.btn_Close = New System.Windows.Forms.Button
        Me.pnl_ALGrd = New System.Windows.Forms.Panel
        Me.flx_AddLess = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.cntxtAddLessmnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mitm_InsertLast = New System.Windows.Forms.ToolStripMenuItem
        Me.mitm_Inserthere = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mitm_Removerow = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.RecalculateWithDefaultvaluesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.RefreshALDescriptionListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pnl_ALTotl = New System.Windows.Forms.Panel
        Me.flx_AlTotal = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.flx_Entry = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.cntxtMnuSrp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InsertRowAtLastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertRowAthereToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.RemoveCurrentRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearCurrentCellDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.CopyRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pnl_flxTotal = New System.Windows.Forms.Panel
        Me.flx_ETotals = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.gpBx_Head_1 = New System.Windows.Forms.GroupBox
        Me.TXT_EX_AL = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.cmbCat = New DevExpress.XtraEditors.CheckedComboBoxEdit
        Me.Label30 = New System.Windows.Forms.Label
        Me.TXT_CFORM = New System.Windows.Forms.TextBox
        Me.TXT_RML_TIME = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.TXT_TARIF = New System.Windows.Forms.TextBox
        Me.CMB_RATE_LVL = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TXT_QTY = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.TXT_PCS = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.lblCat = New System.Windows.Forms.Label
        Me.txt_encng = New C1.Win.C1Input.C1NumericEdit
        Me.lbl_excng = New System.Windows.Forms.Label
        Me.cmb_terms = New System.Windows.Forms.ComboBox
        Me.lbl_terms = New System.Windows.Forms.Label
        Me.cmb_sale_man = New System.Windows.Forms.ComboBox
        Me.lbl_sale_man = New System.Windows.Forms.Label
        Me.cmb_invtype = New System.Windows.Forms.ComboBox
        Me.lbl_invtype = New System.Windows.Forms.Label
        Me.cmb_taxtype = New System.Windows.Forms.ComboBox
        Me.lbl_taxtype = New System.Windows.Forms.Label
        Me.txtPurPrder = New System.Windows.Forms.TextBox
        Me.lbl_pOrdr = New System.Windows.Forms.Label
        Me.txtmsk_chDate = New System.Windows.Forms.MaskedTextBox
        Me.lbl_chDate = New System.Windows.Forms.Label
        Me.txt_MainAc = New System.Windows.Forms.TextBox
        Me.lbl_PurcseAc = New System.Windows.Forms.Label
        Me.txt_VucherNo = New System.Windows.Forms.TextBox
        Me.txtmsk_Date = New System.Windows.Forms.MaskedTextBox
        Me.lbl_Date = New System.Windows.Forms.Label
        Me.txt_Bill = New System.Windows.Forms.TextBox
        Me.txt_Challan = New System.Windows.Forms.TextBox
        Me.txt_Account = New System.Windows.Forms.TextBox
        Me.lbl_Voucher = New System.Windows.Forms.Label
        Me.lbl_BillNo = New System.Windows.Forms.Label
        Me.lbl_Challan = New System.Windows.Forms.Label
        Me.lbl_AcName = New System.Windows.Forms.Label
        Me.btn_Refresh = New System.Windows.Forms.Button
        Me.pnl_MainProcess = New System.Windows.Forms.Panel
        Me.lbl_ProText = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txtmsk_LRdt = New System.Windows.Forms.MaskedTextBox
        Me.txt_cop_date = New System.Windows.Forms.MaskedTextBox
        Me.hlpProvdr = New System.Windows.Forms.HelpProvider
        Me.flx_ItemList = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_Misc_Defalt = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_Misc = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_taka_Entry = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_purbills = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_subLsts = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_subl_tot = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_pur_detls = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_pur_detls_totl = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_orderitems = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.txt_cop_acc = New System.Windows.Forms.TextBox
        Me.txt_cop_mnuac = New System.Windows.Forms.TextBox
        Me.flxProSrNo = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.pnl_ItemList = New System.Windows.Forms.Panel
        Me.txt_GrdEditor = New System.Windows.Forms.TextBox
        Me.btn_Previous = New System.Windows.Forms.Button
        Me.btn_Next = New System.Windows.Forms.Button
        Me.gpBx_Entry = New System.Windows.Forms.Panel
        Me.gpBx_AddLess = New System.Windows.Forms.Panel
        Me.lbl_NetAmount = New System.Windows.Forms.Label
        Me.gbBx_Misc = New System.Windows.Forms.Panel
        Me.pnl_flxMic = New System.Windows.Forms.Panel
        Me.pnl_odr_lst = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbl_msg = New System.Windows.Forms.Label
        Me.txt_search = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_o_ok = New System.Windows.Forms.Button
        Me.btn_o_close = New System.Windows.Forms.Button
        Me.pnl_title = New System.Windows.Forms.Panel
        Me.lbl_taka = New System.Windows.Forms.Label
        Me.pnl_acinfo = New System.Windows.Forms.Panel
        Me.lbl_INF_dhara = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.lbl_intrate = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.lbl_remarks = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.lbl_phone = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lbl_trans = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lbl_tin = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lbl_pan = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.LBL_BROKER = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.LBL_CODE = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.LBL_ADDRESS = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lbl_party = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.pnl_dsg_sblst = New System.Windows.Forms.Panel
        Me.btn_ds_OK = New System.Windows.Forms.Button
        Me.btn_ds_close = New System.Windows.Forms.Button
        Me.pnl_dsub_title = New System.Windows.Forms.Panel
        Me.lbl_dlist_title = New System.Windows.Forms.Label
        Me.btn_copybill = New System.Windows.Forms.Button
        Me.tmr_dhara = New System.Windows.Forms.Timer(Me.components)
        Me.gp_pur_detls = New Infragistics.Win.Misc.UltraGroupBox
        Me.GP_ORDER = New Infragistics.Win.Misc.UltraGroupBox
        Me.lbl_order_party = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.pnl_status = New System.Windows.Forms.Panel
        Me.ll_status = New System.Windows.Forms.LinkLabel
        Me.gp_copyopt = New Infragistics.Win.Misc.UltraGroupBox
        Me.BTN_BILL_ARNGE = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.pnl_cop = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txt_cop_bill = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txt_cop_vher = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.cmb_cop_menu = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.cmb_cop_co = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.rb_cop_menu = New System.Windows.Forms.RadioButton
        Me.rb_cop_items = New System.Windows.Forms.RadioButton
        Me.btn_cop_copy = New System.Windows.Forms.Button
        Me.btn_cop_cancel = New System.Windows.Forms.Button
        Me.gpBoxProSrNo = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.btnPSOK = New System.Windows.Forms.Button
        Me.ALRT_CTRL = New DevExpress.XtraBars.Alerter.AlertControl(Me.components)
        Me.BTN_EWAY = New System.Windows.Forms.Button
        Me.btnEData = New System.Windows.Forms.Button
        Me.btnWhatApp = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.pnl_ALGrd.SuspendLayout()
        CType(Me.flx_AddLess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntxtAddLessmnu.SuspendLayout()
        Me.pnl_ALTotl.SuspendLayout()
        CType(Me.flx_AlTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntxtMnuSrp.SuspendLayout()
        Me.pnl_flxTotal.SuspendLayout()
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpBx_Head_1.SuspendLayout()
        CType(Me.cmbCat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_encng, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_MainProcess.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_Misc_Defalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_Misc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_taka_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_purbills, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_subLsts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_subl_tot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_pur_detls, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_pur_detls_totl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_orderitems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxProSrNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_ItemList.SuspendLayout()
        Me.gpBx_Entry.SuspendLayout()
        Me.gpBx_AddLess.SuspendLayout()
        Me.gbBx_Misc.SuspendLayout()
        Me.pnl_flxMic.SuspendLayout()
        Me.pnl_odr_lst.SuspendLayout()
        Me.pnl_title.SuspendLayout()
        Me.pnl_acinfo.SuspendLayout()
        Me.pnl_dsg_sblst.SuspendLayout()
        Me.pnl_dsub_title.SuspendLayout()
        CType(Me.gp_pur_detls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_pur_detls.SuspendLayout()
        CType(Me.GP_ORDER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GP_ORDER.SuspendLayout()
        Me.pnl_status.SuspendLayout()
        CType(Me.gp_copyopt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_copyopt.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_cop.SuspendLayout()
        CType(Me.gpBoxProSrNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpBoxProSrNo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Print
        '
        Me.btn_Print.Location = New System.Drawing.Point(668, 498)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(88, 28)
        Me.btn_Print.TabIndex = 6
        Me.btn_Print.Text = "&Print [Ctrl+P]"
        Me.btn_Print.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(757, 498)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(103, 28)
        Me.btn_Save.TabIndex = 5
        Me.btn_Save.Text = "&Save [Ctrl+S]"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.hlpProvdr.SetHelpNavigator(Me.btn_Close, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.btn_Close, "")
        Me.btn_Close.Location = New System.Drawing.Point(888, 498)
        Me.btn_Close.Name = "btn_Close"
        Me.hlpProvdr.SetShowHelp(Me.btn_Close, True)
        Me.btn_Close.Size = New System.Drawing.Size(88, 28)
        Me.btn_Close.TabIndex = 10
        Me.btn_Close.Text = "&Close [F9]"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'pnl_ALGrd
        '
        Me.pnl_ALGrd.Controls.Add(Me.flx_AddLess)
        Me.pnl_ALGrd.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_ALGrd.Location = New System.Drawing.Point(0, 0)
        Me.pnl_ALGrd.Name = "pnl_ALGrd"
        Me.pnl_ALGrd.Size = New System.Drawing.Size(200, 73)
        Me.pnl_ALGrd.TabIndex = 16
        '
        'flx_AddLess
        '
        Me.flx_AddLess.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_AddLess.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_AddLess.ContextMenuStrip = Me.cntxtAddLessmnu
        Me.flx_AddLess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_AddLess.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_AddLess, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_AddLess.Location = New System.Drawing.Point(0, 0)
        Me.flx_AddLess.Name = "flx_AddLess"
        Me.flx_AddLess.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_AddLess, True)
        Me.flx_AddLess.Size = New System.Drawing.Size(200, 73)
        Me.flx_AddLess.StyleInfo = resources.GetString("flx_AddLess.StyleInfo")
        Me.flx_AddLess.TabIndex = 0
        '
        'cntxtAddLessmnu
        '
        Me.cntxtAddLessmnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mitm_InsertLast, Me.mitm_Inserthere, Me.ToolStripSeparator1, Me.mitm_Removerow, Me.ToolStripMenuItem3, Me.RecalculateWithDefaultvaluesToolStripMenuItem, Me.ToolStripMenuItem4, Me.RefreshALDescriptionListToolStripMenuItem})
        Me.cntxtAddLessmnu.Name = "cntxtMnuSrp"
        Me.cntxtAddLessmnu.Size = New System.Drawing.Size(259, 132)
        '
        'mitm_InsertLast
        '
        Me.mitm_InsertLast.Image = My.Resources.Resources.table_align_columns_16x16
        Me.mitm_InsertLast.Name = "mitm_InsertLast"
        Me.mitm_InsertLast.ShortcutKeyDisplayString = ""
        Me.mitm_InsertLast.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.mitm_InsertLast.Size = New System.Drawing.Size(258, 22)
        Me.mitm_InsertLast.Text = "Insert Row at &Last"
        Me.mitm_InsertLast.ToolTipText = "Inserts a new Row as last row"
        '
        'mitm_Inserthere
        '
        Me.mitm_Inserthere.Image = My.Resources.Resources.table_align_rows_16x16
        Me.mitm_Inserthere.Name = "mitm_Inserthere"
        Me.mitm_Inserthere.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.mitm_Inserthere.Size = New System.Drawing.Size(258, 22)
        Me.mitm_Inserthere.Text = "Insert Row at &here"
        Me.mitm_Inserthere.ToolTipText = "Inserts a new Row at Current Position"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(255, 6)
        '
        'mitm_Removerow
        '
        Me.mitm_Removerow.Image = My.Resources.Resources.delete_16x16
        Me.mitm_Removerow.Name = "mitm_Removerow"
        Me.mitm_Removerow.ShortcutKeyDisplayString = ""
        Me.mitm_Removerow.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mitm_Removerow.Size = New System.Drawing.Size(258, 22)
        Me.mitm_Removerow.Text = "&Remove selected Row(s)"
        Me.mitm_Removerow.ToolTipText = "Removes selected Row(s)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(255, 6)
        '
        'RecalculateWithDefaultvaluesToolStripMenuItem
        '
        Me.RecalculateWithDefaultvaluesToolStripMenuItem.Image = My.Resources.Resources.support1__edit__16x16
        Me.RecalculateWithDefaultvaluesToolStripMenuItem.Name = "RecalculateWithDefaultvaluesToolStripMenuItem"
        Me.RecalculateWithDefaultvaluesToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.RecalculateWithDefaultvaluesToolStripMenuItem.Text = "Re-calculate with default &values"
        Me.RecalculateWithDefaultvaluesToolStripMenuItem.ToolTipText = "Recalculate Add/Less values with default"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(255, 6)
        '
        'RefreshALDescriptionListToolStripMenuItem
        '
        Me.RefreshALDescriptionListToolStripMenuItem.Image = My.Resources.Resources.refresh_16x16
        Me.RefreshALDescriptionListToolStripMenuItem.Name = "RefreshALDescriptionListToolStripMenuItem"
        Me.RefreshALDescriptionListToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RefreshALDescriptionListToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.RefreshALDescriptionListToolStripMenuItem.Text = "Re&fresh AL Description List"
        Me.RefreshALDescriptionListToolStripMenuItem.ToolTipText = "Refreshes Add/Less Description Lister"
        '
        'pnl_ALTotl
        '
        Me.pnl_ALTotl.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_ALTotl.Controls.Add(Me.flx_AlTotal)
        Me.pnl_ALTotl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_ALTotl.Location = New System.Drawing.Point(0, 79)
        Me.pnl_ALTotl.Name = "pnl_ALTotl"
        Me.pnl_ALTotl.Size = New System.Drawing.Size(200, 21)
        Me.pnl_ALTotl.TabIndex = 1
        '
        'flx_AlTotal
        '
        Me.flx_AlTotal.ColumnInfo = "10,1,0,0,0,100,Columns:7{Width:134;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.flx_AlTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_AlTotal.Enabled = False
        Me.flx_AlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpString(Me.flx_AlTotal, "")
        Me.flx_AlTotal.Location = New System.Drawing.Point(0, 0)
        Me.flx_AlTotal.Name = "flx_AlTotal"
        Me.flx_AlTotal.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_AlTotal, True)
        Me.flx_AlTotal.Size = New System.Drawing.Size(200, 21)
        Me.flx_AlTotal.StyleInfo = resources.GetString("flx_AlTotal.StyleInfo")
        Me.flx_AlTotal.TabIndex = 1
        Me.flx_AlTotal.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.flx_Entry)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(842, 178)
        Me.Panel2.TabIndex = 6
        '
        'flx_Entry
        '
        Me.flx_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Entry.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_Entry.ContextMenuStrip = Me.cntxtMnuSrp
        Me.flx_Entry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_Entry.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_Entry, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_Entry.Location = New System.Drawing.Point(0, 0)
        Me.flx_Entry.Name = "flx_Entry"
        Me.flx_Entry.Rows.DefaultSize = 20
        Me.flx_Entry.ScrollOptions = CType(8, C1.Win.C1FlexGrid.ScrollFlags)
        Me.hlpProvdr.SetShowHelp(Me.flx_Entry, True)
        Me.flx_Entry.Size = New System.Drawing.Size(842, 178)
        Me.flx_Entry.StyleInfo = resources.GetString("flx_Entry.StyleInfo")
        Me.flx_Entry.TabIndex = 0
        '
        'cntxtMnuSrp
        '
        Me.cntxtMnuSrp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertRowAtLastToolStripMenuItem, Me.InsertRowAthereToolStripMenuItem, Me.ToolStripMenuItem1, Me.RemoveCurrentRowToolStripMenuItem, Me.ClearCurrentCellDataToolStripMenuItem, Me.ToolStripMenuItem2, Me.CopyRowToolStripMenuItem, Me.PasteRowToolStripMenuItem})
        Me.cntxtMnuSrp.Name = "cntxtMnuSrp"
        Me.cntxtMnuSrp.Size = New System.Drawing.Size(259, 148)
        '
        'InsertRowAtLastToolStripMenuItem
        '
        Me.InsertRowAtLastToolStripMenuItem.Image = My.Resources.Resources.table_align_columns_16x16
        Me.InsertRowAtLastToolStripMenuItem.Name = "InsertRowAtLastToolStripMenuItem"
        Me.InsertRowAtLastToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.InsertRowAtLastToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.InsertRowAtLastToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.InsertRowAtLastToolStripMenuItem.Text = "Insert Row at &Last"
        Me.InsertRowAtLastToolStripMenuItem.ToolTipText = "Inserts a new Row as last row"
        '
        'InsertRowAthereToolStripMenuItem
        '
        Me.InsertRowAthereToolStripMenuItem.Image = My.Resources.Resources.table_align_rows_16x16
        Me.InsertRowAthereToolStripMenuItem.Name = "InsertRowAthereToolStripMenuItem"
        Me.InsertRowAthereToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.InsertRowAthereToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.InsertRowAthereToolStripMenuItem.Text = "Insert Row at &here"
        Me.InsertRowAthereToolStripMenuItem.ToolTipText = "Inserts a new Row at Current Position"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(255, 6)
        '
        'RemoveCurrentRowToolStripMenuItem
        '
        Me.RemoveCurrentRowToolStripMenuItem.Image = My.Resources.Resources.delete_16x16
        Me.RemoveCurrentRowToolStripMenuItem.Name = "RemoveCurrentRowToolStripMenuItem"
        Me.RemoveCurrentRowToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.RemoveCurrentRowToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.RemoveCurrentRowToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.RemoveCurrentRowToolStripMenuItem.Text = "&Remove selected Row(s)"
        Me.RemoveCurrentRowToolStripMenuItem.ToolTipText = "Removes selected Row(s)"
        '
        'ClearCurrentCellDataToolStripMenuItem
        '
        Me.ClearCurrentCellDataToolStripMenuItem.Image = My.Resources.Resources.table_merge_cells_16x161
        Me.ClearCurrentCellDataToolStripMenuItem.Name = "ClearCurrentCellDataToolStripMenuItem"
        Me.ClearCurrentCellDataToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.ClearCurrentCellDataToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.ClearCurrentCellDataToolStripMenuItem.Text = "Clear Current Cell &Data"
        Me.ClearCurrentCellDataToolStripMenuItem.ToolTipText = "Clears current selected Cell Data"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(255, 6)
        '
        'CopyRowToolStripMenuItem
        '
        Me.CopyRowToolStripMenuItem.Image = My.Resources.Resources.comment1__edit__16x161
        Me.CopyRowToolStripMenuItem.Name = "CopyRowToolStripMenuItem"
        Me.CopyRowToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.CopyRowToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.CopyRowToolStripMenuItem.Text = "&Copy Row"
        Me.CopyRowToolStripMenuItem.ToolTipText = "Copies selected Row data"
        '
        'PasteRowToolStripMenuItem
        '
        Me.PasteRowToolStripMenuItem.Image = My.Resources.Resources.comment1__add__16x16
        Me.PasteRowToolStripMenuItem.Name = "PasteRowToolStripMenuItem"
        Me.PasteRowToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteRowToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.PasteRowToolStripMenuItem.Text = "&Paste Row"
        Me.PasteRowToolStripMenuItem.ToolTipText = "Pastes a copied Row data"
        '
        'pnl_flxTotal
        '
        Me.pnl_flxTotal.Controls.Add(Me.flx_ETotals)
        Me.pnl_flxTotal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_flxTotal.Location = New System.Drawing.Point(0, 177)
        Me.pnl_flxTotal.Name = "pnl_flxTotal"
        Me.pnl_flxTotal.Size = New System.Drawing.Size(842, 22)
        Me.pnl_flxTotal.TabIndex = 4
        '
        'flx_ETotals
        '
        Me.flx_ETotals.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_ETotals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_ETotals.Enabled = False
        Me.flx_ETotals.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_ETotals.Location = New System.Drawing.Point(0, 0)
        Me.flx_ETotals.Name = "flx_ETotals"
        Me.flx_ETotals.Rows.DefaultSize = 20
        Me.flx_ETotals.Size = New System.Drawing.Size(842, 22)
        Me.flx_ETotals.StyleInfo = resources.GetString("flx_ETotals.StyleInfo")
        Me.flx_ETotals.TabIndex = 1
        Me.flx_ETotals.TabStop = False
        '
        'gpBx_Head_1
        '
        Me.gpBx_Head_1.Controls.Add(Me.TXT_EX_AL)
        Me.gpBx_Head_1.Controls.Add(Me.Label31)
        Me.gpBx_Head_1.Controls.Add(Me.cmbCat)
        Me.gpBx_Head_1.Controls.Add(Me.Label30)
        Me.gpBx_Head_1.Controls.Add(Me.TXT_CFORM)
        Me.gpBx_Head_1.Controls.Add(Me.TXT_RML_TIME)
        Me.gpBx_Head_1.Controls.Add(Me.Label29)
        Me.gpBx_Head_1.Controls.Add(Me.Label28)
        Me.gpBx_Head_1.Controls.Add(Me.TXT_TARIF)
        Me.gpBx_Head_1.Controls.Add(Me.CMB_RATE_LVL)
        Me.gpBx_Head_1.Controls.Add(Me.Label27)
        Me.gpBx_Head_1.Controls.Add(Me.TXT_QTY)
        Me.gpBx_Head_1.Controls.Add(Me.Label26)
        Me.gpBx_Head_1.Controls.Add(Me.TXT_PCS)
        Me.gpBx_Head_1.Controls.Add(Me.Label24)
        Me.gpBx_Head_1.Controls.Add(Me.lblCat)
        Me.gpBx_Head_1.Controls.Add(Me.txt_encng)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_excng)
        Me.gpBx_Head_1.Controls.Add(Me.cmb_terms)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_terms)
        Me.gpBx_Head_1.Controls.Add(Me.cmb_sale_man)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_sale_man)
        Me.gpBx_Head_1.Controls.Add(Me.cmb_invtype)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_invtype)
        Me.gpBx_Head_1.Controls.Add(Me.cmb_taxtype)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_taxtype)
        Me.gpBx_Head_1.Controls.Add(Me.txtPurPrder)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_pOrdr)
        Me.gpBx_Head_1.Controls.Add(Me.txtmsk_chDate)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_chDate)
        Me.gpBx_Head_1.Controls.Add(Me.txt_MainAc)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_PurcseAc)
        Me.gpBx_Head_1.Controls.Add(Me.txt_VucherNo)
        Me.gpBx_Head_1.Controls.Add(Me.txtmsk_Date)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_Date)
        Me.gpBx_Head_1.Controls.Add(Me.txt_Bill)
        Me.gpBx_Head_1.Controls.Add(Me.txt_Challan)
        Me.gpBx_Head_1.Controls.Add(Me.txt_Account)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_Voucher)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_BillNo)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_Challan)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_AcName)
        Me.gpBx_Head_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpBx_Head_1.Location = New System.Drawing.Point(12, 3)
        Me.gpBx_Head_1.Name = "gpBx_Head_1"
        Me.gpBx_Head_1.Size = New System.Drawing.Size(1131, 93)
        Me.gpBx_Head_1.TabIndex = 0
        Me.gpBx_Head_1.TabStop = False
        Me.gpBx_Head_1.Text = "Bill Info [Shift+F12 - Item with this Party | Ctrl+Shift+F12 Item with all parties" & _
            "]"
        '
        'TXT_EX_AL
        '
        Me.TXT_EX_AL.BackColor = System.Drawing.Color.White
        Me.TXT_EX_AL.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_EX_AL.ForeColor = System.Drawing.Color.Red
        Me.TXT_EX_AL.Location = New System.Drawing.Point(1103, 64)
        Me.TXT_EX_AL.MaxLength = 10
        Me.TXT_EX_AL.Name = "TXT_EX_AL"
        Me.TXT_EX_AL.ReadOnly = True
        Me.TXT_EX_AL.Size = New System.Drawing.Size(59, 21)
        Me.TXT_EX_AL.TabIndex = 59
        Me.TXT_EX_AL.TabStop = False
        Me.TXT_EX_AL.Text = "0.00"
        Me.TXT_EX_AL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(1057, 67)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(43, 13)
        Me.Label31.TabIndex = 58
        Me.Label31.Text = "EX.A/L:"
        '
        'cmbCat
        '
        Me.cmbCat.Location = New System.Drawing.Point(1072, 38)
        Me.cmbCat.Name = "cmbCat"
        Me.cmbCat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCat.Properties.IncrementalSearch = True
        Me.cmbCat.Size = New System.Drawing.Size(100, 20)
        Me.cmbCat.TabIndex = 56
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(690, 70)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(66, 13)
        Me.Label30.TabIndex = 55
        Me.Label30.Text = "C/E1 FORM:"
        '
        'TXT_CFORM
        '
        Me.TXT_CFORM.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CFORM.Location = New System.Drawing.Point(757, 66)
        Me.TXT_CFORM.MaxLength = 15
        Me.TXT_CFORM.Name = "TXT_CFORM"
        Me.TXT_CFORM.Size = New System.Drawing.Size(84, 21)
        Me.TXT_CFORM.TabIndex = 54
        '
        'TXT_RML_TIME
        '
        Me.TXT_RML_TIME.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RML_TIME.Location = New System.Drawing.Point(610, 67)
        Me.TXT_RML_TIME.MaxLength = 15
        Me.TXT_RML_TIME.Name = "TXT_RML_TIME"
        Me.TXT_RML_TIME.Size = New System.Drawing.Size(77, 21)
        Me.TXT_RML_TIME.TabIndex = 53
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(533, 70)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 13)
        Me.Label29.TabIndex = 52
        Me.Label29.Text = "Removal Time:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(359, 70)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(53, 13)
        Me.Label28.TabIndex = 51
        Me.Label28.Text = "Tarif No.:"
        '
        'TXT_TARIF
        '
        Me.TXT_TARIF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_TARIF.Location = New System.Drawing.Point(418, 67)
        Me.TXT_TARIF.MaxLength = 60
        Me.TXT_TARIF.Name = "TXT_TARIF"
        Me.TXT_TARIF.Size = New System.Drawing.Size(109, 21)
        Me.TXT_TARIF.TabIndex = 9
        '
        'CMB_RATE_LVL
        '
        Me.CMB_RATE_LVL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RATE_LVL.FormattingEnabled = True
        Me.CMB_RATE_LVL.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.CMB_RATE_LVL.Location = New System.Drawing.Point(297, 67)
        Me.CMB_RATE_LVL.MaxLength = 20
        Me.CMB_RATE_LVL.Name = "CMB_RATE_LVL"
        Me.CMB_RATE_LVL.Size = New System.Drawing.Size(52, 21)
        Me.CMB_RATE_LVL.TabIndex = 49
        Me.CMB_RATE_LVL.TabStop = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(235, 70)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(62, 13)
        Me.Label27.TabIndex = 48
        Me.Label27.Text = "Rate Level:"
        '
        'TXT_QTY
        '
        Me.TXT_QTY.BackColor = System.Drawing.Color.White
        Me.TXT_QTY.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_QTY.ForeColor = System.Drawing.Color.Red
        Me.TXT_QTY.Location = New System.Drawing.Point(181, 67)
        Me.TXT_QTY.MaxLength = 10
        Me.TXT_QTY.Name = "TXT_QTY"
        Me.TXT_QTY.Size = New System.Drawing.Size(48, 21)
        Me.TXT_QTY.TabIndex = 47
        Me.TXT_QTY.TabStop = False
        Me.TXT_QTY.Text = "0.00"
        Me.TXT_QTY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(146, 70)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(29, 13)
        Me.Label26.TabIndex = 46
        Me.Label26.Text = "Qty:"
        '
        'TXT_PCS
        '
        Me.TXT_PCS.BackColor = System.Drawing.Color.White
        Me.TXT_PCS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PCS.ForeColor = System.Drawing.Color.Red
        Me.TXT_PCS.Location = New System.Drawing.Point(107, 66)
        Me.TXT_PCS.MaxLength = 10
        Me.TXT_PCS.Name = "TXT_PCS"
        Me.TXT_PCS.Size = New System.Drawing.Size(33, 21)
        Me.TXT_PCS.TabIndex = 45
        Me.TXT_PCS.TabStop = False
        Me.TXT_PCS.Text = "0"
        Me.TXT_PCS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(8, 70)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(41, 13)
        Me.Label24.TabIndex = 44
        Me.Label24.Text = "Pieces:"
        '
        'lblCat
        '
        Me.lblCat.AutoSize = True
        Me.lblCat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCat.Location = New System.Drawing.Point(999, 42)
        Me.lblCat.Name = "lblCat"
        Me.lblCat.Size = New System.Drawing.Size(60, 13)
        Me.lblCat.TabIndex = 43
        Me.lblCat.Text = "Catalogue:"
        Me.lblCat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_encng
        '
        Me.txt_encng.BackColor = System.Drawing.Color.SeaShell
        Me.txt_encng.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_encng.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_encng.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txt_encng.Location = New System.Drawing.Point(527, 18)
        Me.txt_encng.Name = "txt_encng"
        Me.txt_encng.Size = New System.Drawing.Size(109, 19)
        Me.txt_encng.TabIndex = 7
        Me.txt_encng.Tag = Nothing
        Me.txt_encng.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_encng.Value = CType(0, Decimal)
        Me.txt_encng.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'lbl_excng
        '
        Me.lbl_excng.AutoSize = True
        Me.lbl_excng.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_excng.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbl_excng.Location = New System.Drawing.Point(672, 28)
        Me.lbl_excng.Name = "lbl_excng"
        Me.lbl_excng.Size = New System.Drawing.Size(28, 14)
        Me.lbl_excng.TabIndex = 39
        Me.lbl_excng.Text = "CR:"
        '
        'cmb_terms
        '
        Me.cmb_terms.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_terms.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_terms.FormattingEnabled = True
        Me.cmb_terms.Location = New System.Drawing.Point(337, 45)
        Me.cmb_terms.MaxLength = 30
        Me.cmb_terms.Name = "cmb_terms"
        Me.cmb_terms.Size = New System.Drawing.Size(121, 21)
        Me.cmb_terms.TabIndex = 36
        '
        'lbl_terms
        '
        Me.lbl_terms.AutoSize = True
        Me.lbl_terms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_terms.Location = New System.Drawing.Point(275, 53)
        Me.lbl_terms.Name = "lbl_terms"
        Me.lbl_terms.Size = New System.Drawing.Size(35, 13)
        Me.lbl_terms.TabIndex = 38
        Me.lbl_terms.Text = "Term:"
        Me.lbl_terms.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_sale_man
        '
        Me.cmb_sale_man.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_sale_man.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_sale_man.FormattingEnabled = True
        Me.cmb_sale_man.Location = New System.Drawing.Point(339, 20)
        Me.cmb_sale_man.MaxLength = 20
        Me.cmb_sale_man.Name = "cmb_sale_man"
        Me.cmb_sale_man.Size = New System.Drawing.Size(119, 21)
        Me.cmb_sale_man.TabIndex = 35
        '
        'lbl_sale_man
        '
        Me.lbl_sale_man.AutoSize = True
        Me.lbl_sale_man.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_sale_man.Location = New System.Drawing.Point(275, 26)
        Me.lbl_sale_man.Name = "lbl_sale_man"
        Me.lbl_sale_man.Size = New System.Drawing.Size(59, 13)
        Me.lbl_sale_man.TabIndex = 37
        Me.lbl_sale_man.Text = "Sales Man:"
        Me.lbl_sale_man.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_invtype
        '
        Me.cmb_invtype.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_invtype.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_invtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_invtype.FormattingEnabled = True
        Me.cmb_invtype.Items.AddRange(New Object() {"Regular B2B", "Deemed Exp", "SEZ supplies with payment", "SEZ supplies without payment", "Intra-State supplies attracting IGST", "Regular", "Export with payment", "Export without payment"})
        Me.cmb_invtype.Location = New System.Drawing.Point(904, 67)
        Me.cmb_invtype.MaxLength = 20
        Me.cmb_invtype.Name = "cmb_invtype"
        Me.cmb_invtype.Size = New System.Drawing.Size(172, 21)
        Me.cmb_invtype.TabIndex = 50
        '
        'lbl_invtype
        '
        Me.lbl_invtype.AutoSize = True
        Me.lbl_invtype.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_invtype.Location = New System.Drawing.Point(844, 70)
        Me.lbl_invtype.Name = "lbl_invtype"
        Me.lbl_invtype.Size = New System.Drawing.Size(58, 13)
        Me.lbl_invtype.TabIndex = 30
        Me.lbl_invtype.Text = "Inv. Type:"
        Me.lbl_invtype.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_taxtype
        '
        Me.cmb_taxtype.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_taxtype.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_taxtype.FormattingEnabled = True
        Me.cmb_taxtype.Location = New System.Drawing.Point(875, 11)
        Me.cmb_taxtype.MaxLength = 5
        Me.cmb_taxtype.Name = "cmb_taxtype"
        Me.cmb_taxtype.Size = New System.Drawing.Size(119, 21)
        Me.cmb_taxtype.TabIndex = 8
        '
        'lbl_taxtype
        '
        Me.lbl_taxtype.AutoSize = True
        Me.lbl_taxtype.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_taxtype.Location = New System.Drawing.Point(811, 17)
        Me.lbl_taxtype.Name = "lbl_taxtype"
        Me.lbl_taxtype.Size = New System.Drawing.Size(56, 13)
        Me.lbl_taxtype.TabIndex = 29
        Me.lbl_taxtype.Text = "Tax Type:"
        Me.lbl_taxtype.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPurPrder
        '
        Me.txtPurPrder.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPurPrder.Location = New System.Drawing.Point(732, 38)
        Me.txtPurPrder.MaxLength = 29
        Me.txtPurPrder.Name = "txtPurPrder"
        Me.txtPurPrder.Size = New System.Drawing.Size(109, 21)
        Me.txtPurPrder.TabIndex = 7
        '
        'lbl_pOrdr
        '
        Me.lbl_pOrdr.AutoSize = True
        Me.lbl_pOrdr.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pOrdr.ForeColor = System.Drawing.Color.Black
        Me.lbl_pOrdr.Location = New System.Drawing.Point(703, 41)
        Me.lbl_pOrdr.Name = "lbl_pOrdr"
        Me.lbl_pOrdr.Size = New System.Drawing.Size(39, 13)
        Me.lbl_pOrdr.TabIndex = 28
        Me.lbl_pOrdr.Text = "Order:"
        '
        'txtmsk_chDate
        '
        Me.txtmsk_chDate.BeepOnError = True
        Me.hlpProvdr.SetHelpNavigator(Me.txtmsk_chDate, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txtmsk_chDate, "Press Ctrl+Enter to View Calendar")
        Me.ErrProvdr.SetIconPadding(Me.txtmsk_chDate, 4)
        Me.txtmsk_chDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_chDate.Location = New System.Drawing.Point(580, 44)
        Me.txtmsk_chDate.Mask = "00/00/0000"
        Me.txtmsk_chDate.Name = "txtmsk_chDate"
        Me.txtmsk_chDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.hlpProvdr.SetShowHelp(Me.txtmsk_chDate, True)
        Me.txtmsk_chDate.Size = New System.Drawing.Size(94, 21)
        Me.txtmsk_chDate.TabIndex = 6
        Me.txtmsk_chDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_chDate.ValidatingType = GetType(Date)
        '
        'lbl_chDate
        '
        Me.lbl_chDate.AutoSize = True
        Me.lbl_chDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_chDate.ForeColor = System.Drawing.Color.Black
        Me.lbl_chDate.Location = New System.Drawing.Point(540, 47)
        Me.lbl_chDate.Name = "lbl_chDate"
        Me.lbl_chDate.Size = New System.Drawing.Size(34, 13)
        Me.lbl_chDate.TabIndex = 26
        Me.lbl_chDate.Text = "Date:"
        '
        'txt_MainAc
        '
        Me.txt_MainAc.BackColor = System.Drawing.Color.White
        Me.txt_MainAc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpString(Me.txt_MainAc, "")
        Me.txt_MainAc.Location = New System.Drawing.Point(107, 20)
        Me.txt_MainAc.MaxLength = 40
        Me.txt_MainAc.Name = "txt_MainAc"
        Me.txt_MainAc.ReadOnly = True
        Me.hlpProvdr.SetShowHelp(Me.txt_MainAc, True)
        Me.txt_MainAc.Size = New System.Drawing.Size(226, 21)
        Me.txt_MainAc.TabIndex = 0
        '
        'lbl_PurcseAc
        '
        Me.lbl_PurcseAc.AutoSize = True
        Me.lbl_PurcseAc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PurcseAc.ForeColor = System.Drawing.Color.Black
        Me.lbl_PurcseAc.Location = New System.Drawing.Point(8, 23)
        Me.lbl_PurcseAc.Name = "lbl_PurcseAc"
        Me.lbl_PurcseAc.Size = New System.Drawing.Size(73, 13)
        Me.lbl_PurcseAc.TabIndex = 10
        Me.lbl_PurcseAc.Text = "Sale Account:"
        '
        'txt_VucherNo
        '
        Me.txt_VucherNo.BackColor = System.Drawing.Color.White
        Me.txt_VucherNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VucherNo.ForeColor = System.Drawing.Color.Red
        Me.txt_VucherNo.Location = New System.Drawing.Point(427, 20)
        Me.txt_VucherNo.MaxLength = 8
        Me.txt_VucherNo.Name = "txt_VucherNo"
        Me.txt_VucherNo.Size = New System.Drawing.Size(94, 21)
        Me.txt_VucherNo.TabIndex = 2
        Me.txt_VucherNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtmsk_Date
        '
        Me.txtmsk_Date.BeepOnError = True
        Me.hlpProvdr.SetHelpNavigator(Me.txtmsk_Date, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txtmsk_Date, "Press Ctrl+Enter to View Calendar")
        Me.ErrProvdr.SetIconPadding(Me.txtmsk_Date, 4)
        Me.txtmsk_Date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_Date.Location = New System.Drawing.Point(717, 10)
        Me.txtmsk_Date.Mask = "00/00/0000"
        Me.txtmsk_Date.Name = "txtmsk_Date"
        Me.txtmsk_Date.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.hlpProvdr.SetShowHelp(Me.txtmsk_Date, True)
        Me.txtmsk_Date.Size = New System.Drawing.Size(109, 21)
        Me.txtmsk_Date.TabIndex = 4
        Me.txtmsk_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_Date.ValidatingType = GetType(Date)
        '
        'lbl_Date
        '
        Me.lbl_Date.AutoSize = True
        Me.lbl_Date.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Date.ForeColor = System.Drawing.Color.Black
        Me.lbl_Date.Location = New System.Drawing.Point(677, 13)
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Date.TabIndex = 8
        Me.lbl_Date.Text = "Date:"
        '
        'txt_Bill
        '
        Me.txt_Bill.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Bill.Location = New System.Drawing.Point(568, 15)
        Me.txt_Bill.MaxLength = 20
        Me.txt_Bill.Name = "txt_Bill"
        Me.txt_Bill.Size = New System.Drawing.Size(94, 21)
        Me.txt_Bill.TabIndex = 3
        '
        'txt_Challan
        '
        Me.txt_Challan.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Challan.Location = New System.Drawing.Point(421, 44)
        Me.txt_Challan.MaxLength = 20
        Me.txt_Challan.Name = "txt_Challan"
        Me.txt_Challan.Size = New System.Drawing.Size(94, 21)
        Me.txt_Challan.TabIndex = 5
        '
        'txt_Account
        '
        Me.txt_Account.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_Account, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_Account, "Press F5 to refresh Account List")
        Me.txt_Account.Location = New System.Drawing.Point(107, 43)
        Me.txt_Account.MaxLength = 40
        Me.txt_Account.Name = "txt_Account"
        Me.hlpProvdr.SetShowHelp(Me.txt_Account, True)
        Me.txt_Account.Size = New System.Drawing.Size(226, 21)
        Me.txt_Account.TabIndex = 1
        '
        'lbl_Voucher
        '
        Me.lbl_Voucher.AutoSize = True
        Me.lbl_Voucher.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Voucher.ForeColor = System.Drawing.Color.Black
        Me.lbl_Voucher.Location = New System.Drawing.Point(351, 23)
        Me.lbl_Voucher.Name = "lbl_Voucher"
        Me.lbl_Voucher.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Voucher.TabIndex = 2
        Me.lbl_Voucher.Text = "Voucher No.:"
        '
        'lbl_BillNo
        '
        Me.lbl_BillNo.AutoSize = True
        Me.lbl_BillNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_BillNo.ForeColor = System.Drawing.Color.Black
        Me.lbl_BillNo.Location = New System.Drawing.Point(539, 18)
        Me.lbl_BillNo.Name = "lbl_BillNo"
        Me.lbl_BillNo.Size = New System.Drawing.Size(23, 13)
        Me.lbl_BillNo.TabIndex = 4
        Me.lbl_BillNo.Text = "Bill:"
        '
        'lbl_Challan
        '
        Me.lbl_Challan.AutoSize = True
        Me.lbl_Challan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Challan.ForeColor = System.Drawing.Color.Black
        Me.lbl_Challan.Location = New System.Drawing.Point(372, 47)
        Me.lbl_Challan.Name = "lbl_Challan"
        Me.lbl_Challan.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Challan.TabIndex = 6
        Me.lbl_Challan.Text = "Challan:"
        '
        'lbl_AcName
        '
        Me.lbl_AcName.AutoSize = True
        Me.lbl_AcName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AcName.ForeColor = System.Drawing.Color.Black
        Me.lbl_AcName.Location = New System.Drawing.Point(8, 46)
        Me.lbl_AcName.Name = "lbl_AcName"
        Me.lbl_AcName.Size = New System.Drawing.Size(79, 13)
        Me.lbl_AcName.TabIndex = 0
        Me.lbl_AcName.Text = "Party Account:"
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Location = New System.Drawing.Point(573, 498)
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(88, 28)
        Me.btn_Refresh.TabIndex = 7
        Me.btn_Refresh.TabStop = False
        Me.btn_Refresh.Text = "Re&fresh [F5]"
        Me.btn_Refresh.UseVisualStyleBackColor = True
        '
        'pnl_MainProcess
        '
        Me.pnl_MainProcess.Controls.Add(Me.lbl_ProText)
        Me.pnl_MainProcess.Controls.Add(Me.PictureBox2)
        Me.pnl_MainProcess.Location = New System.Drawing.Point(4, 452)
        Me.pnl_MainProcess.Name = "pnl_MainProcess"
        Me.pnl_MainProcess.Size = New System.Drawing.Size(246, 34)
        Me.pnl_MainProcess.TabIndex = 40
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
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        Me.ErrProvdr.RightToLeft = True
        '
        'txtmsk_LRdt
        '
        Me.txtmsk_LRdt.BeepOnError = True
        Me.hlpProvdr.SetHelpString(Me.txtmsk_LRdt, "")
        Me.ErrProvdr.SetIconPadding(Me.txtmsk_LRdt, 4)
        Me.txtmsk_LRdt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_LRdt.Location = New System.Drawing.Point(12, 425)
        Me.txtmsk_LRdt.Mask = "00/00/0000"
        Me.txtmsk_LRdt.Name = "txtmsk_LRdt"
        Me.txtmsk_LRdt.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.hlpProvdr.SetShowHelp(Me.txtmsk_LRdt, True)
        Me.txtmsk_LRdt.Size = New System.Drawing.Size(94, 21)
        Me.txtmsk_LRdt.TabIndex = 61
        Me.txtmsk_LRdt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_LRdt.ValidatingType = GetType(Date)
        Me.txtmsk_LRdt.Visible = False
        '
        'txt_cop_date
        '
        Me.txt_cop_date.BackColor = System.Drawing.Color.White
        Me.txt_cop_date.BeepOnError = True
        Me.txt_cop_date.ForeColor = System.Drawing.Color.Red
        Me.hlpProvdr.SetHelpNavigator(Me.txt_cop_date, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_cop_date, "")
        Me.ErrProvdr.SetIconPadding(Me.txt_cop_date, 4)
        Me.txt_cop_date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_cop_date.Location = New System.Drawing.Point(339, 104)
        Me.txt_cop_date.Mask = "00/00/0000"
        Me.txt_cop_date.Name = "txt_cop_date"
        Me.txt_cop_date.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txt_cop_date.ReadOnly = True
        Me.hlpProvdr.SetShowHelp(Me.txt_cop_date, True)
        Me.txt_cop_date.Size = New System.Drawing.Size(90, 22)
        Me.txt_cop_date.TabIndex = 6
        Me.txt_cop_date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_cop_date.ValidatingType = GetType(Date)
        '
        'flx_ItemList
        '
        Me.flx_ItemList.AllowEditing = False
        Me.flx_ItemList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_ItemList.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_ItemList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_ItemList.Enabled = False
        Me.flx_ItemList.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_ItemList, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.flx_ItemList, "Press F3 to go Filter Row. Press Enter in Filter Row to Filter Data with Filter St" & _
                "ring. Press Enter in a Data Row to select that Account. Press Esc to cancel.")
        Me.flx_ItemList.Location = New System.Drawing.Point(0, 0)
        Me.flx_ItemList.Name = "flx_ItemList"
        Me.flx_ItemList.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_ItemList, True)
        Me.flx_ItemList.Size = New System.Drawing.Size(480, 112)
        Me.flx_ItemList.StyleInfo = resources.GetString("flx_ItemList.StyleInfo")
        Me.flx_ItemList.TabIndex = 0
        Me.flx_ItemList.TabStop = False
        Me.flx_ItemList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System
        '
        'flx_Misc_Defalt
        '
        Me.flx_Misc_Defalt.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Misc_Defalt.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_Misc_Defalt.ContextMenuStrip = Me.cntxtAddLessmnu
        Me.flx_Misc_Defalt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_Misc_Defalt.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_Misc_Defalt, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_Misc_Defalt.Location = New System.Drawing.Point(0, 0)
        Me.flx_Misc_Defalt.Name = "flx_Misc_Defalt"
        Me.flx_Misc_Defalt.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_Misc_Defalt, True)
        Me.flx_Misc_Defalt.Size = New System.Drawing.Size(200, 100)
        Me.flx_Misc_Defalt.StyleInfo = resources.GetString("flx_Misc_Defalt.StyleInfo")
        Me.flx_Misc_Defalt.TabIndex = 0
        '
        'flx_Misc
        '
        Me.flx_Misc.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Misc.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_Misc.ContextMenuStrip = Me.cntxtAddLessmnu
        Me.flx_Misc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_Misc.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_Misc, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_Misc.Location = New System.Drawing.Point(0, 0)
        Me.flx_Misc.Name = "flx_Misc"
        Me.flx_Misc.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_Misc, True)
        Me.flx_Misc.Size = New System.Drawing.Size(200, 100)
        Me.flx_Misc.StyleInfo = resources.GetString("flx_Misc.StyleInfo")
        Me.flx_Misc.TabIndex = 0
        '
        'flx_taka_Entry
        '
        Me.flx_taka_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_taka_Entry.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_taka_Entry.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_taka_Entry.ForeColor = System.Drawing.Color.Black
        Me.hlpProvdr.SetHelpNavigator(Me.flx_taka_Entry, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_taka_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_taka_Entry.Location = New System.Drawing.Point(0, 192)
        Me.flx_taka_Entry.Name = "flx_taka_Entry"
        Me.flx_taka_Entry.Rows.Count = 0
        Me.flx_taka_Entry.Rows.DefaultSize = 20
        Me.flx_taka_Entry.Rows.Fixed = 0
        Me.flx_taka_Entry.ScrollOptions = CType(8, C1.Win.C1FlexGrid.ScrollFlags)
        Me.flx_taka_Entry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_taka_Entry.ShowCellLabels = True
        Me.flx_taka_Entry.ShowCursor = True
        Me.hlpProvdr.SetShowHelp(Me.flx_taka_Entry, False)
        Me.flx_taka_Entry.Size = New System.Drawing.Size(406, 184)
        Me.flx_taka_Entry.StyleInfo = resources.GetString("flx_taka_Entry.StyleInfo")
        Me.flx_taka_Entry.TabIndex = 2
        Me.flx_taka_Entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_purbills
        '
        Me.flx_purbills.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_purbills.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_purbills.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_purbills.ForeColor = System.Drawing.Color.Black
        Me.hlpProvdr.SetHelpNavigator(Me.flx_purbills, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_purbills.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_purbills.Location = New System.Drawing.Point(0, 52)
        Me.flx_purbills.Name = "flx_purbills"
        Me.flx_purbills.Rows.Count = 0
        Me.flx_purbills.Rows.DefaultSize = 20
        Me.flx_purbills.Rows.Fixed = 0
        Me.flx_purbills.ScrollOptions = CType(8, C1.Win.C1FlexGrid.ScrollFlags)
        Me.flx_purbills.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_purbills.ShowCellLabels = True
        Me.flx_purbills.ShowCursor = True
        Me.hlpProvdr.SetShowHelp(Me.flx_purbills, False)
        Me.flx_purbills.Size = New System.Drawing.Size(406, 137)
        Me.flx_purbills.StyleInfo = resources.GetString("flx_purbills.StyleInfo")
        Me.flx_purbills.TabIndex = 1
        Me.flx_purbills.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_subLsts
        '
        Me.flx_subLsts.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_subLsts.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_subLsts.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_subLsts.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_subLsts, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_subLsts.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_subLsts.Location = New System.Drawing.Point(2, 24)
        Me.flx_subLsts.Name = "flx_subLsts"
        Me.flx_subLsts.Rows.DefaultSize = 20
        Me.flx_subLsts.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.hlpProvdr.SetShowHelp(Me.flx_subLsts, False)
        Me.flx_subLsts.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_subLsts.Size = New System.Drawing.Size(315, 139)
        Me.flx_subLsts.StyleInfo = resources.GetString("flx_subLsts.StyleInfo")
        Me.flx_subLsts.TabIndex = 4
        Me.flx_subLsts.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flx_subl_tot
        '
        Me.flx_subl_tot.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_subl_tot.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_subl_tot.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_subl_tot.ContextMenuStrip = Me.cntxtAddLessmnu
        Me.flx_subl_tot.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_subl_tot, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_subl_tot.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_subl_tot.Location = New System.Drawing.Point(2, 165)
        Me.flx_subl_tot.Name = "flx_subl_tot"
        Me.flx_subl_tot.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_subl_tot, False)
        Me.flx_subl_tot.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_subl_tot.Size = New System.Drawing.Size(315, 20)
        Me.flx_subl_tot.StyleInfo = resources.GetString("flx_subl_tot.StyleInfo")
        Me.flx_subl_tot.TabIndex = 59
        Me.flx_subl_tot.TabStop = False
        Me.flx_subl_tot.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flx_pur_detls
        '
        Me.flx_pur_detls.AllowEditing = False
        Me.flx_pur_detls.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_pur_detls.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_pur_detls.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_pur_detls.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_pur_detls, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_pur_detls.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_pur_detls.Location = New System.Drawing.Point(23, 5)
        Me.flx_pur_detls.Name = "flx_pur_detls"
        Me.flx_pur_detls.Rows.DefaultSize = 21
        Me.flx_pur_detls.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_pur_detls.ShowCellLabels = True
        Me.flx_pur_detls.ShowCursor = True
        Me.hlpProvdr.SetShowHelp(Me.flx_pur_detls, False)
        Me.flx_pur_detls.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_pur_detls.Size = New System.Drawing.Size(427, 182)
        Me.flx_pur_detls.StyleInfo = resources.GetString("flx_pur_detls.StyleInfo")
        Me.flx_pur_detls.TabIndex = 5
        Me.flx_pur_detls.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_pur_detls_totl
        '
        Me.flx_pur_detls_totl.AllowEditing = False
        Me.flx_pur_detls_totl.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_pur_detls_totl.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_pur_detls_totl.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_pur_detls_totl.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_pur_detls_totl, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_pur_detls_totl.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_pur_detls_totl.Location = New System.Drawing.Point(23, 188)
        Me.flx_pur_detls_totl.Name = "flx_pur_detls_totl"
        Me.flx_pur_detls_totl.Rows.DefaultSize = 21
        Me.flx_pur_detls_totl.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_pur_detls_totl.ShowCellLabels = True
        Me.flx_pur_detls_totl.ShowCursor = True
        Me.hlpProvdr.SetShowHelp(Me.flx_pur_detls_totl, False)
        Me.flx_pur_detls_totl.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_pur_detls_totl.Size = New System.Drawing.Size(427, 22)
        Me.flx_pur_detls_totl.StyleInfo = resources.GetString("flx_pur_detls_totl.StyleInfo")
        Me.flx_pur_detls_totl.TabIndex = 7
        Me.flx_pur_detls_totl.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_orderitems
        '
        Me.flx_orderitems.AllowEditing = False
        Me.flx_orderitems.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_orderitems.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_orderitems.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_orderitems.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_orderitems, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_orderitems.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_orderitems.Location = New System.Drawing.Point(23, 24)
        Me.flx_orderitems.Name = "flx_orderitems"
        Me.flx_orderitems.Rows.DefaultSize = 21
        Me.flx_orderitems.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_orderitems.ShowCellLabels = True
        Me.flx_orderitems.ShowCursor = True
        Me.hlpProvdr.SetShowHelp(Me.flx_orderitems, False)
        Me.flx_orderitems.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_orderitems.Size = New System.Drawing.Size(427, 214)
        Me.flx_orderitems.StyleInfo = resources.GetString("flx_orderitems.StyleInfo")
        Me.flx_orderitems.TabIndex = 5
        Me.flx_orderitems.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System
        '
        'txt_cop_acc
        '
        Me.txt_cop_acc.BackColor = System.Drawing.Color.White
        Me.txt_cop_acc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_cop_acc, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_cop_acc, "")
        Me.txt_cop_acc.Location = New System.Drawing.Point(67, 78)
        Me.txt_cop_acc.MaxLength = 45
        Me.txt_cop_acc.Name = "txt_cop_acc"
        Me.hlpProvdr.SetShowHelp(Me.txt_cop_acc, True)
        Me.txt_cop_acc.Size = New System.Drawing.Size(362, 22)
        Me.txt_cop_acc.TabIndex = 3
        '
        'txt_cop_mnuac
        '
        Me.txt_cop_mnuac.BackColor = System.Drawing.Color.White
        Me.txt_cop_mnuac.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_cop_mnuac, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_cop_mnuac, "")
        Me.txt_cop_mnuac.Location = New System.Drawing.Point(68, 53)
        Me.txt_cop_mnuac.MaxLength = 45
        Me.txt_cop_mnuac.Name = "txt_cop_mnuac"
        Me.txt_cop_mnuac.ReadOnly = True
        Me.hlpProvdr.SetShowHelp(Me.txt_cop_mnuac, True)
        Me.txt_cop_mnuac.Size = New System.Drawing.Size(362, 22)
        Me.txt_cop_mnuac.TabIndex = 2
        '
        'flxProSrNo
        '
        Me.flxProSrNo.AllowDelete = True
        Me.flxProSrNo.AllowEditing = False
        Me.flxProSrNo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flxProSrNo.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flxProSrNo.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.hlpProvdr.SetHelpNavigator(Me.flxProSrNo, System.Windows.Forms.HelpNavigator.Topic)
        Me.flxProSrNo.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxProSrNo.Location = New System.Drawing.Point(6, 21)
        Me.flxProSrNo.Name = "flxProSrNo"
        Me.flxProSrNo.Rows.DefaultSize = 21
        Me.flxProSrNo.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxProSrNo.ShowCellLabels = True
        Me.flxProSrNo.ShowCursor = True
        Me.hlpProvdr.SetShowHelp(Me.flxProSrNo, False)
        Me.flxProSrNo.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flxProSrNo.Size = New System.Drawing.Size(345, 189)
        Me.flxProSrNo.StyleInfo = resources.GetString("flxProSrNo.StyleInfo")
        Me.flxProSrNo.TabIndex = 5
        Me.flxProSrNo.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'pnl_ItemList
        '
        Me.pnl_ItemList.Controls.Add(Me.flx_ItemList)
        Me.pnl_ItemList.Location = New System.Drawing.Point(510, 354)
        Me.pnl_ItemList.Name = "pnl_ItemList"
        Me.pnl_ItemList.Size = New System.Drawing.Size(480, 112)
        Me.pnl_ItemList.TabIndex = 42
        Me.pnl_ItemList.TabStop = True
        '
        'txt_GrdEditor
        '
        Me.txt_GrdEditor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_GrdEditor.Location = New System.Drawing.Point(575, 473)
        Me.txt_GrdEditor.Name = "txt_GrdEditor"
        Me.txt_GrdEditor.Size = New System.Drawing.Size(100, 21)
        Me.txt_GrdEditor.TabIndex = 43
        Me.txt_GrdEditor.Visible = False
        '
        'btn_Previous
        '
        Me.btn_Previous.Location = New System.Drawing.Point(309, 498)
        Me.btn_Previous.Name = "btn_Previous"
        Me.btn_Previous.Size = New System.Drawing.Size(121, 28)
        Me.btn_Previous.TabIndex = 9
        Me.btn_Previous.Text = "&Previous [Ctrl+PgDn]"
        Me.btn_Previous.UseVisualStyleBackColor = True
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(435, 498)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(121, 28)
        Me.btn_Next.TabIndex = 8
        Me.btn_Next.Text = "&Next [Ctrl+PgUp]"
        Me.btn_Next.UseVisualStyleBackColor = True
        '
        'gpBx_Entry
        '
        Me.gpBx_Entry.Controls.Add(Me.pnl_flxTotal)
        Me.gpBx_Entry.Controls.Add(Me.Panel2)
        Me.gpBx_Entry.Location = New System.Drawing.Point(12, 89)
        Me.gpBx_Entry.Name = "gpBx_Entry"
        Me.gpBx_Entry.Size = New System.Drawing.Size(842, 199)
        Me.gpBx_Entry.TabIndex = 1
        '
        'gpBx_AddLess
        '
        Me.gpBx_AddLess.Controls.Add(Me.pnl_ALGrd)
        Me.gpBx_AddLess.Controls.Add(Me.pnl_ALTotl)
        Me.gpBx_AddLess.Location = New System.Drawing.Point(12, 299)
        Me.gpBx_AddLess.Name = "gpBx_AddLess"
        Me.gpBx_AddLess.Size = New System.Drawing.Size(200, 100)
        Me.gpBx_AddLess.TabIndex = 2
        '
        'lbl_NetAmount
        '
        Me.lbl_NetAmount.AutoSize = True
        Me.lbl_NetAmount.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NetAmount.ForeColor = System.Drawing.Color.Red
        Me.lbl_NetAmount.Location = New System.Drawing.Point(19, 384)
        Me.lbl_NetAmount.Name = "lbl_NetAmount"
        Me.lbl_NetAmount.Size = New System.Drawing.Size(114, 19)
        Me.lbl_NetAmount.TabIndex = 50
        Me.lbl_NetAmount.Text = "Amount : 0.00"
        '
        'gbBx_Misc
        '
        Me.gbBx_Misc.Controls.Add(Me.flx_Misc_Defalt)
        Me.gbBx_Misc.Location = New System.Drawing.Point(275, 351)
        Me.gbBx_Misc.Name = "gbBx_Misc"
        Me.gbBx_Misc.Size = New System.Drawing.Size(200, 100)
        Me.gbBx_Misc.TabIndex = 3
        '
        'pnl_flxMic
        '
        Me.pnl_flxMic.Controls.Add(Me.flx_Misc)
        Me.pnl_flxMic.Location = New System.Drawing.Point(638, 326)
        Me.pnl_flxMic.Name = "pnl_flxMic"
        Me.pnl_flxMic.Size = New System.Drawing.Size(200, 100)
        Me.pnl_flxMic.TabIndex = 4
        '
        'pnl_odr_lst
        '
        Me.pnl_odr_lst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_odr_lst.Controls.Add(Me.Label2)
        Me.pnl_odr_lst.Controls.Add(Me.Label32)
        Me.pnl_odr_lst.Controls.Add(Me.lbl_msg)
        Me.pnl_odr_lst.Controls.Add(Me.txt_search)
        Me.pnl_odr_lst.Controls.Add(Me.Label1)
        Me.pnl_odr_lst.Controls.Add(Me.flx_purbills)
        Me.pnl_odr_lst.Controls.Add(Me.flx_taka_Entry)
        Me.pnl_odr_lst.Controls.Add(Me.btn_o_ok)
        Me.pnl_odr_lst.Controls.Add(Me.btn_o_close)
        Me.pnl_odr_lst.Controls.Add(Me.pnl_title)
        Me.pnl_odr_lst.Location = New System.Drawing.Point(727, 90)
        Me.pnl_odr_lst.Name = "pnl_odr_lst"
        Me.pnl_odr_lst.Visible = False
        Me.pnl_odr_lst.Size = New System.Drawing.Size(408, 410)
        Me.pnl_odr_lst.TabIndex = 56
        Me.pnl_odr_lst.TabStop = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(3, 385)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(210, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Press Esc to move between controls"
        '
        'lbl_msg
        '
        Me.lbl_msg.AutoSize = True
        Me.lbl_msg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_msg.ForeColor = System.Drawing.Color.Red
        Me.lbl_msg.Location = New System.Drawing.Point(177, 31)
        Me.lbl_msg.Name = "lbl_msg"
        Me.lbl_msg.Size = New System.Drawing.Size(44, 13)
        Me.lbl_msg.TabIndex = 7
        Me.lbl_msg.Text = "Label2"
        '
        'txt_search
        '
        Me.txt_search.Location = New System.Drawing.Point(86, 28)
        Me.txt_search.MaxLength = 10
        Me.txt_search.Name = "txt_search"
        Me.txt_search.Size = New System.Drawing.Size(84, 21)
        Me.txt_search.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Search Bill:"
        '
        'btn_o_ok
        '
        Me.btn_o_ok.Location = New System.Drawing.Point(252, 379)
        Me.btn_o_ok.Name = "btn_o_ok"
        Me.btn_o_ok.Size = New System.Drawing.Size(75, 24)
        Me.btn_o_ok.TabIndex = 3
        Me.btn_o_ok.Text = "&OK"
        Me.btn_o_ok.UseVisualStyleBackColor = True
        '
        'btn_o_close
        '
        Me.btn_o_close.Location = New System.Drawing.Point(328, 379)
        Me.btn_o_close.Name = "btn_o_close"
        Me.btn_o_close.Size = New System.Drawing.Size(75, 24)
        Me.btn_o_close.TabIndex = 4
        Me.btn_o_close.Text = "C&ancel"
        Me.btn_o_close.UseVisualStyleBackColor = True
        '
        'pnl_title
        '
        Me.pnl_title.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnl_title.Controls.Add(Me.lbl_taka)
        Me.pnl_title.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_title.Location = New System.Drawing.Point(0, 0)
        Me.pnl_title.Name = "pnl_title"
        Me.pnl_title.Size = New System.Drawing.Size(406, 23)
        Me.pnl_title.TabIndex = 0
        '
        'lbl_taka
        '
        Me.lbl_taka.AutoSize = True
        Me.lbl_taka.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_taka.ForeColor = System.Drawing.Color.White
        Me.lbl_taka.Location = New System.Drawing.Point(3, 5)
        Me.lbl_taka.Name = "lbl_taka"
        Me.lbl_taka.Size = New System.Drawing.Size(65, 13)
        Me.lbl_taka.TabIndex = 0
        Me.lbl_taka.Text = "Purchases"
        '
        'pnl_acinfo
        '
        Me.pnl_acinfo.BackColor = System.Drawing.Color.Ivory
        Me.pnl_acinfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_acinfo.Controls.Add(Me.lbl_INF_dhara)
        Me.pnl_acinfo.Controls.Add(Me.Label25)
        Me.pnl_acinfo.Controls.Add(Me.lbl_intrate)
        Me.pnl_acinfo.Controls.Add(Me.Label23)
        Me.pnl_acinfo.Controls.Add(Me.lbl_remarks)
        Me.pnl_acinfo.Controls.Add(Me.Label22)
        Me.pnl_acinfo.Controls.Add(Me.lbl_phone)
        Me.pnl_acinfo.Controls.Add(Me.Label11)
        Me.pnl_acinfo.Controls.Add(Me.lbl_trans)
        Me.pnl_acinfo.Controls.Add(Me.Label9)
        Me.pnl_acinfo.Controls.Add(Me.lbl_tin)
        Me.pnl_acinfo.Controls.Add(Me.Label6)
        Me.pnl_acinfo.Controls.Add(Me.lbl_pan)
        Me.pnl_acinfo.Controls.Add(Me.Label4)
        Me.pnl_acinfo.Controls.Add(Me.LBL_BROKER)
        Me.pnl_acinfo.Controls.Add(Me.Label7)
        Me.pnl_acinfo.Controls.Add(Me.LBL_CODE)
        Me.pnl_acinfo.Controls.Add(Me.Label5)
        Me.pnl_acinfo.Controls.Add(Me.LBL_ADDRESS)
        Me.pnl_acinfo.Controls.Add(Me.Label3)
        Me.pnl_acinfo.Controls.Add(Me.lbl_party)
        Me.pnl_acinfo.Controls.Add(Me.Label8)
        Me.pnl_acinfo.Location = New System.Drawing.Point(86, 94)
        Me.pnl_acinfo.Name = "pnl_acinfo"
        Me.pnl_acinfo.Visible = False
        Me.pnl_acinfo.Size = New System.Drawing.Size(541, 236)
        Me.pnl_acinfo.TabIndex = 57
        '
        'lbl_INF_dhara
        '
        Me.lbl_INF_dhara.AutoSize = True
        Me.lbl_INF_dhara.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_INF_dhara.ForeColor = System.Drawing.Color.Black
        Me.lbl_INF_dhara.Location = New System.Drawing.Point(214, 212)
        Me.lbl_INF_dhara.Name = "lbl_INF_dhara"
        Me.lbl_INF_dhara.Size = New System.Drawing.Size(31, 13)
        Me.lbl_INF_dhara.TabIndex = 37
        Me.lbl_INF_dhara.Text = "0.00"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(175, 212)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(40, 13)
        Me.Label25.TabIndex = 36
        Me.Label25.Text = "Dhara:"
        '
        'lbl_intrate
        '
        Me.lbl_intrate.AutoSize = True
        Me.lbl_intrate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_intrate.ForeColor = System.Drawing.Color.Black
        Me.lbl_intrate.Location = New System.Drawing.Point(74, 212)
        Me.lbl_intrate.Name = "lbl_intrate"
        Me.lbl_intrate.Size = New System.Drawing.Size(31, 13)
        Me.lbl_intrate.TabIndex = 35
        Me.lbl_intrate.Text = "0.00"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(4, 212)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(55, 13)
        Me.Label23.TabIndex = 34
        Me.Label23.Text = "Int. Rate:"
        '
        'lbl_remarks
        '
        Me.lbl_remarks.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_remarks.ForeColor = System.Drawing.Color.Black
        Me.lbl_remarks.Location = New System.Drawing.Point(74, 167)
        Me.lbl_remarks.Name = "lbl_remarks"
        Me.lbl_remarks.Size = New System.Drawing.Size(454, 43)
        Me.lbl_remarks.TabIndex = 33
        Me.lbl_remarks.Text = "#"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(5, 167)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 13)
        Me.Label22.TabIndex = 32
        Me.Label22.Text = "Terms:"
        '
        'lbl_phone
        '
        Me.lbl_phone.AutoSize = True
        Me.lbl_phone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_phone.ForeColor = System.Drawing.Color.Black
        Me.lbl_phone.Location = New System.Drawing.Point(74, 146)
        Me.lbl_phone.Name = "lbl_phone"
        Me.lbl_phone.Size = New System.Drawing.Size(88, 13)
        Me.lbl_phone.TabIndex = 31
        Me.lbl_phone.Text = "Account Name"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(4, 146)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Phone:"
        '
        'lbl_trans
        '
        Me.lbl_trans.AutoSize = True
        Me.lbl_trans.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_trans.ForeColor = System.Drawing.Color.Black
        Me.lbl_trans.Location = New System.Drawing.Point(74, 127)
        Me.lbl_trans.Name = "lbl_trans"
        Me.lbl_trans.Size = New System.Drawing.Size(88, 13)
        Me.lbl_trans.TabIndex = 29
        Me.lbl_trans.Text = "Account Name"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 127)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Transporter:"
        '
        'lbl_tin
        '
        Me.lbl_tin.AutoSize = True
        Me.lbl_tin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_tin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl_tin.Location = New System.Drawing.Point(300, 92)
        Me.lbl_tin.Name = "lbl_tin"
        Me.lbl_tin.Size = New System.Drawing.Size(79, 13)
        Me.lbl_tin.TabIndex = 27
        Me.lbl_tin.Text = "ABCDE1234F"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(260, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "GSTIN:"
        '
        'lbl_pan
        '
        Me.lbl_pan.AutoSize = True
        Me.lbl_pan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pan.ForeColor = System.Drawing.Color.Black
        Me.lbl_pan.Location = New System.Drawing.Point(175, 92)
        Me.lbl_pan.Name = "lbl_pan"
        Me.lbl_pan.Size = New System.Drawing.Size(79, 13)
        Me.lbl_pan.TabIndex = 25
        Me.lbl_pan.Text = "ABCDE1234F"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(131, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "PA NO.:"
        '
        'LBL_BROKER
        '
        Me.LBL_BROKER.AutoSize = True
        Me.LBL_BROKER.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_BROKER.ForeColor = System.Drawing.Color.Black
        Me.LBL_BROKER.Location = New System.Drawing.Point(74, 110)
        Me.LBL_BROKER.Name = "LBL_BROKER"
        Me.LBL_BROKER.Size = New System.Drawing.Size(88, 13)
        Me.LBL_BROKER.TabIndex = 23
        Me.LBL_BROKER.Text = "Account Name"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Broker:"
        '
        'LBL_CODE
        '
        Me.LBL_CODE.AutoSize = True
        Me.LBL_CODE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_CODE.ForeColor = System.Drawing.Color.Black
        Me.LBL_CODE.Location = New System.Drawing.Point(74, 92)
        Me.LBL_CODE.Name = "LBL_CODE"
        Me.LBL_CODE.Size = New System.Drawing.Size(51, 13)
        Me.LBL_CODE.TabIndex = 21
        Me.LBL_CODE.Text = "DA0001"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Code:"
        '
        'LBL_ADDRESS
        '
        Me.LBL_ADDRESS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ADDRESS.ForeColor = System.Drawing.Color.Black
        Me.LBL_ADDRESS.Location = New System.Drawing.Point(59, 24)
        Me.LBL_ADDRESS.Name = "LBL_ADDRESS"
        Me.LBL_ADDRESS.Size = New System.Drawing.Size(327, 61)
        Me.LBL_ADDRESS.TabIndex = 19
        Me.LBL_ADDRESS.Text = "Account Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Address:"
        '
        'lbl_party
        '
        Me.lbl_party.AutoSize = True
        Me.lbl_party.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_party.ForeColor = System.Drawing.Color.Black
        Me.lbl_party.Location = New System.Drawing.Point(59, 4)
        Me.lbl_party.Name = "lbl_party"
        Me.lbl_party.Size = New System.Drawing.Size(88, 13)
        Me.lbl_party.TabIndex = 17
        Me.lbl_party.Text = "Account Name"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Account:"
        '
        'pnl_dsg_sblst
        '
        Me.pnl_dsg_sblst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_dsg_sblst.Controls.Add(Me.flx_subl_tot)
        Me.pnl_dsg_sblst.Controls.Add(Me.flx_subLsts)
        Me.pnl_dsg_sblst.Controls.Add(Me.btn_ds_OK)
        Me.pnl_dsg_sblst.Controls.Add(Me.btn_ds_close)
        Me.pnl_dsg_sblst.Controls.Add(Me.pnl_dsub_title)
        Me.pnl_dsg_sblst.Location = New System.Drawing.Point(692, 282)
        Me.pnl_dsg_sblst.Name = "pnl_dsg_sblst"
        Me.pnl_dsg_sblst.Visible = False
        Me.pnl_dsg_sblst.Size = New System.Drawing.Size(321, 215)
        Me.pnl_dsg_sblst.TabIndex = 58
        '
        'btn_ds_OK
        '
        Me.btn_ds_OK.Location = New System.Drawing.Point(166, 188)
        Me.btn_ds_OK.Name = "btn_ds_OK"
        Me.btn_ds_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_ds_OK.TabIndex = 60
        Me.btn_ds_OK.Text = "OK"
        Me.btn_ds_OK.UseVisualStyleBackColor = True
        '
        'btn_ds_close
        '
        Me.btn_ds_close.Location = New System.Drawing.Point(242, 188)
        Me.btn_ds_close.Name = "btn_ds_close"
        Me.btn_ds_close.Size = New System.Drawing.Size(75, 23)
        Me.btn_ds_close.TabIndex = 61
        Me.btn_ds_close.Text = "Cancel"
        Me.btn_ds_close.UseVisualStyleBackColor = True
        '
        'pnl_dsub_title
        '
        Me.pnl_dsub_title.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnl_dsub_title.Controls.Add(Me.lbl_dlist_title)
        Me.pnl_dsub_title.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_dsub_title.Location = New System.Drawing.Point(0, 0)
        Me.pnl_dsub_title.Name = "pnl_dsub_title"
        Me.pnl_dsub_title.Size = New System.Drawing.Size(319, 23)
        Me.pnl_dsub_title.TabIndex = 1
        '
        'lbl_dlist_title
        '
        Me.lbl_dlist_title.AutoSize = True
        Me.lbl_dlist_title.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_dlist_title.ForeColor = System.Drawing.Color.White
        Me.lbl_dlist_title.Location = New System.Drawing.Point(3, 5)
        Me.lbl_dlist_title.Name = "lbl_dlist_title"
        Me.lbl_dlist_title.Size = New System.Drawing.Size(86, 13)
        Me.lbl_dlist_title.TabIndex = 0
        Me.lbl_dlist_title.Text = "Design Sublist"
        '
        'btn_copybill
        '
        Me.btn_copybill.Location = New System.Drawing.Point(366, 464)
        Me.btn_copybill.Name = "btn_copybill"
        Me.btn_copybill.Size = New System.Drawing.Size(121, 28)
        Me.btn_copybill.TabIndex = 59
        Me.btn_copybill.TabStop = False
        Me.btn_copybill.Text = "Copy &Bill [Ctrl+Ins]"
        Me.btn_copybill.UseVisualStyleBackColor = True
        '
        'tmr_dhara
        '
        Me.tmr_dhara.Interval = 800
        '
        'gp_pur_detls
        '
        Me.gp_pur_detls.CaptionAlignment = CType(1, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance1.BackColor = System.Drawing.Color.Red
        Appearance1.BackColor2 = System.Drawing.Color.White
        Me.gp_pur_detls.ContentAreaAppearance = Appearance1
        Me.gp_pur_detls.Controls.Add(Me.flx_pur_detls_totl)
        Me.gp_pur_detls.Controls.Add(Me.flx_pur_detls)
        Me.gp_pur_detls.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gp_pur_detls.ForeColor = System.Drawing.Color.White
        Appearance2.BackColor = System.Drawing.Color.Red
        Appearance2.BackColor2 = System.Drawing.Color.White
        Appearance2.BackGradientAlignment = CType(3, Infragistics.Win.GradientAlignment)
        Appearance2.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.ForeColor = System.Drawing.Color.White
        Me.gp_pur_detls.HeaderAppearance = Appearance2
        Me.gp_pur_detls.HeaderPosition = CType(10, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.gp_pur_detls.Location = New System.Drawing.Point(275, 92)
        Me.gp_pur_detls.Name = "gp_pur_detls"
        Me.gp_pur_detls.Size = New System.Drawing.Size(456, 244)
        Me.gp_pur_detls.TabIndex = 60
        Me.gp_pur_detls.Text = "Purchase Details"
        Me.gp_pur_detls.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'GP_ORDER
        '
        Me.GP_ORDER.CaptionAlignment = CType(1, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance3.BackColor = System.Drawing.Color.DodgerBlue
        Appearance3.BackColor2 = System.Drawing.Color.White
        Me.GP_ORDER.ContentAreaAppearance = Appearance3
        Me.GP_ORDER.Controls.Add(Me.lbl_order_party)
        Me.GP_ORDER.Controls.Add(Me.Label12)
        Me.GP_ORDER.Controls.Add(Me.flx_orderitems)
        Me.GP_ORDER.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GP_ORDER.ForeColor = System.Drawing.Color.White
        Appearance4.BackColor = System.Drawing.Color.DodgerBlue
        Appearance4.BackColor2 = System.Drawing.Color.White
        Appearance4.BackGradientAlignment = CType(3, Infragistics.Win.GradientAlignment)
        Appearance4.BackGradientStyle = CType(14, Infragistics.Win.GradientStyle)
        Appearance4.FontData.BoldAsString = "True"
        Appearance4.ForeColor = System.Drawing.Color.Maroon
        Me.GP_ORDER.HeaderAppearance = Appearance4
        Me.GP_ORDER.HeaderPosition = CType(10, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.GP_ORDER.Location = New System.Drawing.Point(270, 146)
        Me.GP_ORDER.Name = "GP_ORDER"
        Me.GP_ORDER.Size = New System.Drawing.Size(456, 244)
        Me.GP_ORDER.TabIndex = 62
        Me.GP_ORDER.Text = "Order Form Items"
        Me.GP_ORDER.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        Me.GP_ORDER.Visible = False
        '
        'lbl_order_party
        '
        Me.lbl_order_party.AutoSize = True
        Me.lbl_order_party.BackColor = System.Drawing.Color.Transparent
        Me.lbl_order_party.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_order_party.ForeColor = System.Drawing.Color.White
        Me.lbl_order_party.Location = New System.Drawing.Point(58, 5)
        Me.lbl_order_party.Name = "lbl_order_party"
        Me.lbl_order_party.Size = New System.Drawing.Size(17, 16)
        Me.lbl_order_party.TabIndex = 7
        Me.lbl_order_party.Text = "#"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(22, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Party:"
        '
        'pnl_status
        '
        Me.pnl_status.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_status.Controls.Add(Me.ll_status)
        Me.pnl_status.Location = New System.Drawing.Point(4, 490)
        Me.pnl_status.Name = "pnl_status"
        Me.pnl_status.Size = New System.Drawing.Size(246, 34)
        Me.pnl_status.TabIndex = 63
        '
        'll_status
        '
        Me.ll_status.AutoSize = True
        Me.ll_status.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ll_status.LinkColor = System.Drawing.Color.Red
        Me.ll_status.Location = New System.Drawing.Point(0, 8)
        Me.ll_status.Name = "ll_status"
        Me.ll_status.Size = New System.Drawing.Size(78, 16)
        Me.ll_status.TabIndex = 0
        Me.ll_status.TabStop = True
        Me.ll_status.Text = "LinkLabel1"
        '
        'gp_copyopt
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.gp_copyopt.Appearance = Appearance5
        Me.gp_copyopt.BorderStyle = CType(13, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.BackColor2 = System.Drawing.Color.Transparent
        Appearance6.BorderColor = System.Drawing.Color.DodgerBlue
        Me.gp_copyopt.ContentAreaAppearance = Appearance6
        Me.gp_copyopt.Controls.Add(Me.BTN_BILL_ARNGE)
        Me.gp_copyopt.Controls.Add(Me.PictureBox1)
        Me.gp_copyopt.Controls.Add(Me.Label17)
        Me.gp_copyopt.Controls.Add(Me.pnl_cop)
        Me.gp_copyopt.Controls.Add(Me.rb_cop_menu)
        Me.gp_copyopt.Controls.Add(Me.rb_cop_items)
        Me.gp_copyopt.Controls.Add(Me.btn_cop_copy)
        Me.gp_copyopt.Controls.Add(Me.btn_cop_cancel)
        Me.gp_copyopt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance7.BackColor = System.Drawing.Color.RoyalBlue
        Appearance7.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance7.BackGradientStyle = CType(3, Infragistics.Win.GradientStyle)
        Appearance7.BorderColor = System.Drawing.Color.DodgerBlue
        Appearance7.FontData.BoldAsString = "True"
        Appearance7.ForeColor = System.Drawing.Color.White
        Me.gp_copyopt.HeaderAppearance = Appearance7
        Me.gp_copyopt.HeaderBorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.gp_copyopt.Location = New System.Drawing.Point(305, 88)
        Me.gp_copyopt.Name = "gp_copyopt"
        Me.gp_copyopt.Visible = False
        Me.gp_copyopt.Size = New System.Drawing.Size(443, 254)
        Me.gp_copyopt.TabIndex = 65
        Me.gp_copyopt.Text = "Copy Options"
        Me.gp_copyopt.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'BTN_BILL_ARNGE
        '
        Me.BTN_BILL_ARNGE.Location = New System.Drawing.Point(6, 227)
        Me.BTN_BILL_ARNGE.Name = "BTN_BILL_ARNGE"
        Me.BTN_BILL_ARNGE.Size = New System.Drawing.Size(132, 23)
        Me.BTN_BILL_ARNGE.TabIndex = 37
        Me.BTN_BILL_ARNGE.Text = "Generate Invoice"
        Me.BTN_BILL_ARNGE.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(6, 51)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 36
        Me.PictureBox1.TabStop = False
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(40, 51)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(393, 32)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "Copied bill won't post in accounts. You have to make it posted. Open the bill and" & _
            " save it to post in accounts. "
        '
        'pnl_cop
        '
        Me.pnl_cop.Controls.Add(Me.txt_cop_acc)
        Me.pnl_cop.Controls.Add(Me.Label16)
        Me.pnl_cop.Controls.Add(Me.txt_cop_mnuac)
        Me.pnl_cop.Controls.Add(Me.Label15)
        Me.pnl_cop.Controls.Add(Me.txt_cop_date)
        Me.pnl_cop.Controls.Add(Me.Label14)
        Me.pnl_cop.Controls.Add(Me.txt_cop_bill)
        Me.pnl_cop.Controls.Add(Me.Label13)
        Me.pnl_cop.Controls.Add(Me.txt_cop_vher)
        Me.pnl_cop.Controls.Add(Me.Label18)
        Me.pnl_cop.Controls.Add(Me.cmb_cop_menu)
        Me.pnl_cop.Controls.Add(Me.Label19)
        Me.pnl_cop.Controls.Add(Me.cmb_cop_co)
        Me.pnl_cop.Controls.Add(Me.Label20)
        Me.pnl_cop.Enabled = False
        Me.pnl_cop.Location = New System.Drawing.Point(3, 94)
        Me.pnl_cop.Name = "pnl_cop"
        Me.pnl_cop.Size = New System.Drawing.Size(436, 131)
        Me.pnl_cop.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(1, 81)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 14)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "Account:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(1, 56)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 14)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "Menu A/C:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(300, 107)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 14)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Date:"
        '
        'txt_cop_bill
        '
        Me.txt_cop_bill.BackColor = System.Drawing.Color.White
        Me.txt_cop_bill.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_cop_bill.ForeColor = System.Drawing.Color.Red
        Me.txt_cop_bill.Location = New System.Drawing.Point(199, 104)
        Me.txt_cop_bill.MaxLength = 10
        Me.txt_cop_bill.Name = "txt_cop_bill"
        Me.txt_cop_bill.Size = New System.Drawing.Size(99, 22)
        Me.txt_cop_bill.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(172, 107)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 14)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Bill:"
        '
        'txt_cop_vher
        '
        Me.txt_cop_vher.BackColor = System.Drawing.Color.White
        Me.txt_cop_vher.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_cop_vher.ForeColor = System.Drawing.Color.Red
        Me.txt_cop_vher.Location = New System.Drawing.Point(68, 104)
        Me.txt_cop_vher.MaxLength = 10
        Me.txt_cop_vher.Name = "txt_cop_vher"
        Me.txt_cop_vher.ReadOnly = True
        Me.txt_cop_vher.Size = New System.Drawing.Size(101, 22)
        Me.txt_cop_vher.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(1, 107)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(57, 14)
        Me.Label18.TabIndex = 28
        Me.Label18.Text = "Voucher:"
        '
        'cmb_cop_menu
        '
        Me.cmb_cop_menu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_cop_menu.FormattingEnabled = True
        Me.cmb_cop_menu.Location = New System.Drawing.Point(68, 28)
        Me.cmb_cop_menu.MaxLength = 20
        Me.cmb_cop_menu.Name = "cmb_cop_menu"
        Me.cmb_cop_menu.Size = New System.Drawing.Size(361, 22)
        Me.cmb_cop_menu.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(2, 31)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 14)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = "Menu:"
        '
        'cmb_cop_co
        '
        Me.cmb_cop_co.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_cop_co.FormattingEnabled = True
        Me.cmb_cop_co.Location = New System.Drawing.Point(68, 3)
        Me.cmb_cop_co.MaxLength = 20
        Me.cmb_cop_co.Name = "cmb_cop_co"
        Me.cmb_cop_co.Size = New System.Drawing.Size(361, 22)
        Me.cmb_cop_co.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(1, 6)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 14)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Company:"
        '
        'rb_cop_menu
        '
        Me.rb_cop_menu.AutoSize = True
        Me.rb_cop_menu.Location = New System.Drawing.Point(189, 27)
        Me.rb_cop_menu.Name = "rb_cop_menu"
        Me.rb_cop_menu.Size = New System.Drawing.Size(244, 18)
        Me.rb_cop_menu.TabIndex = 1
        Me.rb_cop_menu.Text = "Copy this bill to another &Menu/Company"
        Me.rb_cop_menu.UseVisualStyleBackColor = True
        '
        'rb_cop_items
        '
        Me.rb_cop_items.AutoSize = True
        Me.rb_cop_items.Checked = True
        Me.rb_cop_items.Location = New System.Drawing.Point(6, 27)
        Me.rb_cop_items.Name = "rb_cop_items"
        Me.rb_cop_items.Size = New System.Drawing.Size(179, 18)
        Me.rb_cop_items.TabIndex = 0
        Me.rb_cop_items.TabStop = True
        Me.rb_cop_items.Text = "Copy this bill only with &items"
        Me.rb_cop_items.UseVisualStyleBackColor = True
        '
        'btn_cop_copy
        '
        Me.btn_cop_copy.Location = New System.Drawing.Point(211, 227)
        Me.btn_cop_copy.Name = "btn_cop_copy"
        Me.btn_cop_copy.Size = New System.Drawing.Size(132, 23)
        Me.btn_cop_copy.TabIndex = 3
        Me.btn_cop_copy.Text = "Copy [Ctrl+F8]"
        Me.btn_cop_copy.UseVisualStyleBackColor = True
        '
        'btn_cop_cancel
        '
        Me.btn_cop_cancel.Location = New System.Drawing.Point(346, 227)
        Me.btn_cop_cancel.Name = "btn_cop_cancel"
        Me.btn_cop_cancel.Size = New System.Drawing.Size(90, 23)
        Me.btn_cop_cancel.TabIndex = 4
        Me.btn_cop_cancel.Text = "Cancel [Esc]"
        Me.btn_cop_cancel.UseVisualStyleBackColor = True
        '
        'gpBoxProSrNo
        '
        Me.gpBoxProSrNo.CaptionAlignment = CType(1, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance8.BackColor = System.Drawing.Color.Red
        Appearance8.BackColor2 = System.Drawing.Color.White
        Me.gpBoxProSrNo.ContentAreaAppearance = Appearance8
        Me.gpBoxProSrNo.Controls.Add(Me.Label21)
        Me.gpBoxProSrNo.Controls.Add(Me.btnPSOK)
        Me.gpBoxProSrNo.Controls.Add(Me.flxProSrNo)
        Me.gpBoxProSrNo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpBoxProSrNo.ForeColor = System.Drawing.Color.White
        Appearance9.BackColor = System.Drawing.Color.Maroon
        Appearance9.BackColor2 = System.Drawing.Color.Red
        Appearance9.BackGradientAlignment = CType(3, Infragistics.Win.GradientAlignment)
        Appearance9.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        Appearance9.FontData.BoldAsString = "True"
        Appearance9.ForeColor = System.Drawing.Color.White
        Me.gpBoxProSrNo.HeaderAppearance = Appearance9
        Me.gpBoxProSrNo.HeaderPosition = CType(1, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.gpBoxProSrNo.Location = New System.Drawing.Point(1066, 9)
        Me.gpBoxProSrNo.Name = "gpBoxProSrNo"
        Me.gpBoxProSrNo.Size = New System.Drawing.Size(358, 245)
        Me.gpBoxProSrNo.TabIndex = 66
        Me.gpBoxProSrNo.Text = "Product Serial Number"
        Me.gpBoxProSrNo.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(6, 220)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(199, 13)
        Me.Label21.TabIndex = 32
        Me.Label21.Text = "INS -Insert Row | Del -Delete Row"
        '
        'btnPSOK
        '
        Me.btnPSOK.ForeColor = System.Drawing.Color.Black
        Me.btnPSOK.Location = New System.Drawing.Point(263, 215)
        Me.btnPSOK.Name = "btnPSOK"
        Me.btnPSOK.Size = New System.Drawing.Size(88, 23)
        Me.btnPSOK.TabIndex = 6
        Me.btnPSOK.Text = "OK"
        Me.btnPSOK.UseVisualStyleBackColor = True
        '
        'ALRT_CTRL
        '
        Me.ALRT_CTRL.AllowHotTrack = False
        Me.ALRT_CTRL.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ALRT_CTRL.AppearanceCaption.Options.UseFont = True
        Me.ALRT_CTRL.AppearanceHotTrackedText.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ALRT_CTRL.AppearanceHotTrackedText.Options.UseFont = True
        Me.ALRT_CTRL.AppearanceText.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ALRT_CTRL.AppearanceText.Options.UseFont = True
        Me.ALRT_CTRL.AutoHeight = True
        Me.ALRT_CTRL.FormLocation = DevExpress.XtraBars.Alerter.AlertFormLocation.TopRight
        Me.ALRT_CTRL.FormShowingEffect = CType(4, DevExpress.XtraBars.Alerter.AlertFormShowingEffect)
        Me.ALRT_CTRL.ShowPinButton = False
        Me.ALRT_CTRL.ShowToolTips = False
        '
        'BTN_EWAY
        '
        Me.BTN_EWAY.Location = New System.Drawing.Point(240, 464)
        Me.BTN_EWAY.Name = "BTN_EWAY"
        Me.BTN_EWAY.Size = New System.Drawing.Size(105, 28)
        Me.BTN_EWAY.TabIndex = 67
        Me.BTN_EWAY.TabStop = False
        Me.BTN_EWAY.Text = "E-Way [F3]"
        Me.BTN_EWAY.UseVisualStyleBackColor = True
        '
        'btnEData
        '
        Me.btnEData.Location = New System.Drawing.Point(164, 418)
        Me.btnEData.Name = "btnEData"
        Me.btnEData.Size = New System.Drawing.Size(105, 28)
        Me.btnEData.TabIndex = 68
        Me.btnEData.TabStop = False
        Me.btnEData.Text = "E-Data [Ctrl+F3]"
        Me.btnEData.UseVisualStyleBackColor = True
        '
        'btnWhatApp
        '
        Me.btnWhatApp.Image = CType(resources.GetObject("btnWhatApp.Image"), System.Drawing.Image)
        Me.btnWhatApp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWhatApp.Location = New System.Drawing.Point(255, 500)
        Me.btnWhatApp.Name = "btnWhatApp"
        Me.btnWhatApp.Size = New System.Drawing.Size(105, 28)
        Me.btnWhatApp.TabIndex = 69
        Me.btnWhatApp.TabStop = False
        Me.btnWhatApp.Text = "Ctrl+W"
        Me.btnWhatApp.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Red
        Me.Label32.Location = New System.Drawing.Point(388, 31)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(146, 13)
        Me.Label32.TabIndex = 7
        Me.Label32.Text = "Press Ctrl+A to select all"
        '
        'salesfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1179, 536)
        Me.Controls.Add(Me.btnWhatApp)
        Me.Controls.Add(Me.btnEData)
        Me.Controls.Add(Me.pnl_acinfo)
        Me.Controls.Add(Me.BTN_EWAY)
        Me.Controls.Add(Me.gp_copyopt)
        Me.Controls.Add(Me.pnl_odr_lst)
        Me.Controls.Add(Me.gp_pur_detls)
        Me.Controls.Add(Me.GP_ORDER)
        Me.Controls.Add(Me.gpBx_Head_1)
        Me.Controls.Add(Me.pnl_status)
        Me.Controls.Add(Me.txtmsk_LRdt)
        Me.Controls.Add(Me.gpBoxProSrNo)
        Me.Controls.Add(Me.btn_copybill)
        Me.Controls.Add(Me.pnl_dsg_sblst)
        Me.Controls.Add(Me.pnl_flxMic)
        Me.Controls.Add(Me.gbBx_Misc)
        Me.Controls.Add(Me.gpBx_AddLess)
        Me.Controls.Add(Me.gpBx_Entry)
        Me.Controls.Add(Me.lbl_NetAmount)
        Me.Controls.Add(Me.txt_GrdEditor)
        Me.Controls.Add(Me.pnl_ItemList)
        Me.Controls.Add(Me.pnl_MainProcess)
        Me.Controls.Add(Me.btn_Refresh)
        Me.Controls.Add(Me.btn_Print)
        Me.Controls.Add(Me.btn_Previous)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Next)
        Me.Controls.Add(Me.btn_Save)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "salesfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "                                            "
        Me.pnl_ALGrd.ResumeLayout(False)
        CType(Me.flx_AddLess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntxtAddLessmnu.ResumeLayout(False)
        Me.pnl_ALTotl.ResumeLayout(False)
        CType(Me.flx_AlTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntxtMnuSrp.ResumeLayout(False)
        Me.pnl_flxTotal.ResumeLayout(False)
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpBx_Head_1.ResumeLayout(False)
        Me.gpBx_Head_1.PerformLayout()
        CType(Me.cmbCat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_encng, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_MainProcess.ResumeLayout(False)
        Me.pnl_MainProcess.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_Misc_Defalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_Misc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_taka_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_purbills, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_subLsts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_subl_tot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_pur_detls, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_pur_detls_totl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_orderitems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxProSrNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_ItemList.ResumeLayout(False)
        Me.gpBx_Entry.ResumeLayout(False)
        Me.gpBx_AddLess.ResumeLayout(False)
        Me.gbBx_Misc.ResumeLayout(False)
        Me.pnl_flxMic.ResumeLayout(False)
        Me.pnl_odr_lst.ResumeLayout(False)
        Me.pnl_odr_lst.PerformLayout()
        Me.pnl_title.ResumeLayout(False)
        Me.pnl_title.PerformLayout()
        Me.pnl_acinfo.ResumeLayout(False)
        Me.pnl_acinfo.PerformLayout()
        Me.pnl_dsg_sblst.ResumeLayout(False)
        Me.pnl_dsub_title.ResumeLayout(False)
        Me.pnl_dsub_title.PerformLayout()
        CType(Me.gp_pur_detls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_pur_detls.ResumeLayout(False)
        CType(Me.GP_ORDER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GP_ORDER.ResumeLayout(False)
        Me.GP_ORDER.PerformLayout()
        Me.pnl_status.ResumeLayout(False)
        Me.pnl_status.PerformLayout()
        CType(Me.gp_copyopt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_copyopt.ResumeLayout(False)
        Me.gp_copyopt.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_cop.ResumeLayout(False)
        Me.pnl_cop.PerformLayout()
        CType(Me.gpBoxProSrNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpBoxProSrNo.ResumeLayout(False)
        Me.gpBoxProSrNo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
