Partial Class ledgerform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ledgerform))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DockAreaPane1 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedBottom, New System.Guid("adee82e3-827e-405f-9009-f310006269df"))
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DockableControlPane1 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("36959182-ceb2-48d9-a127-823517cfd6e8"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("adee82e3-827e-405f-9009-f310006269df"), -1)
        Dim DockAreaPane2 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedBottom, New System.Guid("7bb42729-d170-4113-a36b-300be4b1fc6a"))
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DockableControlPane2 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("5a5d1f04-1726-43a1-a35f-4051782ffaa6"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("7bb42729-d170-4113-a36b-300be4b1fc6a"), -1)
        Dim DockAreaPane3 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedBottom, New System.Guid("af3b8997-8c40-4bef-b800-01e75bb01008"))
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DockableControlPane3 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("b692b921-8d21-4c45-902e-164c23779a1c"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("af3b8997-8c40-4bef-b800-01e75bb01008"), -1)
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.pnl_Nvigator = New Infragistics.Win.Misc.UltraPanel
        Me.flx_nav = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.pnl_filters = New Infragistics.Win.Misc.UltraPanel
        Me.flx_co = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.rb_cosel_all = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.rb_cosel_actve = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmb_year = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_mf_OK = New System.Windows.Forms.Button
        Me.pnl_trans = New Infragistics.Win.Misc.UltraPanel
        Me.TXT_DESTI = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txt_caseno = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txt_broker = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txt_transport = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt_lrdt = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txt_lr = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.flx_trans_tot = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_trans = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.txt_seachtxt = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmb_sech_cols = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbl_acc = New System.Windows.Forms.Label
        Me.lbl_ref = New System.Windows.Forms.Label
        Me.lbl_frmdt = New System.Windows.Forms.Label
        Me.lbl_todt = New System.Windows.Forms.Label
        Me.mtxt_frmdt = New System.Windows.Forms.MaskedTextBox
        Me.mtxt_todt = New System.Windows.Forms.MaskedTextBox
        Me.gpbx_subfltr = New System.Windows.Forms.GroupBox
        Me.CHK_DT_DESC = New System.Windows.Forms.CheckBox
        Me.rb_sf_grp = New System.Windows.Forms.CheckBox
        Me.chk_summery = New System.Windows.Forms.CheckBox
        Me.lbl_colms = New System.Windows.Forms.Label
        Me.cmb_cst_colflr = New System.Windows.Forms.ComboBox
        Me.cmb_acyear = New System.Windows.Forms.ComboBox
        Me.CHK_CO_ALL = New System.Windows.Forms.CheckBox
        Me.cmbACGroup = New System.Windows.Forms.ComboBox
        Me.cmb_sf_type = New System.Windows.Forms.ComboBox
        Me.gpbx_filter = New System.Windows.Forms.GroupBox
        Me.CHK_BRKER = New System.Windows.Forms.CheckBox
        Me.txt_refac = New System.Windows.Forms.TextBox
        Me.cmb_acc = New System.Windows.Forms.ComboBox
        Me.btn_close = New System.Windows.Forms.Button
        Me.btn_print = New System.Windows.Forms.Button
        Me.btn_export = New System.Windows.Forms.Button
        Me.btn_show = New System.Windows.Forms.Button
        Me.flx_ledger = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.cms_ledger = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ttsmLoadLedger = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_load = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_billitm = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_relod = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ttsm_put_clearing = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.ttsm_shcol = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.ttsm_del_alldata = New System.Windows.Forms.ToolStripMenuItem
        Me.ttsm_del_trns = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.tms_chqreturn = New System.Windows.Forms.ToolStripMenuItem
        Me.tms_changerefac = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.ChangeAccountCheckedStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.flx_tot_ledger = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.dm = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me._ledgerformUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._ledgerformUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._ledgerformUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._ledgerformUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._ledgerformAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl
        Me.DockableWindow2 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.DockableWindow3 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.WindowDockingArea2 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.mtxt_cldt = New System.Windows.Forms.MaskedTextBox
        Me.btn_fixing = New System.Windows.Forms.Button
        Me.gpbx_process = New System.Windows.Forms.GroupBox
        Me.probar = New System.Windows.Forms.ProgressBar
        Me.lbl_promsg = New System.Windows.Forms.Label
        Me.WindowDockingArea4 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.gp_find = New Infragistics.Win.Misc.UltraGroupBox
        Me.btn_next = New System.Windows.Forms.Button
        Me.btn_prev = New System.Windows.Forms.Button
        Me.rb_fullmatch = New System.Windows.Forms.RadioButton
        Me.rb_contains = New System.Windows.Forms.RadioButton
        Me.lbl_fnd_resut = New System.Windows.Forms.Label
        Me.chkbx_hlight = New System.Windows.Forms.CheckBox
        Me.lbl_find_hlp = New Infragistics.Win.Misc.UltraLabel
        Me.gp_clearing = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel
        Me.txt_cdt = New System.Windows.Forms.MaskedTextBox
        Me.rb_cdt_fix = New System.Windows.Forms.RadioButton
        Me.rb_cldt_auto = New System.Windows.Forms.RadioButton
        Me.rb_rem_cldt = New System.Windows.Forms.RadioButton
        Me.btn_put_cldt = New System.Windows.Forms.RadioButton
        Me.chk_tick = New System.Windows.Forms.CheckBox
        Me.pbar_cl_dt = New System.Windows.Forms.ProgressBar
        Me.btn_cdt_ok = New System.Windows.Forms.Button
        Me.btn_cdt_close = New System.Windows.Forms.Button
        Me.gp_columns = New Infragistics.Win.Misc.UltraGroupBox
        Me.FLX_PRO = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btn_col_ok = New System.Windows.Forms.Button
        Me.gp_cell_cal = New Infragistics.Win.Misc.UltraGroupBox
        Me.lbl_cell_cnt = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lbl_cell_sum = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.btnRecon = New System.Windows.Forms.Button
        Me.pnl_Nvigator.ClientArea.SuspendLayout()
        Me.pnl_Nvigator.SuspendLayout()
        CType(Me.flx_nav, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_filters.ClientArea.SuspendLayout()
        Me.pnl_filters.SuspendLayout()
        CType(Me.flx_co, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_trans.ClientArea.SuspendLayout()
        Me.pnl_trans.SuspendLayout()
        CType(Me.flx_trans_tot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_trans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbx_subfltr.SuspendLayout()
        Me.gpbx_filter.SuspendLayout()
        CType(Me.flx_ledger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms_ledger.SuspendLayout()
        CType(Me.flx_tot_ledger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._ledgerformAutoHideControl.SuspendLayout()
        Me.DockableWindow2.SuspendLayout()
        Me.DockableWindow3.SuspendLayout()
        Me.DockableWindow1.SuspendLayout()
        Me.gpbx_process.SuspendLayout()
        CType(Me.gp_find, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_find.SuspendLayout()
        CType(Me.gp_clearing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_clearing.SuspendLayout()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.gp_columns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_columns.SuspendLayout()
        CType(Me.FLX_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_cell_cal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_cell_cal.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Nvigator
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Control
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BorderColor = System.Drawing.Color.DodgerBlue
        Appearance3.BorderColor2 = System.Drawing.Color.DodgerBlue
        Me.pnl_Nvigator.Appearance = Appearance3
        Me.pnl_Nvigator.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'pnl_Nvigator.ClientArea
        '
        Me.pnl_Nvigator.ClientArea.Controls.Add(Me.flx_nav)
        Me.pnl_Nvigator.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Nvigator.Name = "pnl_Nvigator"
        Me.pnl_Nvigator.Size = New System.Drawing.Size(1117, 222)
        Me.pnl_Nvigator.TabIndex = 23
        '
        'flx_nav
        '
        Me.flx_nav.AllowEditing = False
        Me.flx_nav.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.flx_nav.AutoSearchDelay = 2
        Me.flx_nav.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_nav.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_nav.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_nav.Location = New System.Drawing.Point(2, 2)
        Me.flx_nav.Name = "flx_nav"
        Me.flx_nav.Rows.Count = 0
        Me.flx_nav.Rows.DefaultSize = 19
        Me.flx_nav.Rows.Fixed = 0
        Me.flx_nav.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_nav.ShowCellLabels = True
        Me.flx_nav.ShowCursor = True
        Me.flx_nav.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_nav.Size = New System.Drawing.Size(791, 200)
        Me.flx_nav.StyleInfo = resources.GetString("flx_nav.StyleInfo")
        Me.flx_nav.TabIndex = 2
        Me.flx_nav.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'pnl_filters
        '
        Appearance4.BorderColor = System.Drawing.Color.DodgerBlue
        Appearance4.BorderColor2 = System.Drawing.Color.DodgerBlue
        Me.pnl_filters.Appearance = Appearance4
        Me.pnl_filters.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'pnl_filters.ClientArea
        '
        Me.pnl_filters.ClientArea.Controls.Add(Me.flx_co)
        Me.pnl_filters.ClientArea.Controls.Add(Me.rb_cosel_all)
        Me.pnl_filters.ClientArea.Controls.Add(Me.Label3)
        Me.pnl_filters.ClientArea.Controls.Add(Me.rb_cosel_actve)
        Me.pnl_filters.ClientArea.Controls.Add(Me.Label2)
        Me.pnl_filters.ClientArea.Controls.Add(Me.cmb_year)
        Me.pnl_filters.ClientArea.Controls.Add(Me.Label1)
        Me.pnl_filters.ClientArea.Controls.Add(Me.btn_mf_OK)
        Me.pnl_filters.Location = New System.Drawing.Point(0, 28)
        Me.pnl_filters.Name = "pnl_filters"
        Me.pnl_filters.Size = New System.Drawing.Size(1117, 216)
        Me.pnl_filters.TabIndex = 25
        '
        'flx_co
        '
        Me.flx_co.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_co.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_co.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_co.Location = New System.Drawing.Point(82, 54)
        Me.flx_co.Name = "flx_co"
        Me.flx_co.Rows.Count = 0
        Me.flx_co.Rows.DefaultSize = 19
        Me.flx_co.Rows.Fixed = 0
        Me.flx_co.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_co.ShowCellLabels = True
        Me.flx_co.ShowCursor = True
        Me.flx_co.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_co.Size = New System.Drawing.Size(477, 155)
        Me.flx_co.StyleInfo = resources.GetString("flx_co.StyleInfo")
        Me.flx_co.TabIndex = 3
        Me.flx_co.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'rb_cosel_all
        '
        Me.rb_cosel_all.AutoSize = True
        Me.rb_cosel_all.Location = New System.Drawing.Point(202, 32)
        Me.rb_cosel_all.Name = "rb_cosel_all"
        Me.rb_cosel_all.Size = New System.Drawing.Size(99, 18)
        Me.rb_cosel_all.TabIndex = 2
        Me.rb_cosel_all.Text = "&All Companies"
        Me.rb_cosel_all.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 14)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Select:"
        '
        'rb_cosel_actve
        '
        Me.rb_cosel_actve.AutoSize = True
        Me.rb_cosel_actve.Checked = True
        Me.rb_cosel_actve.Location = New System.Drawing.Point(82, 32)
        Me.rb_cosel_actve.Name = "rb_cosel_actve"
        Me.rb_cosel_actve.Size = New System.Drawing.Size(113, 18)
        Me.rb_cosel_actve.TabIndex = 1
        Me.rb_cosel_actve.TabStop = True
        Me.rb_cosel_actve.Text = "A&ctive Company"
        Me.rb_cosel_actve.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 14)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Company:"
        '
        'cmb_year
        '
        Me.cmb_year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_year.FormattingEnabled = True
        Me.cmb_year.Location = New System.Drawing.Point(80, 5)
        Me.cmb_year.Name = "cmb_year"
        Me.cmb_year.Size = New System.Drawing.Size(479, 22)
        Me.cmb_year.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 14)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Year:"
        '
        'btn_mf_OK
        '
        Me.btn_mf_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_mf_OK.Location = New System.Drawing.Point(469, 3)
        Me.btn_mf_OK.Name = "btn_mf_OK"
        Me.btn_mf_OK.Size = New System.Drawing.Size(88, 25)
        Me.btn_mf_OK.TabIndex = 4
        Me.btn_mf_OK.Text = "O&K [Esc]"
        Me.btn_mf_OK.UseVisualStyleBackColor = True
        '
        'pnl_trans
        '
        Appearance5.BorderColor = System.Drawing.Color.DodgerBlue
        Appearance5.BorderColor2 = System.Drawing.Color.DodgerBlue
        Me.pnl_trans.Appearance = Appearance5
        Me.pnl_trans.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'pnl_trans.ClientArea
        '
        Me.pnl_trans.ClientArea.Controls.Add(Me.TXT_DESTI)
        Me.pnl_trans.ClientArea.Controls.Add(Me.Label12)
        Me.pnl_trans.ClientArea.Controls.Add(Me.txt_caseno)
        Me.pnl_trans.ClientArea.Controls.Add(Me.Label10)
        Me.pnl_trans.ClientArea.Controls.Add(Me.txt_broker)
        Me.pnl_trans.ClientArea.Controls.Add(Me.Label9)
        Me.pnl_trans.ClientArea.Controls.Add(Me.txt_transport)
        Me.pnl_trans.ClientArea.Controls.Add(Me.Label8)
        Me.pnl_trans.ClientArea.Controls.Add(Me.txt_lrdt)
        Me.pnl_trans.ClientArea.Controls.Add(Me.Label7)
        Me.pnl_trans.ClientArea.Controls.Add(Me.txt_lr)
        Me.pnl_trans.ClientArea.Controls.Add(Me.Label6)
        Me.pnl_trans.ClientArea.Controls.Add(Me.flx_trans_tot)
        Me.pnl_trans.ClientArea.Controls.Add(Me.flx_trans)
        Me.pnl_trans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_trans.Location = New System.Drawing.Point(0, 28)
        Me.pnl_trans.Name = "pnl_trans"
        Me.pnl_trans.Size = New System.Drawing.Size(1117, 219)
        Me.pnl_trans.TabIndex = 31
        '
        'TXT_DESTI
        '
        Me.TXT_DESTI.BackColor = System.Drawing.Color.White
        Me.TXT_DESTI.ForeColor = System.Drawing.Color.Black
        Me.TXT_DESTI.Location = New System.Drawing.Point(988, 3)
        Me.TXT_DESTI.Name = "TXT_DESTI"
        Me.TXT_DESTI.ReadOnly = True
        Me.TXT_DESTI.Size = New System.Drawing.Size(125, 22)
        Me.TXT_DESTI.TabIndex = 17
        Me.TXT_DESTI.TabStop = False
        Me.TXT_DESTI.Tag = " "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(909, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 14)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Destination:"
        '
        'txt_caseno
        '
        Me.txt_caseno.BackColor = System.Drawing.Color.White
        Me.txt_caseno.ForeColor = System.Drawing.Color.Black
        Me.txt_caseno.Location = New System.Drawing.Point(849, 5)
        Me.txt_caseno.Name = "txt_caseno"
        Me.txt_caseno.ReadOnly = True
        Me.txt_caseno.Size = New System.Drawing.Size(54, 22)
        Me.txt_caseno.TabIndex = 15
        Me.txt_caseno.TabStop = False
        Me.txt_caseno.Tag = " "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(780, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 14)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Case No.:"
        '
        'txt_broker
        '
        Me.txt_broker.BackColor = System.Drawing.Color.White
        Me.txt_broker.ForeColor = System.Drawing.Color.Black
        Me.txt_broker.Location = New System.Drawing.Point(559, 3)
        Me.txt_broker.Name = "txt_broker"
        Me.txt_broker.ReadOnly = True
        Me.txt_broker.Size = New System.Drawing.Size(215, 22)
        Me.txt_broker.TabIndex = 13
        Me.txt_broker.TabStop = False
        Me.txt_broker.Tag = " "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(511, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 14)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Broker:"
        '
        'txt_transport
        '
        Me.txt_transport.BackColor = System.Drawing.Color.White
        Me.txt_transport.ForeColor = System.Drawing.Color.Black
        Me.txt_transport.Location = New System.Drawing.Point(348, 3)
        Me.txt_transport.Name = "txt_transport"
        Me.txt_transport.ReadOnly = True
        Me.txt_transport.Size = New System.Drawing.Size(157, 22)
        Me.txt_transport.TabIndex = 11
        Me.txt_transport.TabStop = False
        Me.txt_transport.Tag = " "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(266, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 14)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Transporter:"
        '
        'txt_lrdt
        '
        Me.txt_lrdt.BackColor = System.Drawing.Color.White
        Me.txt_lrdt.ForeColor = System.Drawing.Color.Black
        Me.txt_lrdt.Location = New System.Drawing.Point(183, 3)
        Me.txt_lrdt.Name = "txt_lrdt"
        Me.txt_lrdt.ReadOnly = True
        Me.txt_lrdt.Size = New System.Drawing.Size(80, 22)
        Me.txt_lrdt.TabIndex = 9
        Me.txt_lrdt.TabStop = False
        Me.txt_lrdt.Tag = " "
        Me.txt_lrdt.Text = "00/00/0000"
        Me.txt_lrdt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(144, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 14)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Date:"
        '
        'txt_lr
        '
        Me.txt_lr.BackColor = System.Drawing.Color.White
        Me.txt_lr.ForeColor = System.Drawing.Color.Black
        Me.txt_lr.Location = New System.Drawing.Point(50, 3)
        Me.txt_lr.Name = "txt_lr"
        Me.txt_lr.ReadOnly = True
        Me.txt_lr.Size = New System.Drawing.Size(90, 22)
        Me.txt_lr.TabIndex = 7
        Me.txt_lr.TabStop = False
        Me.txt_lr.Tag = " "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(2, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 14)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "LR No.:"
        '
        'flx_trans_tot
        '
        Me.flx_trans_tot.AllowEditing = False
        Me.flx_trans_tot.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flx_trans_tot.AutoSearchDelay = 2
        Me.flx_trans_tot.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_trans_tot.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_trans_tot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.flx_trans_tot.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_trans_tot.Location = New System.Drawing.Point(0, 185)
        Me.flx_trans_tot.Name = "flx_trans_tot"
        Me.flx_trans_tot.Rows.Count = 0
        Me.flx_trans_tot.Rows.DefaultSize = 19
        Me.flx_trans_tot.Rows.Fixed = 0
        Me.flx_trans_tot.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_trans_tot.ShowCellLabels = True
        Me.flx_trans_tot.ShowCursor = True
        Me.flx_trans_tot.Size = New System.Drawing.Size(1115, 32)
        Me.flx_trans_tot.StyleInfo = resources.GetString("flx_trans_tot.StyleInfo")
        Me.flx_trans_tot.TabIndex = 5
        Me.flx_trans_tot.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flx_trans
        '
        Me.flx_trans.AllowEditing = False
        Me.flx_trans.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flx_trans.AutoSearchDelay = 2
        Me.flx_trans.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_trans.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_trans.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_trans.Location = New System.Drawing.Point(0, 31)
        Me.flx_trans.Name = "flx_trans"
        Me.flx_trans.Rows.Count = 0
        Me.flx_trans.Rows.DefaultSize = 19
        Me.flx_trans.Rows.Fixed = 0
        Me.flx_trans.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_trans.ShowCellLabels = True
        Me.flx_trans.ShowCursor = True
        Me.flx_trans.Size = New System.Drawing.Size(1113, 148)
        Me.flx_trans.StyleInfo = resources.GetString("flx_trans.StyleInfo")
        Me.flx_trans.TabIndex = 4
        Me.flx_trans.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'txt_seachtxt
        '
        Me.txt_seachtxt.Location = New System.Drawing.Point(85, 32)
        Me.txt_seachtxt.Name = "txt_seachtxt"
        Me.txt_seachtxt.Size = New System.Drawing.Size(205, 22)
        Me.txt_seachtxt.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(33, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 14)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Find:"
        '
        'cmb_sech_cols
        '
        Me.cmb_sech_cols.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_sech_cols.FormattingEnabled = True
        Me.cmb_sech_cols.Location = New System.Drawing.Point(85, 7)
        Me.cmb_sech_cols.Name = "cmb_sech_cols"
        Me.cmb_sech_cols.Size = New System.Drawing.Size(205, 22)
        Me.cmb_sech_cols.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(33, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 14)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Look in:"
        '
        'lbl_acc
        '
        Me.lbl_acc.AutoSize = True
        Me.lbl_acc.Location = New System.Drawing.Point(9, 25)
        Me.lbl_acc.Name = "lbl_acc"
        Me.lbl_acc.Size = New System.Drawing.Size(57, 14)
        Me.lbl_acc.TabIndex = 0
        Me.lbl_acc.Text = "Account:"
        '
        'lbl_ref
        '
        Me.lbl_ref.AutoSize = True
        Me.lbl_ref.Location = New System.Drawing.Point(9, 54)
        Me.lbl_ref.Name = "lbl_ref"
        Me.lbl_ref.Size = New System.Drawing.Size(67, 14)
        Me.lbl_ref.TabIndex = 2
        Me.lbl_ref.Text = "Reference:"
        '
        'lbl_frmdt
        '
        Me.lbl_frmdt.AutoSize = True
        Me.lbl_frmdt.Location = New System.Drawing.Point(402, 25)
        Me.lbl_frmdt.Name = "lbl_frmdt"
        Me.lbl_frmdt.Size = New System.Drawing.Size(38, 14)
        Me.lbl_frmdt.TabIndex = 5
        Me.lbl_frmdt.Text = "From:"
        '
        'lbl_todt
        '
        Me.lbl_todt.AutoSize = True
        Me.lbl_todt.Location = New System.Drawing.Point(402, 54)
        Me.lbl_todt.Name = "lbl_todt"
        Me.lbl_todt.Size = New System.Drawing.Size(26, 14)
        Me.lbl_todt.TabIndex = 6
        Me.lbl_todt.Text = "To:"
        '
        'mtxt_frmdt
        '
        Me.mtxt_frmdt.BeepOnError = True
        Me.mtxt_frmdt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.mtxt_frmdt.Location = New System.Drawing.Point(446, 22)
        Me.mtxt_frmdt.Mask = "00/00/0000"
        Me.mtxt_frmdt.Name = "mtxt_frmdt"
        Me.mtxt_frmdt.Size = New System.Drawing.Size(80, 22)
        Me.mtxt_frmdt.TabIndex = 2
        Me.mtxt_frmdt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.mtxt_frmdt.ValidatingType = GetType(Date)
        '
        'mtxt_todt
        '
        Me.mtxt_todt.BeepOnError = True
        Me.mtxt_todt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.mtxt_todt.Location = New System.Drawing.Point(446, 51)
        Me.mtxt_todt.Mask = "00/00/0000"
        Me.mtxt_todt.Name = "mtxt_todt"
        Me.mtxt_todt.Size = New System.Drawing.Size(80, 22)
        Me.mtxt_todt.TabIndex = 3
        Me.mtxt_todt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.mtxt_todt.ValidatingType = GetType(Date)
        '
        'gpbx_subfltr
        '
        Me.gpbx_subfltr.Controls.Add(Me.CHK_DT_DESC)
        Me.gpbx_subfltr.Controls.Add(Me.rb_sf_grp)
        Me.gpbx_subfltr.Controls.Add(Me.chk_summery)
        Me.gpbx_subfltr.Controls.Add(Me.lbl_colms)
        Me.gpbx_subfltr.Controls.Add(Me.cmb_cst_colflr)
        Me.gpbx_subfltr.Controls.Add(Me.cmb_acyear)
        Me.gpbx_subfltr.Controls.Add(Me.CHK_CO_ALL)
        Me.gpbx_subfltr.Controls.Add(Me.cmbACGroup)
        Me.gpbx_subfltr.Controls.Add(Me.cmb_sf_type)
        Me.gpbx_subfltr.Location = New System.Drawing.Point(552, 2)
        Me.gpbx_subfltr.Name = "gpbx_subfltr"
        Me.gpbx_subfltr.Size = New System.Drawing.Size(436, 80)
        Me.gpbx_subfltr.TabIndex = 1
        Me.gpbx_subfltr.TabStop = False
        Me.gpbx_subfltr.Text = "&Sub Filters"
        '
        'CHK_DT_DESC
        '
        Me.CHK_DT_DESC.AutoSize = True
        Me.CHK_DT_DESC.BackColor = System.Drawing.Color.Transparent
        Me.CHK_DT_DESC.Location = New System.Drawing.Point(7, 55)
        Me.CHK_DT_DESC.Name = "CHK_DT_DESC"
        Me.CHK_DT_DESC.Size = New System.Drawing.Size(116, 18)
        Me.CHK_DT_DESC.TabIndex = 40
        Me.CHK_DT_DESC.TabStop = False
        Me.CHK_DT_DESC.Text = "Sort &Descending"
        Me.CHK_DT_DESC.UseVisualStyleBackColor = False
        Me.CHK_DT_DESC.Visible = False
        '
        'rb_sf_grp
        '
        Me.rb_sf_grp.AutoSize = True
        Me.rb_sf_grp.Location = New System.Drawing.Point(7, 13)
        Me.rb_sf_grp.Name = "rb_sf_grp"
        Me.rb_sf_grp.Size = New System.Drawing.Size(83, 18)
        Me.rb_sf_grp.TabIndex = 39
        Me.rb_sf_grp.Text = "Groupwise"
        Me.rb_sf_grp.UseVisualStyleBackColor = True
        '
        'chk_summery
        '
        Me.chk_summery.AutoSize = True
        Me.chk_summery.Location = New System.Drawing.Point(96, 13)
        Me.chk_summery.Name = "chk_summery"
        Me.chk_summery.Size = New System.Drawing.Size(76, 18)
        Me.chk_summery.TabIndex = 8
        Me.chk_summery.Text = "Summar&y"
        Me.chk_summery.UseVisualStyleBackColor = True
        '
        'lbl_colms
        '
        Me.lbl_colms.AutoSize = True
        Me.lbl_colms.Location = New System.Drawing.Point(243, 39)
        Me.lbl_colms.Name = "lbl_colms"
        Me.lbl_colms.Size = New System.Drawing.Size(51, 14)
        Me.lbl_colms.TabIndex = 7
        Me.lbl_colms.Text = "Colu&mn:"
        '
        'cmb_cst_colflr
        '
        Me.cmb_cst_colflr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_cst_colflr.FormattingEnabled = True
        Me.cmb_cst_colflr.Location = New System.Drawing.Point(300, 35)
        Me.cmb_cst_colflr.Name = "cmb_cst_colflr"
        Me.cmb_cst_colflr.Size = New System.Drawing.Size(131, 22)
        Me.cmb_cst_colflr.TabIndex = 0
        '
        'cmb_acyear
        '
        Me.cmb_acyear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_acyear.FormattingEnabled = True
        Me.cmb_acyear.Items.AddRange(New Object() {"Whole", "Tallied", "Pending", "Fixed", "Deficiency"})
        Me.cmb_acyear.Location = New System.Drawing.Point(7, 33)
        Me.cmb_acyear.Name = "cmb_acyear"
        Me.cmb_acyear.Size = New System.Drawing.Size(116, 22)
        Me.cmb_acyear.TabIndex = 10
        '
        'CHK_CO_ALL
        '
        Me.CHK_CO_ALL.AutoSize = True
        Me.CHK_CO_ALL.Location = New System.Drawing.Point(172, 13)
        Me.CHK_CO_ALL.Name = "CHK_CO_ALL"
        Me.CHK_CO_ALL.Size = New System.Drawing.Size(77, 18)
        Me.CHK_CO_ALL.TabIndex = 9
        Me.CHK_CO_ALL.Text = "&All Comp."
        Me.CHK_CO_ALL.UseVisualStyleBackColor = True
        '
        'cmbACGroup
        '
        Me.cmbACGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbACGroup.FormattingEnabled = True
        Me.cmbACGroup.Items.AddRange(New Object() {"Whole", "Tallied", "Pending", "Fixed", "Deficiency"})
        Me.cmbACGroup.Location = New System.Drawing.Point(252, 11)
        Me.cmbACGroup.Name = "cmbACGroup"
        Me.cmbACGroup.Size = New System.Drawing.Size(178, 22)
        Me.cmbACGroup.TabIndex = 7
        '
        'cmb_sf_type
        '
        Me.cmb_sf_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_sf_type.FormattingEnabled = True
        Me.cmb_sf_type.Items.AddRange(New Object() {"Whole", "Tallied", "Pending", "Fixed", "Deficiency"})
        Me.cmb_sf_type.Location = New System.Drawing.Point(129, 33)
        Me.cmb_sf_type.Name = "cmb_sf_type"
        Me.cmb_sf_type.Size = New System.Drawing.Size(104, 22)
        Me.cmb_sf_type.TabIndex = 3
        '
        'gpbx_filter
        '
        Me.gpbx_filter.Controls.Add(Me.CHK_BRKER)
        Me.gpbx_filter.Controls.Add(Me.txt_refac)
        Me.gpbx_filter.Controls.Add(Me.cmb_acc)
        Me.gpbx_filter.Controls.Add(Me.mtxt_todt)
        Me.gpbx_filter.Controls.Add(Me.lbl_ref)
        Me.gpbx_filter.Controls.Add(Me.lbl_frmdt)
        Me.gpbx_filter.Controls.Add(Me.mtxt_frmdt)
        Me.gpbx_filter.Controls.Add(Me.lbl_todt)
        Me.gpbx_filter.Controls.Add(Me.lbl_acc)
        Me.gpbx_filter.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpbx_filter.Location = New System.Drawing.Point(14, 2)
        Me.gpbx_filter.Name = "gpbx_filter"
        Me.gpbx_filter.Size = New System.Drawing.Size(532, 80)
        Me.gpbx_filter.TabIndex = 0
        Me.gpbx_filter.TabStop = False
        Me.gpbx_filter.Text = "&Filters [Right Click to more options] Shift+F && Shift+U to Fix && Unfix"
        '
        'CHK_BRKER
        '
        Me.CHK_BRKER.AutoSize = True
        Me.CHK_BRKER.BackColor = System.Drawing.Color.Transparent
        Me.CHK_BRKER.Location = New System.Drawing.Point(308, 24)
        Me.CHK_BRKER.Name = "CHK_BRKER"
        Me.CHK_BRKER.Size = New System.Drawing.Size(132, 18)
        Me.CHK_BRKER.TabIndex = 39
        Me.CHK_BRKER.Text = "Brokerwise [Ctrl+B]"
        Me.CHK_BRKER.UseVisualStyleBackColor = False
        '
        'txt_refac
        '
        Me.txt_refac.Location = New System.Drawing.Point(87, 51)
        Me.txt_refac.Name = "txt_refac"
        Me.txt_refac.Size = New System.Drawing.Size(307, 22)
        Me.txt_refac.TabIndex = 1
        Me.txt_refac.Tag = " "
        '
        'cmb_acc
        '
        Me.cmb_acc.FormattingEnabled = True
        Me.cmb_acc.Location = New System.Drawing.Point(87, 22)
        Me.cmb_acc.Name = "cmb_acc"
        Me.cmb_acc.Size = New System.Drawing.Size(215, 22)
        Me.cmb_acc.TabIndex = 0
        Me.cmb_acc.Tag = " "
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(960, 471)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(110, 28)
        Me.btn_close.TabIndex = 8
        Me.btn_close.Text = "Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_print
        '
        Me.btn_print.Location = New System.Drawing.Point(828, 471)
        Me.btn_print.Name = "btn_print"
        Me.btn_print.Size = New System.Drawing.Size(110, 28)
        Me.btn_print.TabIndex = 7
        Me.btn_print.Text = "Print [Ctrl+P]"
        Me.btn_print.UseVisualStyleBackColor = True
        '
        'btn_export
        '
        Me.btn_export.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_export.Location = New System.Drawing.Point(668, 471)
        Me.btn_export.Name = "btn_export"
        Me.btn_export.Size = New System.Drawing.Size(117, 28)
        Me.btn_export.TabIndex = 6
        Me.btn_export.Text = "A/C Check [F6]"
        Me.btn_export.UseVisualStyleBackColor = True
        '
        'btn_show
        '
        Me.btn_show.Location = New System.Drawing.Point(436, 471)
        Me.btn_show.Name = "btn_show"
        Me.btn_show.Size = New System.Drawing.Size(110, 28)
        Me.btn_show.TabIndex = 4
        Me.btn_show.Text = "Load [F5]"
        Me.btn_show.UseVisualStyleBackColor = True
        '
        'flx_ledger
        '
        Me.flx_ledger.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_ledger.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_ledger.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_ledger.ContextMenuStrip = Me.cms_ledger
        Me.flx_ledger.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_ledger.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_ledger.Location = New System.Drawing.Point(14, 86)
        Me.flx_ledger.Name = "flx_ledger"
        Me.flx_ledger.Rows.Count = 1
        Me.flx_ledger.Rows.DefaultSize = 19
        Me.flx_ledger.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ShowScrollTips
        Me.flx_ledger.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_ledger.ShowCellLabels = True
        Me.flx_ledger.ShowCursor = True
        Me.flx_ledger.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_ledger.Size = New System.Drawing.Size(974, 214)
        Me.flx_ledger.StyleInfo = resources.GetString("flx_ledger.StyleInfo")
        Me.flx_ledger.TabIndex = 3
        '
        'cms_ledger
        '
        Me.cms_ledger.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_ledger.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ttsmLoadLedger, Me.ToolStripMenuItem6, Me.tsm_load, Me.tsm_billitm, Me.ToolStripMenuItem1, Me.tsm_relod, Me.ToolStripMenuItem2, Me.ttsm_put_clearing, Me.ToolStripMenuItem3, Me.ttsm_shcol, Me.ToolStripMenuItem4, Me.ttsm_del_alldata, Me.ttsm_del_trns, Me.ToolStripMenuItem7, Me.tms_chqreturn, Me.tms_changerefac, Me.ToolStripMenuItem8, Me.ChangeAccountCheckedStatusToolStripMenuItem})
        Me.cms_ledger.Name = "cms_ledger"
        Me.cms_ledger.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.cms_ledger.ShowImageMargin = False
        Me.cms_ledger.Size = New System.Drawing.Size(474, 288)
        '
        'ttsmLoadLedger
        '
        Me.ttsmLoadLedger.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttsmLoadLedger.Name = "ttsmLoadLedger"
        Me.ttsmLoadLedger.Size = New System.Drawing.Size(473, 22)
        Me.ttsmLoadLedger.Text = "&Load Ledger"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(470, 6)
        '
        'tsm_load
        '
        Me.tsm_load.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_load.Name = "tsm_load"
        Me.tsm_load.Size = New System.Drawing.Size(473, 22)
        Me.tsm_load.Text = "Load &Transaction"
        Me.tsm_load.ToolTipText = "Loads selected transaction entry"
        '
        'tsm_billitm
        '
        Me.tsm_billitm.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_billitm.Name = "tsm_billitm"
        Me.tsm_billitm.Size = New System.Drawing.Size(473, 22)
        Me.tsm_billitm.Text = "&Show Bill Items"
        Me.tsm_billitm.ToolTipText = "Shows selected bill items/qualities"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(470, 6)
        '
        'tsm_relod
        '
        Me.tsm_relod.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_relod.Name = "tsm_relod"
        Me.tsm_relod.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsm_relod.Size = New System.Drawing.Size(473, 22)
        Me.tsm_relod.Text = "&Reload Ledger"
        Me.tsm_relod.ToolTipText = "Loads/reloads ledger data"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(470, 6)
        '
        'ttsm_put_clearing
        '
        Me.ttsm_put_clearing.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttsm_put_clearing.Name = "ttsm_put_clearing"
        Me.ttsm_put_clearing.Size = New System.Drawing.Size(473, 22)
        Me.ttsm_put_clearing.Text = "Put Clearing Date"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(470, 6)
        '
        'ttsm_shcol
        '
        Me.ttsm_shcol.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttsm_shcol.Name = "ttsm_shcol"
        Me.ttsm_shcol.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.ttsm_shcol.Size = New System.Drawing.Size(473, 22)
        Me.ttsm_shcol.Text = "Show/Hide Columns"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(470, 6)
        '
        'ttsm_del_alldata
        '
        Me.ttsm_del_alldata.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttsm_del_alldata.Name = "ttsm_del_alldata"
        Me.ttsm_del_alldata.Size = New System.Drawing.Size(473, 22)
        Me.ttsm_del_alldata.Text = "Permanent Delete from Accounts Data [All data, only from Accounts ]"
        '
        'ttsm_del_trns
        '
        Me.ttsm_del_trns.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttsm_del_trns.Name = "ttsm_del_trns"
        Me.ttsm_del_trns.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.ttsm_del_trns.Size = New System.Drawing.Size(473, 22)
        Me.ttsm_del_trns.Tag = " "
        Me.ttsm_del_trns.Text = "Delete Voucher"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(470, 6)
        '
        'tms_chqreturn
        '
        Me.tms_chqreturn.Name = "tms_chqreturn"
        Me.tms_chqreturn.Size = New System.Drawing.Size(473, 22)
        Me.tms_chqreturn.Text = "Cheque Return"
        '
        'tms_changerefac
        '
        Me.tms_changerefac.Name = "tms_changerefac"
        Me.tms_changerefac.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.tms_changerefac.Size = New System.Drawing.Size(473, 22)
        Me.tms_changerefac.Text = "Change Reference Account"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(470, 6)
        '
        'ChangeAccountCheckedStatusToolStripMenuItem
        '
        Me.ChangeAccountCheckedStatusToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChangeAccountCheckedStatusToolStripMenuItem.Name = "ChangeAccountCheckedStatusToolStripMenuItem"
        Me.ChangeAccountCheckedStatusToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.ChangeAccountCheckedStatusToolStripMenuItem.Size = New System.Drawing.Size(473, 22)
        Me.ChangeAccountCheckedStatusToolStripMenuItem.Text = "Change account checked status"
        '
        'flx_tot_ledger
        '
        Me.flx_tot_ledger.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_tot_ledger.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_tot_ledger.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_tot_ledger.Location = New System.Drawing.Point(14, 301)
        Me.flx_tot_ledger.Name = "flx_tot_ledger"
        Me.flx_tot_ledger.Rows.Count = 0
        Me.flx_tot_ledger.Rows.DefaultSize = 19
        Me.flx_tot_ledger.Rows.Fixed = 0
        Me.flx_tot_ledger.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.flx_tot_ledger.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_tot_ledger.ShowCellLabels = True
        Me.flx_tot_ledger.ShowCursor = True
        Me.flx_tot_ledger.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_tot_ledger.Size = New System.Drawing.Size(280, 48)
        Me.flx_tot_ledger.StyleInfo = resources.GetString("flx_tot_ledger.StyleInfo")
        Me.flx_tot_ledger.TabIndex = 16
        Me.flx_tot_ledger.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'dm
        '
        Me.dm.AnimationSpeed = Infragistics.Win.UltraWinDock.AnimationSpeed.Fastest
        Me.dm.CaptionStyle = Infragistics.Win.UltraWinDock.CaptionStyle.Hidden
        Me.dm.CompressUnpinnedTabs = False
        DockAreaPane1.ChildPaneStyle = Infragistics.Win.UltraWinDock.ChildPaneStyle.TabGroup
        Appearance16.FontData.BoldAsString = "True"
        DockAreaPane1.DefaultPaneSettings.Appearance = Appearance16
        Appearance17.FontData.BoldAsString = "True"
        DockAreaPane1.DefaultPaneSettings.CaptionAppearance = Appearance17
        Appearance18.FontData.BoldAsString = "True"
        DockAreaPane1.DefaultPaneSettings.PaneAppearance = Appearance18
        DockAreaPane1.DefaultPaneSettings.ShowCaption = Infragistics.Win.DefaultableBoolean.[False]
        DockAreaPane1.DockedBefore = New System.Guid("7bb42729-d170-4113-a36b-300be4b1fc6a")
        DockAreaPane1.Key = "DP_NAVG"
        DockableControlPane1.Control = Me.pnl_Nvigator
        DockableControlPane1.FlyoutSize = New System.Drawing.Size(-1, 222)
        DockableControlPane1.Key = "NAVG"
        DockableControlPane1.OriginalControlBounds = New System.Drawing.Rectangle(68, 353, 200, 100)
        DockableControlPane1.Pinned = False
        DockableControlPane1.Size = New System.Drawing.Size(100, 100)
        DockableControlPane1.Text = "Navigators [Press Esc to hide]"
        DockableControlPane1.TextTab = "Navigators [Ctrl+G]"
        DockableControlPane1.ToolTipCaption = "Navigates your ledger entries"
        DockableControlPane1.ToolTipTab = "Navigates your ledger entries"
        DockAreaPane1.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane1})
        DockAreaPane1.Size = New System.Drawing.Size(931, 95)
        DockAreaPane2.ChildPaneStyle = Infragistics.Win.UltraWinDock.ChildPaneStyle.TabGroup
        Appearance19.FontData.BoldAsString = "True"
        DockAreaPane2.DefaultPaneSettings.ActiveCaptionAppearance = Appearance19
        Appearance20.FontData.BoldAsString = "True"
        DockAreaPane2.DefaultPaneSettings.ActivePaneAppearance = Appearance20
        Appearance21.FontData.BoldAsString = "True"
        DockAreaPane2.DefaultPaneSettings.ActiveTabAppearance = Appearance21
        Appearance22.FontData.BoldAsString = "True"
        DockAreaPane2.DefaultPaneSettings.Appearance = Appearance22
        Appearance23.FontData.BoldAsString = "True"
        DockAreaPane2.DefaultPaneSettings.CaptionAppearance = Appearance23
        Appearance24.FontData.BoldAsString = "True"
        DockAreaPane2.DefaultPaneSettings.TabAppearance = Appearance24
        DockAreaPane2.DockedBefore = New System.Guid("af3b8997-8c40-4bef-b800-01e75bb01008")
        DockAreaPane2.Key = "DP_MOPT"
        DockableControlPane2.Control = Me.pnl_filters
        DockableControlPane2.FlyoutSize = New System.Drawing.Size(-1, 244)
        DockableControlPane2.Key = "MOPT"
        DockableControlPane2.OriginalControlBounds = New System.Drawing.Rectangle(483, 335, 200, 100)
        DockableControlPane2.Pinned = False
        DockableControlPane2.Size = New System.Drawing.Size(100, 100)
        DockableControlPane2.Text = "Company Selection [Press Esc or click on OK to save changes and hide]"
        DockableControlPane2.TextTab = "Company Selection [Ctrl+O]"
        DockableControlPane2.ToolTipCaption = "More filter options like Company, etc.."
        DockableControlPane2.ToolTipTab = "More filter options like Company, etc.."
        DockAreaPane2.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane2})
        DockAreaPane2.Size = New System.Drawing.Size(931, 95)
        DockAreaPane3.ChildPaneStyle = Infragistics.Win.UltraWinDock.ChildPaneStyle.TabGroup
        Appearance25.FontData.BoldAsString = "True"
        DockAreaPane3.DefaultPaneSettings.ActiveCaptionAppearance = Appearance25
        Appearance26.FontData.BoldAsString = "True"
        DockAreaPane3.DefaultPaneSettings.ActivePaneAppearance = Appearance26
        Appearance27.FontData.BoldAsString = "True"
        DockAreaPane3.DefaultPaneSettings.ActiveSlidingGroupAppearance = Appearance27
        Appearance28.FontData.BoldAsString = "True"
        DockAreaPane3.DefaultPaneSettings.ActiveTabAppearance = Appearance28
        Appearance29.FontData.BoldAsString = "True"
        DockAreaPane3.DefaultPaneSettings.Appearance = Appearance29
        Appearance30.FontData.BoldAsString = "True"
        DockAreaPane3.DefaultPaneSettings.CaptionAppearance = Appearance30
        DockAreaPane3.Key = "DP_TRANS"
        DockableControlPane3.Control = Me.pnl_trans
        DockableControlPane3.FlyoutSize = New System.Drawing.Size(-1, 247)
        DockableControlPane3.Key = "TRANS"
        DockableControlPane3.OriginalControlBounds = New System.Drawing.Rectangle(0, 220, 931, 221)
        DockableControlPane3.Pinned = False
        DockableControlPane3.Size = New System.Drawing.Size(100, 100)
        DockableControlPane3.Text = "Bill Item's Monitor [Press Esc to hide]"
        DockableControlPane3.TextTab = "Bill Items [Shift+Enter]"
        DockableControlPane3.ToolTipCaption = "Bill Item's Monitor"
        DockableControlPane3.ToolTipTab = "Bill Item's Monitor"
        DockAreaPane3.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane3})
        DockAreaPane3.Size = New System.Drawing.Size(931, 182)
        Me.dm.DockAreas.AddRange(New Infragistics.Win.UltraWinDock.DockAreaPane() {DockAreaPane1, DockAreaPane2, DockAreaPane3})
        Me.dm.DragWindowStyle = Infragistics.Win.UltraWinDock.DragWindowStyle.LayeredWindowWithIndicators
        Me.dm.HostControl = Me
        Me.dm.ShowCloseButton = False
        Me.dm.ShowPinButton = False
        Me.dm.SplitterBarWidth = 2
        Appearance31.BackColor = System.Drawing.SystemColors.Control
        Me.dm.UnpinnedTabAreaAppearance = Appearance31
        Me.dm.UnpinnedTabStyle = Infragistics.Win.UltraWinTabs.TabStyle.VisualStudio
        Me.dm.WindowStyle = Infragistics.Win.UltraWinDock.WindowStyle.Office2007
        '
        '_ledgerformUnpinnedTabAreaLeft
        '
        Me._ledgerformUnpinnedTabAreaLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me._ledgerformUnpinnedTabAreaLeft.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._ledgerformUnpinnedTabAreaLeft.Location = New System.Drawing.Point(0, 0)
        Me._ledgerformUnpinnedTabAreaLeft.Name = "_ledgerformUnpinnedTabAreaLeft"
        Me._ledgerformUnpinnedTabAreaLeft.Owner = Me.dm
        Me._ledgerformUnpinnedTabAreaLeft.Size = New System.Drawing.Size(0, 540)
        Me._ledgerformUnpinnedTabAreaLeft.TabIndex = 18
        '
        '_ledgerformUnpinnedTabAreaRight
        '
        Me._ledgerformUnpinnedTabAreaRight.Dock = System.Windows.Forms.DockStyle.Right
        Me._ledgerformUnpinnedTabAreaRight.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._ledgerformUnpinnedTabAreaRight.Location = New System.Drawing.Point(1117, 0)
        Me._ledgerformUnpinnedTabAreaRight.Name = "_ledgerformUnpinnedTabAreaRight"
        Me._ledgerformUnpinnedTabAreaRight.Owner = Me.dm
        Me._ledgerformUnpinnedTabAreaRight.Size = New System.Drawing.Size(0, 540)
        Me._ledgerformUnpinnedTabAreaRight.TabIndex = 19
        '
        '_ledgerformUnpinnedTabAreaTop
        '
        Me._ledgerformUnpinnedTabAreaTop.Dock = System.Windows.Forms.DockStyle.Top
        Me._ledgerformUnpinnedTabAreaTop.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._ledgerformUnpinnedTabAreaTop.Location = New System.Drawing.Point(0, 0)
        Me._ledgerformUnpinnedTabAreaTop.Name = "_ledgerformUnpinnedTabAreaTop"
        Me._ledgerformUnpinnedTabAreaTop.Owner = Me.dm
        Me._ledgerformUnpinnedTabAreaTop.Size = New System.Drawing.Size(1117, 0)
        Me._ledgerformUnpinnedTabAreaTop.TabIndex = 20
        '
        '_ledgerformUnpinnedTabAreaBottom
        '
        Me._ledgerformUnpinnedTabAreaBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._ledgerformUnpinnedTabAreaBottom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._ledgerformUnpinnedTabAreaBottom.Location = New System.Drawing.Point(0, 519)
        Me._ledgerformUnpinnedTabAreaBottom.Name = "_ledgerformUnpinnedTabAreaBottom"
        Me._ledgerformUnpinnedTabAreaBottom.Owner = Me.dm
        Me._ledgerformUnpinnedTabAreaBottom.Size = New System.Drawing.Size(1117, 21)
        Me._ledgerformUnpinnedTabAreaBottom.TabIndex = 21
        '
        '_ledgerformAutoHideControl
        '
        Me._ledgerformAutoHideControl.Controls.Add(Me.DockableWindow2)
        Me._ledgerformAutoHideControl.Controls.Add(Me.DockableWindow3)
        Me._ledgerformAutoHideControl.Controls.Add(Me.DockableWindow1)
        Me._ledgerformAutoHideControl.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._ledgerformAutoHideControl.Location = New System.Drawing.Point(0, 459)
        Me._ledgerformAutoHideControl.Name = "_ledgerformAutoHideControl"
        Me._ledgerformAutoHideControl.Owner = Me.dm
        Me._ledgerformAutoHideControl.Size = New System.Drawing.Size(1117, 60)
        Me._ledgerformAutoHideControl.TabIndex = 22
        '
        'DockableWindow2
        '
        Me.DockableWindow2.Controls.Add(Me.pnl_Nvigator)
        Me.DockableWindow2.Location = New System.Drawing.Point(-10000, 2)
        Me.DockableWindow2.Name = "DockableWindow2"
        Me.DockableWindow2.Owner = Me.dm
        Me.DockableWindow2.Size = New System.Drawing.Size(1117, 222)
        Me.DockableWindow2.TabIndex = 39
        '
        'DockableWindow3
        '
        Me.DockableWindow3.Controls.Add(Me.pnl_filters)
        Me.DockableWindow3.Location = New System.Drawing.Point(-10000, 2)
        Me.DockableWindow3.Name = "DockableWindow3"
        Me.DockableWindow3.Owner = Me.dm
        Me.DockableWindow3.Size = New System.Drawing.Size(1117, 244)
        Me.DockableWindow3.TabIndex = 40
        '
        'DockableWindow1
        '
        Me.DockableWindow1.Controls.Add(Me.pnl_trans)
        Me.DockableWindow1.Location = New System.Drawing.Point(-10000, 2)
        Me.DockableWindow1.Name = "DockableWindow1"
        Me.DockableWindow1.Owner = Me.dm
        Me.DockableWindow1.Size = New System.Drawing.Size(1117, 247)
        Me.DockableWindow1.TabIndex = 41
        '
        'WindowDockingArea2
        '
        Me.WindowDockingArea2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.WindowDockingArea2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WindowDockingArea2.Location = New System.Drawing.Point(0, 409)
        Me.WindowDockingArea2.Name = "WindowDockingArea2"
        Me.WindowDockingArea2.Owner = Me.dm
        Me.WindowDockingArea2.Size = New System.Drawing.Size(931, 97)
        Me.WindowDockingArea2.TabIndex = 27
        '
        'WindowDockingArea1
        '
        Me.WindowDockingArea1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.WindowDockingArea1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WindowDockingArea1.Location = New System.Drawing.Point(0, 409)
        Me.WindowDockingArea1.Name = "WindowDockingArea1"
        Me.WindowDockingArea1.Owner = Me.dm
        Me.WindowDockingArea1.Size = New System.Drawing.Size(931, 97)
        Me.WindowDockingArea1.TabIndex = 26
        '
        'mtxt_cldt
        '
        Me.mtxt_cldt.BeepOnError = True
        Me.mtxt_cldt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.mtxt_cldt.Location = New System.Drawing.Point(14, 355)
        Me.mtxt_cldt.Mask = "00/00/0000"
        Me.mtxt_cldt.Name = "mtxt_cldt"
        Me.mtxt_cldt.Size = New System.Drawing.Size(80, 22)
        Me.mtxt_cldt.TabIndex = 29
        Me.mtxt_cldt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.mtxt_cldt.ValidatingType = GetType(Date)
        Me.mtxt_cldt.Visible = False
        '
        'btn_fixing
        '
        Me.btn_fixing.Location = New System.Drawing.Point(552, 471)
        Me.btn_fixing.Name = "btn_fixing"
        Me.btn_fixing.Size = New System.Drawing.Size(110, 28)
        Me.btn_fixing.TabIndex = 5
        Me.btn_fixing.Text = "Fix/Unfix"
        Me.btn_fixing.UseVisualStyleBackColor = True
        '
        'gpbx_process
        '
        Me.gpbx_process.Controls.Add(Me.probar)
        Me.gpbx_process.Controls.Add(Me.lbl_promsg)
        Me.gpbx_process.Location = New System.Drawing.Point(349, 322)
        Me.gpbx_process.Name = "gpbx_process"
        Me.gpbx_process.Size = New System.Drawing.Size(195, 81)
        Me.gpbx_process.TabIndex = 30
        Me.gpbx_process.TabStop = False
        Me.gpbx_process.Text = "Processing. Please wait"
        '
        'probar
        '
        Me.probar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.probar.Location = New System.Drawing.Point(6, 39)
        Me.probar.Name = "probar"
        Me.probar.Size = New System.Drawing.Size(179, 18)
        Me.probar.Step = 1
        Me.probar.TabIndex = 13
        '
        'lbl_promsg
        '
        Me.lbl_promsg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_promsg.ForeColor = System.Drawing.Color.Red
        Me.lbl_promsg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_promsg.Location = New System.Drawing.Point(2, 18)
        Me.lbl_promsg.Name = "lbl_promsg"
        Me.lbl_promsg.Size = New System.Drawing.Size(327, 17)
        Me.lbl_promsg.TabIndex = 14
        Me.lbl_promsg.Text = "msg"
        Me.lbl_promsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WindowDockingArea4
        '
        Me.WindowDockingArea4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.WindowDockingArea4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WindowDockingArea4.Location = New System.Drawing.Point(0, 319)
        Me.WindowDockingArea4.Name = "WindowDockingArea4"
        Me.WindowDockingArea4.Owner = Me.dm
        Me.WindowDockingArea4.Size = New System.Drawing.Size(931, 184)
        Me.WindowDockingArea4.TabIndex = 32
        '
        'gp_find
        '
        Me.gp_find.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.gp_find.Controls.Add(Me.btn_next)
        Me.gp_find.Controls.Add(Me.btn_prev)
        Me.gp_find.Controls.Add(Me.rb_fullmatch)
        Me.gp_find.Controls.Add(Me.rb_contains)
        Me.gp_find.Controls.Add(Me.lbl_fnd_resut)
        Me.gp_find.Controls.Add(Me.chkbx_hlight)
        Me.gp_find.Controls.Add(Me.cmb_sech_cols)
        Me.gp_find.Controls.Add(Me.Label4)
        Me.gp_find.Controls.Add(Me.txt_seachtxt)
        Me.gp_find.Controls.Add(Me.Label5)
        Me.gp_find.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4Thick
        Me.gp_find.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.RightOutsideBorder
        Me.gp_find.Location = New System.Drawing.Point(26, 383)
        Me.gp_find.Name = "gp_find"
        Me.gp_find.Size = New System.Drawing.Size(840, 64)
        Me.gp_find.TabIndex = 33
        Me.gp_find.Text = "Find"
        Me.gp_find.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.XP
        '
        'btn_next
        '
        Me.btn_next.Enabled = False
        Me.btn_next.Location = New System.Drawing.Point(667, 32)
        Me.btn_next.Name = "btn_next"
        Me.btn_next.Size = New System.Drawing.Size(167, 23)
        Me.btn_next.TabIndex = 6
        Me.btn_next.Tag = "0"
        Me.btn_next.Text = "Next [Ctrl+PgDn]"
        Me.btn_next.UseVisualStyleBackColor = True
        '
        'btn_prev
        '
        Me.btn_prev.Enabled = False
        Me.btn_prev.Location = New System.Drawing.Point(667, 6)
        Me.btn_prev.Name = "btn_prev"
        Me.btn_prev.Size = New System.Drawing.Size(167, 23)
        Me.btn_prev.TabIndex = 5
        Me.btn_prev.Tag = "0"
        Me.btn_prev.Text = "Previous [Ctrl+PgUp]"
        Me.btn_prev.UseVisualStyleBackColor = True
        '
        'rb_fullmatch
        '
        Me.rb_fullmatch.AutoSize = True
        Me.rb_fullmatch.BackColor = System.Drawing.Color.Transparent
        Me.rb_fullmatch.Location = New System.Drawing.Point(373, 8)
        Me.rb_fullmatch.Name = "rb_fullmatch"
        Me.rb_fullmatch.Size = New System.Drawing.Size(79, 18)
        Me.rb_fullmatch.TabIndex = 2
        Me.rb_fullmatch.Text = "F&ull Match"
        Me.rb_fullmatch.UseVisualStyleBackColor = False
        '
        'rb_contains
        '
        Me.rb_contains.AutoSize = True
        Me.rb_contains.BackColor = System.Drawing.Color.Transparent
        Me.rb_contains.Checked = True
        Me.rb_contains.Location = New System.Drawing.Point(296, 8)
        Me.rb_contains.Name = "rb_contains"
        Me.rb_contains.Size = New System.Drawing.Size(71, 18)
        Me.rb_contains.TabIndex = 1
        Me.rb_contains.TabStop = True
        Me.rb_contains.Text = "Con&tains"
        Me.rb_contains.UseVisualStyleBackColor = False
        '
        'lbl_fnd_resut
        '
        Me.lbl_fnd_resut.AutoSize = True
        Me.lbl_fnd_resut.BackColor = System.Drawing.Color.Transparent
        Me.lbl_fnd_resut.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_fnd_resut.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_fnd_resut.Location = New System.Drawing.Point(293, 35)
        Me.lbl_fnd_resut.Name = "lbl_fnd_resut"
        Me.lbl_fnd_resut.Size = New System.Drawing.Size(52, 14)
        Me.lbl_fnd_resut.TabIndex = 8
        Me.lbl_fnd_resut.Text = "Matches"
        Me.lbl_fnd_resut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkbx_hlight
        '
        Me.chkbx_hlight.AutoSize = True
        Me.chkbx_hlight.BackColor = System.Drawing.Color.Transparent
        Me.chkbx_hlight.Checked = True
        Me.chkbx_hlight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkbx_hlight.Location = New System.Drawing.Point(457, 9)
        Me.chkbx_hlight.Name = "chkbx_hlight"
        Me.chkbx_hlight.Size = New System.Drawing.Size(138, 18)
        Me.chkbx_hlight.TabIndex = 3
        Me.chkbx_hlight.Text = "&Highlight All Matches"
        Me.chkbx_hlight.UseVisualStyleBackColor = False
        '
        'lbl_find_hlp
        '
        Appearance32.BackColor = System.Drawing.Color.DodgerBlue
        Appearance32.BackColor2 = System.Drawing.Color.SteelBlue
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance32.FontData.Name = "Tahoma"
        Appearance32.ForeColor = System.Drawing.Color.White
        Appearance32.TextHAlignAsString = "Left"
        Appearance32.TextVAlignAsString = "Middle"
        Me.lbl_find_hlp.Appearance = Appearance32
        Me.lbl_find_hlp.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.lbl_find_hlp.Location = New System.Drawing.Point(26, 453)
        Me.lbl_find_hlp.Name = "lbl_find_hlp"
        Me.lbl_find_hlp.Size = New System.Drawing.Size(268, 23)
        Me.lbl_find_hlp.TabIndex = 34
        Me.lbl_find_hlp.Text = "Press Ctrl+F to find values in Ledger Columns | F3 to Column options"
        '
        'gp_clearing
        '
        Me.gp_clearing.Controls.Add(Me.UltraPanel1)
        Me.gp_clearing.Controls.Add(Me.rb_rem_cldt)
        Me.gp_clearing.Controls.Add(Me.btn_put_cldt)
        Me.gp_clearing.Controls.Add(Me.chk_tick)
        Me.gp_clearing.Controls.Add(Me.pbar_cl_dt)
        Me.gp_clearing.Controls.Add(Me.btn_cdt_ok)
        Me.gp_clearing.Controls.Add(Me.btn_cdt_close)
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Client
        Appearance33.FontData.BoldAsString = "True"
        Me.gp_clearing.HeaderAppearance = Appearance33
        Me.gp_clearing.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.gp_clearing.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopInsideBorder
        Me.gp_clearing.Location = New System.Drawing.Point(552, 114)
        Me.gp_clearing.Name = "gp_clearing"
        Me.gp_clearing.Size = New System.Drawing.Size(371, 178)
        Me.gp_clearing.TabIndex = 35
        Me.gp_clearing.Text = "Put Clearing Date"
        Me.gp_clearing.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.XP
        '
        'UltraPanel1
        '
        Appearance34.BackColor = System.Drawing.Color.Transparent
        Me.UltraPanel1.Appearance = Appearance34
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.txt_cdt)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.rb_cdt_fix)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.rb_cldt_auto)
        Me.UltraPanel1.Location = New System.Drawing.Point(10, 56)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(342, 55)
        Me.UltraPanel1.TabIndex = 2
        '
        'txt_cdt
        '
        Me.txt_cdt.BeepOnError = True
        Me.txt_cdt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_cdt.Location = New System.Drawing.Point(126, 27)
        Me.txt_cdt.Mask = "00/00/0000"
        Me.txt_cdt.Name = "txt_cdt"
        Me.txt_cdt.Size = New System.Drawing.Size(80, 22)
        Me.txt_cdt.TabIndex = 5
        Me.txt_cdt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_cdt.ValidatingType = GetType(Date)
        '
        'rb_cdt_fix
        '
        Me.rb_cdt_fix.AutoSize = True
        Me.rb_cdt_fix.BackColor = System.Drawing.Color.Transparent
        Me.rb_cdt_fix.Location = New System.Drawing.Point(4, 27)
        Me.rb_cdt_fix.Name = "rb_cdt_fix"
        Me.rb_cdt_fix.Size = New System.Drawing.Size(69, 18)
        Me.rb_cdt_fix.TabIndex = 3
        Me.rb_cdt_fix.Text = "&Fix Date"
        Me.rb_cdt_fix.UseVisualStyleBackColor = False
        '
        'rb_cldt_auto
        '
        Me.rb_cldt_auto.AutoSize = True
        Me.rb_cldt_auto.BackColor = System.Drawing.Color.Transparent
        Me.rb_cldt_auto.Checked = True
        Me.rb_cldt_auto.Location = New System.Drawing.Point(4, 4)
        Me.rb_cldt_auto.Name = "rb_cldt_auto"
        Me.rb_cldt_auto.Size = New System.Drawing.Size(107, 18)
        Me.rb_cldt_auto.TabIndex = 4
        Me.rb_cldt_auto.TabStop = True
        Me.rb_cldt_auto.Text = "&Auto Generate"
        Me.rb_cldt_auto.UseVisualStyleBackColor = False
        '
        'rb_rem_cldt
        '
        Me.rb_rem_cldt.AutoSize = True
        Me.rb_rem_cldt.BackColor = System.Drawing.Color.Transparent
        Me.rb_rem_cldt.Location = New System.Drawing.Point(161, 32)
        Me.rb_rem_cldt.Name = "rb_rem_cldt"
        Me.rb_rem_cldt.Size = New System.Drawing.Size(145, 18)
        Me.rb_rem_cldt.TabIndex = 1
        Me.rb_rem_cldt.Text = "&Remove Clearing Date"
        Me.rb_rem_cldt.UseVisualStyleBackColor = False
        '
        'btn_put_cldt
        '
        Me.btn_put_cldt.AutoSize = True
        Me.btn_put_cldt.BackColor = System.Drawing.Color.Transparent
        Me.btn_put_cldt.Checked = True
        Me.btn_put_cldt.Location = New System.Drawing.Point(14, 32)
        Me.btn_put_cldt.Name = "btn_put_cldt"
        Me.btn_put_cldt.Size = New System.Drawing.Size(118, 18)
        Me.btn_put_cldt.TabIndex = 0
        Me.btn_put_cldt.TabStop = True
        Me.btn_put_cldt.Text = "P&ut clearing date"
        Me.btn_put_cldt.UseVisualStyleBackColor = False
        '
        'chk_tick
        '
        Me.chk_tick.AutoSize = True
        Me.chk_tick.BackColor = System.Drawing.Color.Transparent
        Me.chk_tick.Location = New System.Drawing.Point(14, 117)
        Me.chk_tick.Name = "chk_tick"
        Me.chk_tick.Size = New System.Drawing.Size(119, 18)
        Me.chk_tick.TabIndex = 3
        Me.chk_tick.Text = "Enable Auto &Tick"
        Me.chk_tick.UseVisualStyleBackColor = False
        '
        'pbar_cl_dt
        '
        Me.pbar_cl_dt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pbar_cl_dt.Location = New System.Drawing.Point(144, 117)
        Me.pbar_cl_dt.Name = "pbar_cl_dt"
        Me.pbar_cl_dt.Size = New System.Drawing.Size(212, 18)
        Me.pbar_cl_dt.Step = 1
        Me.pbar_cl_dt.TabIndex = 14
        '
        'btn_cdt_ok
        '
        Me.btn_cdt_ok.Location = New System.Drawing.Point(142, 142)
        Me.btn_cdt_ok.Name = "btn_cdt_ok"
        Me.btn_cdt_ok.Size = New System.Drawing.Size(107, 28)
        Me.btn_cdt_ok.TabIndex = 4
        Me.btn_cdt_ok.Text = "OK [Enter]"
        Me.btn_cdt_ok.UseVisualStyleBackColor = True
        '
        'btn_cdt_close
        '
        Me.btn_cdt_close.Location = New System.Drawing.Point(255, 143)
        Me.btn_cdt_close.Name = "btn_cdt_close"
        Me.btn_cdt_close.Size = New System.Drawing.Size(101, 28)
        Me.btn_cdt_close.TabIndex = 5
        Me.btn_cdt_close.Text = "Cancel [Esc]"
        Me.btn_cdt_close.UseVisualStyleBackColor = True
        '
        'gp_columns
        '
        Me.gp_columns.Controls.Add(Me.FLX_PRO)
        Me.gp_columns.Controls.Add(Me.btn_col_ok)
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Client
        Appearance35.FontData.BoldAsString = "True"
        Me.gp_columns.HeaderAppearance = Appearance35
        Me.gp_columns.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.gp_columns.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopInsideBorder
        Me.gp_columns.Location = New System.Drawing.Point(805, 226)
        Me.gp_columns.Name = "gp_columns"
        Me.gp_columns.Size = New System.Drawing.Size(313, 229)
        Me.gp_columns.TabIndex = 36
        Me.gp_columns.Text = "Show/Hide Columns"
        Me.gp_columns.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.XP
        '
        'FLX_PRO
        '
        Me.FLX_PRO.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_PRO.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.FLX_PRO.AutoSearchDelay = 2
        Me.FLX_PRO.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.FLX_PRO.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.FLX_PRO.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FLX_PRO.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_PRO.Location = New System.Drawing.Point(6, 22)
        Me.FLX_PRO.Name = "FLX_PRO"
        Me.FLX_PRO.Rows.DefaultSize = 21
        Me.FLX_PRO.ShowCellLabels = True
        Me.FLX_PRO.ShowCursor = True
        Me.FLX_PRO.Size = New System.Drawing.Size(301, 171)
        Me.FLX_PRO.TabIndex = 6
        '
        'btn_col_ok
        '
        Me.btn_col_ok.Location = New System.Drawing.Point(200, 195)
        Me.btn_col_ok.Name = "btn_col_ok"
        Me.btn_col_ok.Size = New System.Drawing.Size(107, 28)
        Me.btn_col_ok.TabIndex = 4
        Me.btn_col_ok.Text = "OK [Enter]"
        Me.btn_col_ok.UseVisualStyleBackColor = True
        '
        'gp_cell_cal
        '
        Me.gp_cell_cal.Controls.Add(Me.lbl_cell_cnt)
        Me.gp_cell_cal.Controls.Add(Me.Label13)
        Me.gp_cell_cal.Controls.Add(Me.lbl_cell_sum)
        Me.gp_cell_cal.Controls.Add(Me.Label11)
        Me.gp_cell_cal.Location = New System.Drawing.Point(559, 328)
        Me.gp_cell_cal.Name = "gp_cell_cal"
        Me.gp_cell_cal.Size = New System.Drawing.Size(184, 71)
        Me.gp_cell_cal.TabIndex = 37
        Me.gp_cell_cal.Text = "Sum"
        Me.gp_cell_cal.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lbl_cell_cnt
        '
        Me.lbl_cell_cnt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_cell_cnt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_cell_cnt.Location = New System.Drawing.Point(49, 27)
        Me.lbl_cell_cnt.Name = "lbl_cell_cnt"
        Me.lbl_cell_cnt.Size = New System.Drawing.Size(130, 14)
        Me.lbl_cell_cnt.TabIndex = 11
        Me.lbl_cell_cnt.Text = "0"
        Me.lbl_cell_cnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(5, 27)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 14)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Count:"
        '
        'lbl_cell_sum
        '
        Me.lbl_cell_sum.BackColor = System.Drawing.Color.Transparent
        Me.lbl_cell_sum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_cell_sum.Location = New System.Drawing.Point(49, 45)
        Me.lbl_cell_sum.Name = "lbl_cell_sum"
        Me.lbl_cell_sum.Size = New System.Drawing.Size(130, 14)
        Me.lbl_cell_sum.TabIndex = 9
        Me.lbl_cell_sum.Text = "0.00"
        Me.lbl_cell_sum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(5, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 14)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Sum:"
        '
        'btnRecon
        '
        Me.btnRecon.Location = New System.Drawing.Point(291, 471)
        Me.btnRecon.Name = "btnRecon"
        Me.btnRecon.Size = New System.Drawing.Size(141, 28)
        Me.btnRecon.TabIndex = 38
        Me.btnRecon.Text = "Reconciliation [Ctrl+R]"
        Me.btnRecon.UseVisualStyleBackColor = True
        '
        'ledgerform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1117, 540)
        Me.Controls.Add(Me._ledgerformAutoHideControl)
        Me.Controls.Add(Me.flx_tot_ledger)
        Me.Controls.Add(Me.btnRecon)
        Me.Controls.Add(Me.gp_cell_cal)
        Me.Controls.Add(Me.gp_columns)
        Me.Controls.Add(Me.gp_clearing)
        Me.Controls.Add(Me.lbl_find_hlp)
        Me.Controls.Add(Me.gp_find)
        Me.Controls.Add(Me.btn_fixing)
        Me.Controls.Add(Me.mtxt_cldt)
        Me.Controls.Add(Me.flx_ledger)
        Me.Controls.Add(Me.btn_show)
        Me.Controls.Add(Me.btn_export)
        Me.Controls.Add(Me.btn_print)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.gpbx_filter)
        Me.Controls.Add(Me.gpbx_subfltr)
        Me.Controls.Add(Me.gpbx_process)
        Me.Controls.Add(Me.WindowDockingArea2)
        Me.Controls.Add(Me.WindowDockingArea1)
        Me.Controls.Add(Me.WindowDockingArea4)
        Me.Controls.Add(Me._ledgerformUnpinnedTabAreaLeft)
        Me.Controls.Add(Me._ledgerformUnpinnedTabAreaTop)
        Me.Controls.Add(Me._ledgerformUnpinnedTabAreaRight)
        Me.Controls.Add(Me._ledgerformUnpinnedTabAreaBottom)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ledgerform"
        Me.ShowInTaskbar = False
        Me.Text = "ledgerform"
        Me.pnl_Nvigator.ClientArea.ResumeLayout(False)
        Me.pnl_Nvigator.ResumeLayout(False)
        CType(Me.flx_nav, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_filters.ClientArea.ResumeLayout(False)
        Me.pnl_filters.ClientArea.PerformLayout()
        Me.pnl_filters.ResumeLayout(False)
        CType(Me.flx_co, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_trans.ClientArea.ResumeLayout(False)
        Me.pnl_trans.ClientArea.PerformLayout()
        Me.pnl_trans.ResumeLayout(False)
        CType(Me.flx_trans_tot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_trans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbx_subfltr.ResumeLayout(False)
        Me.gpbx_subfltr.PerformLayout()
        Me.gpbx_filter.ResumeLayout(False)
        Me.gpbx_filter.PerformLayout()
        CType(Me.flx_ledger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms_ledger.ResumeLayout(False)
        CType(Me.flx_tot_ledger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dm, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ledgerformAutoHideControl.ResumeLayout(False)
        Me.DockableWindow2.ResumeLayout(False)
        Me.DockableWindow3.ResumeLayout(False)
        Me.DockableWindow1.ResumeLayout(False)
        Me.gpbx_process.ResumeLayout(False)
        CType(Me.gp_find, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_find.ResumeLayout(False)
        Me.gp_find.PerformLayout()
        CType(Me.gp_clearing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_clearing.ResumeLayout(False)
        Me.gp_clearing.PerformLayout()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.gp_columns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_columns.ResumeLayout(False)
        CType(Me.FLX_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_cell_cal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_cell_cal.ResumeLayout(False)
        Me.gp_cell_cal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
