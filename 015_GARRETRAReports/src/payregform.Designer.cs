namespace GARRETRA.Reports
{
	public partial class payregform : DevExpress.XtraEditors.XtraForm
	{

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(payregform));
			DevExpress.Utils.SuperToolTip superToolTip3 = new DevExpress.Utils.SuperToolTip();
			DevExpress.Utils.ToolTipTitleItem toolTipTitleItem3 = new DevExpress.Utils.ToolTipTitleItem();
			DevExpress.Utils.ToolTipItem toolTipItem3 = new DevExpress.Utils.ToolTipItem();
			this.lookfeel = new DevExpress.LookAndFeel.DefaultLookAndFeel();
			this.navbar = new DevExpress.XtraNavBar.NavBarControl();
			this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
			this.lbl_sig = new DevExpress.XtraEditors.LabelControl();
			this.flx = new C1.Win.C1FlexGrid.C1FlexGrid();
			this.cmstrip = new System.Windows.Forms.ContextMenuStrip();
			this.btn_next = new DevExpress.XtraEditors.SimpleButton();
			this.lbl_fnd_resut = new DevExpress.XtraEditors.LabelControl();
			this.txt_seachtxt = new DevExpress.XtraEditors.TextEdit();
			this.cmb_sech_cols = new DevExpress.XtraEditors.ComboBoxEdit();
			this.LabelControl1 = new DevExpress.XtraEditors.LabelControl();
			this.btn_prev = new DevExpress.XtraEditors.SimpleButton();
			this.chk_colmnsumm = new DevExpress.XtraEditors.CheckEdit();
			this.txt_condition = new DevExpress.XtraEditors.TextEdit();
			this.cmb_operator = new DevExpress.XtraEditors.ComboBoxEdit();
			this.cmb_con_fields = new DevExpress.XtraEditors.ComboBoxEdit();
			this.cmb_gp2 = new DevExpress.XtraEditors.ComboBoxEdit();
			this.cmb_gp1 = new DevExpress.XtraEditors.ComboBoxEdit();
			this.txt_to_dt = new DevExpress.XtraEditors.TextEdit();
			this.txt_frm_dt = new DevExpress.XtraEditors.TextEdit();
			this.txt_account = new DevExpress.XtraEditors.LookUpEdit();
			this.cmb_account = new DevExpress.XtraEditors.ComboBoxEdit();
			this.txt_menu = new DevExpress.XtraEditors.CheckedComboBoxEdit();
			this.cmb_type = new DevExpress.XtraEditors.ComboBoxEdit();
			this.chk_editable = new DevExpress.XtraEditors.CheckEdit();
			this.cmb_comp = new DevExpress.XtraEditors.CheckedComboBoxEdit();
			this.layoutControlGroup1 = new DevExpress.XtraLayout.LayoutControlGroup();
			this.layoutControlGroup2 = new DevExpress.XtraLayout.LayoutControlGroup();
			this.LayoutControlItem2 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem12 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem13 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem14 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem3 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem8 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem11 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem6 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem7 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem16 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem10 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem15 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem9 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem5 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem4 = new DevExpress.XtraLayout.LayoutControlItem();
			this.lc_find = new DevExpress.XtraLayout.LayoutControlGroup();
			this.LayoutControlItem30 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem31 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem32 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem35 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem36 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem33 = new DevExpress.XtraLayout.LayoutControlItem();
			this.btn_show = new DevExpress.XtraEditors.SimpleButton();
			this.LayoutControl2 = new DevExpress.XtraLayout.LayoutControl();
			this.btn_proper = new DevExpress.XtraEditors.SimpleButton();
			this.pbar = new DevExpress.XtraEditors.ProgressBarControl();
			this.btn_print = new DevExpress.XtraEditors.SimpleButton();
			this.btn_close = new DevExpress.XtraEditors.SimpleButton();
			this.LayoutControlGroup3 = new DevExpress.XtraLayout.LayoutControlGroup();
			this.LayoutControlItem19 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem20 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem18 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem17 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem34 = new DevExpress.XtraLayout.LayoutControlItem();
			this.dckmanger = new DevExpress.XtraBars.Docking.DockManager();
			this.dp_property = new DevExpress.XtraBars.Docking.DockPanel();
			this.DockPanel1_Container = new DevExpress.XtraBars.Docking.ControlContainer();
			this.LayoutControl3 = new DevExpress.XtraLayout.LayoutControl();
			this.btn_expre = new DevExpress.XtraEditors.SimpleButton();
			this.btn_save = new DevExpress.XtraEditors.SimpleButton();
			this.btn_fmla_save = new DevExpress.XtraEditors.SimpleButton();
			this.btn_fmla_cancel = new DevExpress.XtraEditors.SimpleButton();
			this.btn_remexps = new DevExpress.XtraEditors.SimpleButton();
			this.GroupControl1 = new DevExpress.XtraEditors.GroupControl();
			this.FLX_PRO = new C1.Win.C1FlexGrid.C1FlexGrid();
			this.GroupControl2 = new DevExpress.XtraEditors.GroupControl();
			this.chk_saveas = new DevExpress.XtraEditors.CheckEdit();
			this.txt_name = new DevExpress.XtraEditors.TextEdit();
			this.LabelControl2 = new DevExpress.XtraEditors.LabelControl();
			this.btn_delete = new DevExpress.XtraEditors.SimpleButton();
			this.txt_fmla_edit = new DevExpress.XtraEditors.MemoEdit();
			this.lst_fmla_flds = new DevExpress.XtraEditors.ListBoxControl();
			this.LayoutControlGroup4 = new DevExpress.XtraLayout.LayoutControlGroup();
			this.LayoutControlItem22 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem21 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlGroup5 = new DevExpress.XtraLayout.LayoutControlGroup();
			this.LayoutControlItem23 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem25 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem26 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem24 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem27 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem28 = new DevExpress.XtraLayout.LayoutControlItem();
			this.LayoutControlItem29 = new DevExpress.XtraLayout.LayoutControlItem();
			this.PanelControl2 = new DevExpress.XtraEditors.PanelControl();
			this.GridBand2 = new DevExpress.XtraGrid.Views.BandedGrid.GridBand();
			this.GridBand1 = new DevExpress.XtraGrid.Views.BandedGrid.GridBand();
			this.TextEdit1 = new DevExpress.XtraEditors.TextEdit();
			((System.ComponentModel.ISupportInitialize)this.navbar).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.layoutControl1).BeginInit();
			this.layoutControl1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.flx).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txt_seachtxt.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_sech_cols.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.chk_colmnsumm.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txt_condition.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_operator.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_con_fields.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_gp2.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_gp1.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txt_to_dt.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txt_frm_dt.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txt_account.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_account.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txt_menu.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_type.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.chk_editable.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_comp.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.layoutControlGroup1).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.layoutControlGroup2).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem2).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem1).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem12).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem13).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem14).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem3).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem8).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem11).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem6).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem7).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem16).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem10).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem15).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem9).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem5).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem4).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.lc_find).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem30).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem31).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem32).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem35).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem36).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem33).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControl2).BeginInit();
			this.LayoutControl2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.pbar.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlGroup3).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem19).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem20).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem18).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem17).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem34).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.dckmanger).BeginInit();
			this.dp_property.SuspendLayout();
			this.DockPanel1_Container.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.LayoutControl3).BeginInit();
			this.LayoutControl3.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.GroupControl1).BeginInit();
			this.GroupControl1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.FLX_PRO).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.GroupControl2).BeginInit();
			this.GroupControl2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.chk_saveas.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txt_name.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txt_fmla_edit.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.lst_fmla_flds).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlGroup4).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem22).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem21).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlGroup5).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem23).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem25).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem26).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem24).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem27).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem28).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem29).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.PanelControl2).BeginInit();
			this.PanelControl2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.TextEdit1.Properties).BeginInit();
			this.SuspendLayout();
			//
			//navbar
			//
			this.navbar.ActiveGroup = null;
			this.navbar.Appearance.Background.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.Background.Options.UseFont = true;
			this.navbar.Appearance.Button.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.Button.Options.UseFont = true;
			this.navbar.Appearance.ButtonDisabled.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.ButtonDisabled.Options.UseFont = true;
			this.navbar.Appearance.ButtonHotTracked.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.ButtonHotTracked.Options.UseFont = true;
			this.navbar.Appearance.ButtonPressed.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.ButtonPressed.Options.UseFont = true;
			this.navbar.Appearance.GroupBackground.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.GroupBackground.Options.UseFont = true;
			this.navbar.Appearance.GroupHeader.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.GroupHeader.Options.UseFont = true;
			this.navbar.Appearance.GroupHeaderActive.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.GroupHeaderActive.Options.UseFont = true;
			this.navbar.Appearance.GroupHeaderHotTracked.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.GroupHeaderHotTracked.Options.UseFont = true;
			this.navbar.Appearance.GroupHeaderPressed.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.GroupHeaderPressed.Options.UseFont = true;
			this.navbar.Appearance.Hint.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.Hint.Options.UseFont = true;
			this.navbar.Appearance.Item.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.Item.Options.UseFont = true;
			this.navbar.Appearance.ItemActive.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.ItemActive.Options.UseFont = true;
			this.navbar.Appearance.ItemDisabled.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.ItemDisabled.Options.UseFont = true;
			this.navbar.Appearance.ItemHotTracked.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.ItemHotTracked.Options.UseFont = true;
			this.navbar.Appearance.ItemPressed.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.ItemPressed.Options.UseFont = true;
			this.navbar.Appearance.LinkDropTarget.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.LinkDropTarget.Options.UseFont = true;
			this.navbar.Appearance.NavigationPaneHeader.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.navbar.Appearance.NavigationPaneHeader.Options.UseFont = true;
			this.navbar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat;
			this.navbar.Dock = System.Windows.Forms.DockStyle.Left;
			this.navbar.DragDropFlags = DevExpress.XtraNavBar.NavBarDragDrop.None;
			this.navbar.Location = new System.Drawing.Point(0, 0);
			this.navbar.Name = "navbar";
			this.navbar.OptionsNavPane.ExpandedWidth = 251;
			this.navbar.PaintStyleKind = DevExpress.XtraNavBar.NavBarViewKind.ExplorerBar;
			this.navbar.Size = new System.Drawing.Size(193, 502);
			this.navbar.StoreDefaultPaintStyleName = true;
			this.navbar.TabIndex = 0;
			this.navbar.TabStop = true;
			this.navbar.Text = "NavBarControl1";
			//
			//layoutControl1
			//
			this.layoutControl1.Controls.Add(this.lbl_sig);
			this.layoutControl1.Controls.Add(this.flx);
			this.layoutControl1.Controls.Add(this.btn_next);
			this.layoutControl1.Controls.Add(this.lbl_fnd_resut);
			this.layoutControl1.Controls.Add(this.txt_seachtxt);
			this.layoutControl1.Controls.Add(this.cmb_sech_cols);
			this.layoutControl1.Controls.Add(this.LabelControl1);
			this.layoutControl1.Controls.Add(this.btn_prev);
			this.layoutControl1.Controls.Add(this.chk_colmnsumm);
			this.layoutControl1.Controls.Add(this.txt_condition);
			this.layoutControl1.Controls.Add(this.cmb_operator);
			this.layoutControl1.Controls.Add(this.cmb_con_fields);
			this.layoutControl1.Controls.Add(this.cmb_gp2);
			this.layoutControl1.Controls.Add(this.cmb_gp1);
			this.layoutControl1.Controls.Add(this.txt_to_dt);
			this.layoutControl1.Controls.Add(this.txt_frm_dt);
			this.layoutControl1.Controls.Add(this.txt_account);
			this.layoutControl1.Controls.Add(this.cmb_account);
			this.layoutControl1.Controls.Add(this.txt_menu);
			this.layoutControl1.Controls.Add(this.cmb_type);
			this.layoutControl1.Controls.Add(this.chk_editable);
			this.layoutControl1.Controls.Add(this.cmb_comp);
			this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.layoutControl1.Location = new System.Drawing.Point(2, 2);
			this.layoutControl1.Name = "layoutControl1";
			this.layoutControl1.Root = this.layoutControlGroup1;
			this.layoutControl1.Size = new System.Drawing.Size(487, 468);
			this.layoutControl1.TabIndex = 2;
			this.layoutControl1.Text = "layoutControl1";
			//
			//lbl_sig
			//
			this.lbl_sig.Appearance.BackColor2 = System.Drawing.Color.White;
			this.lbl_sig.Appearance.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lbl_sig.Appearance.ForeColor = System.Drawing.Color.Maroon;
			this.lbl_sig.Appearance.Options.UseFont = true;
			this.lbl_sig.Appearance.Options.UseForeColor = true;
			this.lbl_sig.Location = new System.Drawing.Point(408, 158);
			this.lbl_sig.Name = "lbl_sig";
			this.lbl_sig.Size = new System.Drawing.Size(219, 14);
			this.lbl_sig.StyleController = this.layoutControl1;
			this.lbl_sig.TabIndex = 42;
			this.lbl_sig.Text = "Average: 0.00  Count: 0  Sum: 0.00";
			//
			//flx
			//
			this.flx.AllowEditing = false;
			this.flx.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free;
			this.flx.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None;
			this.flx.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor;
			this.flx.AutoSearchDelay = 2d;
			this.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D;
			this.flx.ColumnInfo = "10,1,0,0,0,100,Columns:";
			this.flx.ContextMenuStrip = this.cmstrip;
			this.flx.Font = new System.Drawing.Font("Tahoma", 9.75F);
			this.flx.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None;
			this.flx.Location = new System.Drawing.Point(2, 176);
			this.flx.Name = "flx";
			this.flx.Rows.DefaultSize = 20;
			this.flx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox;
			this.flx.ShowCellLabels = true;
			this.flx.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None;
			this.flx.Size = new System.Drawing.Size(625, 273);
			this.flx.StyleInfo = resources.GetString("flx.StyleInfo");
			this.flx.TabIndex = 18;
			//
			//cmstrip
			//
			this.cmstrip.Name = "cmstrip";
			this.cmstrip.Size = new System.Drawing.Size(61, 4);
			//
			//btn_next
			//
			this.btn_next.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_next.Appearance.Options.UseFont = true;
			this.btn_next.Location = new System.Drawing.Point(521, 129);
			this.btn_next.Name = "btn_next";
			this.btn_next.Size = new System.Drawing.Size(105, 23);
			this.btn_next.StyleController = this.layoutControl1;
			this.btn_next.TabIndex = 38;
			this.btn_next.Text = "Next [Ctrl+PgDn]";
			//
			//lbl_fnd_resut
			//
			this.lbl_fnd_resut.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lbl_fnd_resut.Appearance.ForeColor = System.Drawing.Color.Maroon;
			this.lbl_fnd_resut.Appearance.Options.UseFont = true;
			this.lbl_fnd_resut.Appearance.Options.UseForeColor = true;
			this.lbl_fnd_resut.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal;
			this.lbl_fnd_resut.Location = new System.Drawing.Point(281, 133);
			this.lbl_fnd_resut.Name = "lbl_fnd_resut";
			this.lbl_fnd_resut.Size = new System.Drawing.Size(100, 16);
			this.lbl_fnd_resut.StyleController = this.layoutControl1;
			this.lbl_fnd_resut.TabIndex = 34;
			this.lbl_fnd_resut.Text = "0 Match ";
			//
			//txt_seachtxt
			//
			this.txt_seachtxt.EnterMoveNextControl = true;
			this.txt_seachtxt.Location = new System.Drawing.Point(212, 129);
			this.txt_seachtxt.Name = "txt_seachtxt";
			this.txt_seachtxt.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_seachtxt.Properties.Appearance.Options.UseFont = true;
			this.txt_seachtxt.Size = new System.Drawing.Size(61, 22);
			this.txt_seachtxt.StyleController = this.layoutControl1;
			this.txt_seachtxt.TabIndex = 33;
			//
			//cmb_sech_cols
			//
			this.cmb_sech_cols.EnterMoveNextControl = true;
			this.cmb_sech_cols.Location = new System.Drawing.Point(67, 129);
			this.cmb_sech_cols.Name = "cmb_sech_cols";
			this.cmb_sech_cols.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_sech_cols.Properties.Appearance.Options.UseFont = true;
			this.cmb_sech_cols.Properties.AppearanceDropDown.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_sech_cols.Properties.AppearanceDropDown.Options.UseFont = true;
			this.cmb_sech_cols.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
				new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
			});
			this.cmb_sech_cols.Properties.DropDownRows = 25;
			this.cmb_sech_cols.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick;
			this.cmb_sech_cols.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
			this.cmb_sech_cols.Size = new System.Drawing.Size(77, 22);
			this.cmb_sech_cols.StyleController = this.layoutControl1;
			this.cmb_sech_cols.TabIndex = 32;
			//
			//LabelControl1
			//
			this.LabelControl1.Appearance.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LabelControl1.Appearance.Options.UseFont = true;
			this.LabelControl1.Location = new System.Drawing.Point(2, 158);
			this.LabelControl1.Name = "LabelControl1";
			this.LabelControl1.Size = new System.Drawing.Size(402, 13);
			this.LabelControl1.StyleController = this.layoutControl1;
			this.LabelControl1.TabIndex = 31;
			this.LabelControl1.Text = "Use F3 to Properties | Right Click to more options | Press Ctrl+F to Find";
			//
			//btn_prev
			//
			this.btn_prev.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_prev.Appearance.Options.UseFont = true;
			this.btn_prev.Location = new System.Drawing.Point(389, 129);
			this.btn_prev.Name = "btn_prev";
			this.btn_prev.Size = new System.Drawing.Size(128, 23);
			this.btn_prev.StyleController = this.layoutControl1;
			this.btn_prev.TabIndex = 37;
			this.btn_prev.Text = "Previous [Ctrl+PgUp]";
			//
			//chk_colmnsumm
			//
			this.chk_colmnsumm.EnterMoveNextControl = true;
			this.chk_colmnsumm.Location = new System.Drawing.Point(547, 52);
			this.chk_colmnsumm.Name = "chk_colmnsumm";
			this.chk_colmnsumm.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.chk_colmnsumm.Properties.Appearance.Options.UseFont = true;
			this.chk_colmnsumm.Properties.Caption = "Summary";
			this.chk_colmnsumm.Size = new System.Drawing.Size(77, 20);
			this.chk_colmnsumm.StyleController = this.layoutControl1;
			this.chk_colmnsumm.TabIndex = 29;
			//
			//txt_condition
			//
			this.txt_condition.EnterMoveNextControl = true;
			this.txt_condition.Location = new System.Drawing.Point(330, 78);
			this.txt_condition.Name = "txt_condition";
			this.txt_condition.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_condition.Properties.Appearance.Options.UseFont = true;
			this.txt_condition.Size = new System.Drawing.Size(71, 22);
			this.txt_condition.StyleController = this.layoutControl1;
			this.txt_condition.TabIndex = 27;
			//
			//cmb_operator
			//
			this.cmb_operator.EnterMoveNextControl = true;
			this.cmb_operator.Location = new System.Drawing.Point(276, 78);
			this.cmb_operator.Name = "cmb_operator";
			this.cmb_operator.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_operator.Properties.Appearance.Options.UseFont = true;
			this.cmb_operator.Properties.AppearanceDropDown.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_operator.Properties.AppearanceDropDown.Options.UseFont = true;
			this.cmb_operator.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
				new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
			});
			this.cmb_operator.Properties.Items.AddRange(new object[] {
				"=",
				"<>",
				">",
				"<",
				"NOT Like",
				"Like"
			});
			this.cmb_operator.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick;
			this.cmb_operator.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
			this.cmb_operator.Size = new System.Drawing.Size(50, 22);
			this.cmb_operator.StyleController = this.layoutControl1;
			this.cmb_operator.TabIndex = 26;
			//
			//cmb_con_fields
			//
			this.cmb_con_fields.EnterMoveNextControl = true;
			this.cmb_con_fields.Location = new System.Drawing.Point(107, 78);
			this.cmb_con_fields.Name = "cmb_con_fields";
			this.cmb_con_fields.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_con_fields.Properties.Appearance.Options.UseFont = true;
			this.cmb_con_fields.Properties.AppearanceDropDown.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_con_fields.Properties.AppearanceDropDown.Options.UseFont = true;
			this.cmb_con_fields.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
				new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
			});
			this.cmb_con_fields.Properties.DropDownRows = 25;
			this.cmb_con_fields.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick;
			this.cmb_con_fields.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
			this.cmb_con_fields.Size = new System.Drawing.Size(165, 22);
			this.cmb_con_fields.StyleController = this.layoutControl1;
			this.cmb_con_fields.TabIndex = 25;
			//
			//cmb_gp2
			//
			this.cmb_gp2.EnterMoveNextControl = true;
			this.cmb_gp2.Location = new System.Drawing.Point(460, 78);
			this.cmb_gp2.Name = "cmb_gp2";
			this.cmb_gp2.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_gp2.Properties.Appearance.Options.UseFont = true;
			this.cmb_gp2.Properties.AppearanceDropDown.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_gp2.Properties.AppearanceDropDown.Options.UseFont = true;
			this.cmb_gp2.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
				new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
			});
			this.cmb_gp2.Properties.DropDownRows = 25;
			this.cmb_gp2.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick;
			this.cmb_gp2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
			this.cmb_gp2.Size = new System.Drawing.Size(83, 22);
			this.cmb_gp2.StyleController = this.layoutControl1;
			this.cmb_gp2.TabIndex = 24;
			//
			//cmb_gp1
			//
			this.cmb_gp1.EnterMoveNextControl = true;
			this.cmb_gp1.Location = new System.Drawing.Point(460, 52);
			this.cmb_gp1.Name = "cmb_gp1";
			this.cmb_gp1.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_gp1.Properties.Appearance.Options.UseFont = true;
			this.cmb_gp1.Properties.AppearanceDropDown.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_gp1.Properties.AppearanceDropDown.Options.UseFont = true;
			this.cmb_gp1.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
				new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
			});
			this.cmb_gp1.Properties.DropDownRows = 25;
			this.cmb_gp1.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick;
			this.cmb_gp1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
			this.cmb_gp1.Size = new System.Drawing.Size(83, 22);
			this.cmb_gp1.StyleController = this.layoutControl1;
			this.cmb_gp1.TabIndex = 23;
			//
			//txt_to_dt
			//
			this.txt_to_dt.EditValue = "";
			this.txt_to_dt.EnterMoveNextControl = true;
			this.txt_to_dt.Location = new System.Drawing.Point(417, 26);
			this.txt_to_dt.Name = "txt_to_dt";
			this.txt_to_dt.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_to_dt.Properties.Appearance.Options.UseFont = true;
			this.txt_to_dt.Properties.Mask.EditMask = "99/99/9999";
			this.txt_to_dt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple;
			this.txt_to_dt.Size = new System.Drawing.Size(65, 22);
			this.txt_to_dt.StyleController = this.layoutControl1;
			this.txt_to_dt.TabIndex = 19;
			//
			//txt_frm_dt
			//
			this.txt_frm_dt.EditValue = "";
			this.txt_frm_dt.EnterMoveNextControl = true;
			this.txt_frm_dt.Location = new System.Drawing.Point(316, 26);
			this.txt_frm_dt.Name = "txt_frm_dt";
			this.txt_frm_dt.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_frm_dt.Properties.Appearance.Options.UseFont = true;
			this.txt_frm_dt.Properties.Mask.EditMask = "99/99/9999";
			this.txt_frm_dt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple;
			this.txt_frm_dt.Size = new System.Drawing.Size(72, 22);
			this.txt_frm_dt.StyleController = this.layoutControl1;
			this.txt_frm_dt.TabIndex = 18;
			//
			//txt_account
			//
			this.txt_account.EnterMoveNextControl = true;
			this.txt_account.Location = new System.Drawing.Point(149, 26);
			this.txt_account.Name = "txt_account";
			this.txt_account.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.False;
			this.txt_account.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_account.Properties.Appearance.Options.UseFont = true;
			this.txt_account.Properties.AppearanceDropDown.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_account.Properties.AppearanceDropDown.Options.UseFont = true;
			this.txt_account.Properties.AppearanceDropDownHeader.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_account.Properties.AppearanceDropDownHeader.Options.UseFont = true;
			this.txt_account.Properties.AppearanceFocused.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_account.Properties.AppearanceFocused.Options.UseFont = true;
			this.txt_account.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
				new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
			});
			this.txt_account.Properties.DropDownRows = 15;
			this.txt_account.Properties.ImmediatePopup = true;
			this.txt_account.Properties.NullText = "";
			this.txt_account.Properties.NullValuePromptShowForEmptyValue = true;
			this.txt_account.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard;
			this.txt_account.Size = new System.Drawing.Size(123, 22);
			this.txt_account.StyleController = this.layoutControl1;
			this.txt_account.TabIndex = 15;
			//
			//cmb_account
			//
			this.cmb_account.EnterMoveNextControl = true;
			this.cmb_account.Location = new System.Drawing.Point(50, 26);
			this.cmb_account.Name = "cmb_account";
			this.cmb_account.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_account.Properties.Appearance.Options.UseFont = true;
			this.cmb_account.Properties.AppearanceDropDown.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_account.Properties.AppearanceDropDown.Options.UseFont = true;
			this.cmb_account.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
				new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
			});
			this.cmb_account.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
			this.cmb_account.Properties.DropDownRows = 15;
			this.cmb_account.Properties.Items.AddRange(new object[] {
				"Account",
				"A/C With Add",
				"Party Group",
				"Broker",
				"Haste",
				"City",
				"State",
				"Area",
				"Bill Date",
				"Month",
				"Company"
			});
			this.cmb_account.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick;
			this.cmb_account.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
			this.cmb_account.Size = new System.Drawing.Size(95, 22);
			this.cmb_account.StyleController = this.layoutControl1;
			this.cmb_account.TabIndex = 20;
			//
			//txt_menu
			//
			this.txt_menu.EnterMoveNextControl = true;
			this.txt_menu.Location = new System.Drawing.Point(50, 52);
			this.txt_menu.Name = "txt_menu";
			this.txt_menu.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_menu.Properties.Appearance.Options.UseFont = true;
			this.txt_menu.Properties.AppearanceDropDown.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_menu.Properties.AppearanceDropDown.Options.UseFont = true;
			this.txt_menu.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
				new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
			});
			this.txt_menu.Size = new System.Drawing.Size(222, 22);
			this.txt_menu.StyleController = this.layoutControl1;
			this.txt_menu.TabIndex = 16;
			//
			//cmb_type
			//
			this.cmb_type.EnterMoveNextControl = true;
			this.cmb_type.Location = new System.Drawing.Point(316, 52);
			this.cmb_type.Name = "cmb_type";
			this.cmb_type.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_type.Properties.Appearance.Options.UseFont = true;
			this.cmb_type.Properties.AppearanceDropDown.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_type.Properties.AppearanceDropDown.Options.UseFont = true;
			this.cmb_type.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
				new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
			});
			this.cmb_type.Properties.Items.AddRange(new object[] {
				"Whole",
				"Full Paid",
				"Part Paid",
				"Pending"
			});
			this.cmb_type.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick;
			this.cmb_type.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
			this.cmb_type.Size = new System.Drawing.Size(85, 22);
			this.cmb_type.StyleController = this.layoutControl1;
			this.cmb_type.TabIndex = 21;
			//
			//chk_editable
			//
			this.chk_editable.EnterMoveNextControl = true;
			this.chk_editable.Location = new System.Drawing.Point(547, 78);
			this.chk_editable.Name = "chk_editable";
			this.chk_editable.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.chk_editable.Properties.Appearance.Options.UseFont = true;
			this.chk_editable.Properties.Caption = "Editable";
			this.chk_editable.Size = new System.Drawing.Size(77, 20);
			this.chk_editable.StyleController = this.layoutControl1;
			this.chk_editable.TabIndex = 28;
			//
			//cmb_comp
			//
			this.cmb_comp.EditValue = "";
			this.cmb_comp.Location = new System.Drawing.Point(549, 26);
			this.cmb_comp.Name = "cmb_comp";
			this.cmb_comp.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_comp.Properties.Appearance.Options.UseFont = true;
			this.cmb_comp.Properties.AppearanceDropDown.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmb_comp.Properties.AppearanceDropDown.Options.UseFont = true;
			this.cmb_comp.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
				new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
			});
			this.cmb_comp.Size = new System.Drawing.Size(75, 22);
			this.cmb_comp.StyleController = this.layoutControl1;
			this.cmb_comp.TabIndex = 22;
			//
			//layoutControlGroup1
			//
			this.layoutControlGroup1.AppearanceGroup.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.layoutControlGroup1.AppearanceGroup.Options.UseFont = true;
			this.layoutControlGroup1.CustomizationFormText = "layoutControlGroup1";
			this.layoutControlGroup1.GroupBordersVisible = false;
			this.layoutControlGroup1.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
				this.layoutControlGroup2,
				this.LayoutControlItem5,
				this.LayoutControlItem4,
				this.lc_find,
				this.LayoutControlItem33
			});
			this.layoutControlGroup1.Location = new System.Drawing.Point(0, 0);
			this.layoutControlGroup1.Name = "layoutControlGroup1";
			this.layoutControlGroup1.Size = new System.Drawing.Size(629, 451);
			this.layoutControlGroup1.TextVisible = false;
			//
			//layoutControlGroup2
			//
			this.layoutControlGroup2.AppearanceGroup.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.layoutControlGroup2.AppearanceGroup.Options.UseFont = true;
			this.layoutControlGroup2.CustomizationFormText = "Options";
			this.layoutControlGroup2.ExpandButtonVisible = true;
			this.layoutControlGroup2.ExpandOnDoubleClick = true;
			this.layoutControlGroup2.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
				this.LayoutControlItem2,
				this.LayoutControlItem1,
				this.LayoutControlItem12,
				this.LayoutControlItem13,
				this.LayoutControlItem14,
				this.LayoutControlItem3,
				this.LayoutControlItem8,
				this.LayoutControlItem11,
				this.LayoutControlItem6,
				this.LayoutControlItem7,
				this.LayoutControlItem16,
				this.LayoutControlItem10,
				this.LayoutControlItem15,
				this.LayoutControlItem9
			});
			this.layoutControlGroup2.Location = new System.Drawing.Point(0, 0);
			this.layoutControlGroup2.Name = "layoutControlGroup2";
			this.layoutControlGroup2.OptionsToolTip.ToolTip = "Double-click the group caption to expand/collapse the group.";
			this.layoutControlGroup2.OptionsToolTip.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand;
			this.layoutControlGroup2.Padding = new DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1);
			this.layoutControlGroup2.Size = new System.Drawing.Size(629, 105);
			this.layoutControlGroup2.Spacing = new DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1);
			this.layoutControlGroup2.Text = "Report Filter";
			//
			//LayoutControlItem2
			//
			this.LayoutControlItem2.Control = this.txt_account;
			this.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2";
			this.LayoutControlItem2.Location = new System.Drawing.Point(144, 0);
			this.LayoutControlItem2.Name = "LayoutControlItem2";
			this.LayoutControlItem2.Size = new System.Drawing.Size(127, 26);
			this.LayoutControlItem2.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem2.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem2.TextToControlDistance = 0;
			this.LayoutControlItem2.TextVisible = false;
			//
			//LayoutControlItem1
			//
			this.LayoutControlItem1.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem1.Control = this.cmb_account;
			this.LayoutControlItem1.CustomizationFormText = "Group 1:";
			this.LayoutControlItem1.Location = new System.Drawing.Point(0, 0);
			this.LayoutControlItem1.Name = "LayoutControlItem1";
			this.LayoutControlItem1.Size = new System.Drawing.Size(144, 26);
			this.LayoutControlItem1.Text = "Select:";
			this.LayoutControlItem1.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem1.TextSize = new System.Drawing.Size(40, 16);
			this.LayoutControlItem1.TextToControlDistance = 5;
			//
			//LayoutControlItem12
			//
			this.LayoutControlItem12.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem12.Control = this.cmb_con_fields;
			this.LayoutControlItem12.CustomizationFormText = "Condition, if any:";
			this.LayoutControlItem12.Location = new System.Drawing.Point(0, 52);
			this.LayoutControlItem12.Name = "LayoutControlItem12";
			this.LayoutControlItem12.Size = new System.Drawing.Size(271, 26);
			this.LayoutControlItem12.Text = "Condition, if any:";
			this.LayoutControlItem12.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem12.TextSize = new System.Drawing.Size(97, 16);
			this.LayoutControlItem12.TextToControlDistance = 5;
			//
			//LayoutControlItem13
			//
			this.LayoutControlItem13.Control = this.cmb_operator;
			this.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13";
			this.LayoutControlItem13.Location = new System.Drawing.Point(271, 52);
			this.LayoutControlItem13.Name = "LayoutControlItem13";
			this.LayoutControlItem13.Size = new System.Drawing.Size(54, 26);
			this.LayoutControlItem13.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem13.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem13.TextToControlDistance = 0;
			this.LayoutControlItem13.TextVisible = false;
			//
			//LayoutControlItem14
			//
			this.LayoutControlItem14.Control = this.txt_condition;
			this.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14";
			this.LayoutControlItem14.Location = new System.Drawing.Point(325, 52);
			this.LayoutControlItem14.Name = "LayoutControlItem14";
			this.LayoutControlItem14.Size = new System.Drawing.Size(75, 26);
			this.LayoutControlItem14.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem14.TextVisible = false;
			//
			//LayoutControlItem3
			//
			this.LayoutControlItem3.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem3.Control = this.txt_menu;
			this.LayoutControlItem3.CustomizationFormText = "Menu:";
			this.LayoutControlItem3.Location = new System.Drawing.Point(0, 26);
			this.LayoutControlItem3.Name = "LayoutControlItem3";
			this.LayoutControlItem3.Size = new System.Drawing.Size(271, 26);
			this.LayoutControlItem3.Text = "Book: ";
			this.LayoutControlItem3.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem3.TextSize = new System.Drawing.Size(36, 16);
			this.LayoutControlItem3.TextToControlDistance = 9;
			//
			//LayoutControlItem8
			//
			this.LayoutControlItem8.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem8.Control = this.cmb_type;
			this.LayoutControlItem8.CustomizationFormText = "Type:";
			this.LayoutControlItem8.Location = new System.Drawing.Point(271, 26);
			this.LayoutControlItem8.Name = "LayoutControlItem8";
			this.LayoutControlItem8.Size = new System.Drawing.Size(129, 26);
			this.LayoutControlItem8.Text = "Type:";
			this.LayoutControlItem8.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem8.TextSize = new System.Drawing.Size(33, 16);
			this.LayoutControlItem8.TextToControlDistance = 7;
			//
			//LayoutControlItem11
			//
			this.LayoutControlItem11.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem11.Control = this.cmb_gp2;
			this.LayoutControlItem11.CustomizationFormText = "Group 3:";
			this.LayoutControlItem11.Location = new System.Drawing.Point(400, 52);
			this.LayoutControlItem11.Name = "LayoutControlItem11";
			this.LayoutControlItem11.Size = new System.Drawing.Size(142, 26);
			this.LayoutControlItem11.Text = "Group 3:";
			this.LayoutControlItem11.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem11.TextSize = new System.Drawing.Size(50, 16);
			this.LayoutControlItem11.TextToControlDistance = 5;
			//
			//LayoutControlItem6
			//
			this.LayoutControlItem6.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem6.Control = this.txt_frm_dt;
			this.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6";
			this.LayoutControlItem6.Location = new System.Drawing.Point(271, 0);
			this.LayoutControlItem6.Name = "LayoutControlItem6";
			this.LayoutControlItem6.Size = new System.Drawing.Size(116, 26);
			this.LayoutControlItem6.Text = "From:";
			this.LayoutControlItem6.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem6.TextSize = new System.Drawing.Size(35, 16);
			this.LayoutControlItem6.TextToControlDistance = 5;
			//
			//LayoutControlItem7
			//
			this.LayoutControlItem7.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem7.Control = this.txt_to_dt;
			this.LayoutControlItem7.CustomizationFormText = "To:";
			this.LayoutControlItem7.Location = new System.Drawing.Point(387, 0);
			this.LayoutControlItem7.Name = "LayoutControlItem7";
			this.LayoutControlItem7.Size = new System.Drawing.Size(94, 26);
			this.LayoutControlItem7.Text = "To:";
			this.LayoutControlItem7.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem7.TextSize = new System.Drawing.Size(20, 16);
			this.LayoutControlItem7.TextToControlDistance = 5;
			//
			//LayoutControlItem16
			//
			this.LayoutControlItem16.Control = this.chk_colmnsumm;
			this.LayoutControlItem16.ControlAlignment = System.Drawing.ContentAlignment.MiddleRight;
			this.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16";
			this.LayoutControlItem16.Location = new System.Drawing.Point(542, 26);
			this.LayoutControlItem16.Name = "LayoutControlItem16";
			this.LayoutControlItem16.Size = new System.Drawing.Size(81, 26);
			this.LayoutControlItem16.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem16.TextVisible = false;
			//
			//LayoutControlItem10
			//
			this.LayoutControlItem10.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem10.Control = this.cmb_gp1;
			this.LayoutControlItem10.CustomizationFormText = "Group 2:";
			this.LayoutControlItem10.Location = new System.Drawing.Point(400, 26);
			this.LayoutControlItem10.Name = "LayoutControlItem10";
			this.LayoutControlItem10.Size = new System.Drawing.Size(142, 26);
			this.LayoutControlItem10.Text = "Group 2:";
			this.LayoutControlItem10.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem10.TextSize = new System.Drawing.Size(50, 16);
			this.LayoutControlItem10.TextToControlDistance = 5;
			//
			//LayoutControlItem15
			//
			this.LayoutControlItem15.Control = this.chk_editable;
			this.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15";
			this.LayoutControlItem15.Location = new System.Drawing.Point(542, 52);
			this.LayoutControlItem15.Name = "LayoutControlItem15";
			this.LayoutControlItem15.Size = new System.Drawing.Size(81, 26);
			this.LayoutControlItem15.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem15.TextVisible = false;
			//
			//LayoutControlItem9
			//
			this.LayoutControlItem9.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem9.Control = this.cmb_comp;
			this.LayoutControlItem9.CustomizationFormText = "Company:";
			this.LayoutControlItem9.Location = new System.Drawing.Point(481, 0);
			this.LayoutControlItem9.Name = "LayoutControlItem9";
			this.LayoutControlItem9.Size = new System.Drawing.Size(142, 26);
			this.LayoutControlItem9.Text = "Company:";
			this.LayoutControlItem9.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem9.TextSize = new System.Drawing.Size(58, 16);
			this.LayoutControlItem9.TextToControlDistance = 5;
			//
			//LayoutControlItem5
			//
			this.LayoutControlItem5.Control = this.flx;
			this.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5";
			this.LayoutControlItem5.Location = new System.Drawing.Point(0, 174);
			this.LayoutControlItem5.Name = "LayoutControlItem5";
			this.LayoutControlItem5.Size = new System.Drawing.Size(629, 277);
			this.LayoutControlItem5.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem5.TextVisible = false;
			//
			//LayoutControlItem4
			//
			this.LayoutControlItem4.Control = this.LabelControl1;
			this.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4";
			this.LayoutControlItem4.Location = new System.Drawing.Point(0, 156);
			this.LayoutControlItem4.Name = "LayoutControlItem4";
			this.LayoutControlItem4.Size = new System.Drawing.Size(406, 18);
			this.LayoutControlItem4.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem4.TextVisible = false;
			//
			//lc_find
			//
			this.lc_find.CustomizationFormText = "Find [Ctrl+F]";
			this.lc_find.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText;
			this.lc_find.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
				this.LayoutControlItem30,
				this.LayoutControlItem31,
				this.LayoutControlItem32,
				this.LayoutControlItem35,
				this.LayoutControlItem36
			});
			this.lc_find.Location = new System.Drawing.Point(0, 105);
			this.lc_find.Name = "lc_find";
			this.lc_find.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
			this.lc_find.Size = new System.Drawing.Size(629, 51);
			this.lc_find.Spacing = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
			this.lc_find.Text = "Find [Ctrl+F]";
			//
			//LayoutControlItem30
			//
			this.LayoutControlItem30.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem30.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem30.Control = this.cmb_sech_cols;
			this.LayoutControlItem30.CustomizationFormText = "Look In:";
			this.LayoutControlItem30.Location = new System.Drawing.Point(0, 0);
			this.LayoutControlItem30.Name = "LayoutControlItem30";
			this.LayoutControlItem30.Size = new System.Drawing.Size(145, 28);
			this.LayoutControlItem30.Text = "Look In:";
			this.LayoutControlItem30.TextSize = new System.Drawing.Size(61, 16);
			//
			//LayoutControlItem31
			//
			this.LayoutControlItem31.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlItem31.AppearanceItemCaption.Options.UseFont = true;
			this.LayoutControlItem31.Control = this.txt_seachtxt;
			this.LayoutControlItem31.CustomizationFormText = "Find what:";
			this.LayoutControlItem31.Location = new System.Drawing.Point(145, 0);
			this.LayoutControlItem31.Name = "LayoutControlItem31";
			this.LayoutControlItem31.Size = new System.Drawing.Size(129, 28);
			this.LayoutControlItem31.Text = "Find what:";
			this.LayoutControlItem31.TextSize = new System.Drawing.Size(61, 16);
			//
			//LayoutControlItem32
			//
			this.LayoutControlItem32.Control = this.lbl_fnd_resut;
			this.LayoutControlItem32.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.LayoutControlItem32.CustomizationFormText = "LayoutControlItem32";
			this.LayoutControlItem32.Location = new System.Drawing.Point(274, 0);
			this.LayoutControlItem32.Name = "LayoutControlItem32";
			this.LayoutControlItem32.Padding = new DevExpress.XtraLayout.Utils.Padding(6, 6, 6, 6);
			this.LayoutControlItem32.Size = new System.Drawing.Size(112, 28);
			this.LayoutControlItem32.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem32.TextVisible = false;
			//
			//LayoutControlItem35
			//
			this.LayoutControlItem35.Control = this.btn_prev;
			this.LayoutControlItem35.CustomizationFormText = "LayoutControlItem35";
			this.LayoutControlItem35.Location = new System.Drawing.Point(386, 0);
			this.LayoutControlItem35.Name = "LayoutControlItem35";
			this.LayoutControlItem35.Size = new System.Drawing.Size(132, 28);
			this.LayoutControlItem35.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem35.TextVisible = false;
			//
			//LayoutControlItem36
			//
			this.LayoutControlItem36.Control = this.btn_next;
			this.LayoutControlItem36.CustomizationFormText = "LayoutControlItem36";
			this.LayoutControlItem36.Location = new System.Drawing.Point(518, 0);
			this.LayoutControlItem36.Name = "LayoutControlItem36";
			this.LayoutControlItem36.Size = new System.Drawing.Size(109, 28);
			this.LayoutControlItem36.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem36.TextVisible = false;
			//
			//LayoutControlItem33
			//
			this.LayoutControlItem33.Control = this.lbl_sig;
			this.LayoutControlItem33.ControlAlignment = System.Drawing.ContentAlignment.MiddleRight;
			this.LayoutControlItem33.CustomizationFormText = "LayoutControlItem33";
			this.LayoutControlItem33.Location = new System.Drawing.Point(406, 156);
			this.LayoutControlItem33.Name = "LayoutControlItem33";
			this.LayoutControlItem33.Size = new System.Drawing.Size(223, 18);
			this.LayoutControlItem33.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem33.TextVisible = false;
			//
			//btn_show
			//
			this.btn_show.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_show.Appearance.Options.UseFont = true;
			this.btn_show.Location = new System.Drawing.Point(237, 2);
			this.btn_show.Name = "btn_show";
			this.btn_show.Size = new System.Drawing.Size(69, 23);
			this.btn_show.StyleController = this.LayoutControl2;
			this.btn_show.TabIndex = 30;
			this.btn_show.Text = "Show [F5]";
			//
			//LayoutControl2
			//
			this.LayoutControl2.Controls.Add(this.btn_proper);
			this.LayoutControl2.Controls.Add(this.pbar);
			this.LayoutControl2.Controls.Add(this.btn_print);
			this.LayoutControl2.Controls.Add(this.btn_close);
			this.LayoutControl2.Controls.Add(this.btn_show);
			this.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.LayoutControl2.Location = new System.Drawing.Point(2, 470);
			this.LayoutControl2.Name = "LayoutControl2";
			this.LayoutControl2.Root = this.LayoutControlGroup3;
			this.LayoutControl2.Size = new System.Drawing.Size(487, 30);
			this.LayoutControl2.TabIndex = 3;
			this.LayoutControl2.Text = "LayoutControl2";
			//
			//btn_proper
			//
			this.btn_proper.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_proper.Appearance.Options.UseFont = true;
			this.btn_proper.Location = new System.Drawing.Point(138, 2);
			this.btn_proper.Name = "btn_proper";
			this.btn_proper.Size = new System.Drawing.Size(95, 23);
			this.btn_proper.StyleController = this.LayoutControl2;
			this.btn_proper.TabIndex = 43;
			this.btn_proper.Text = "Properties [F3]";
			//
			//pbar
			//
			this.pbar.Location = new System.Drawing.Point(2, 2);
			this.pbar.Name = "pbar";
			this.pbar.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.pbar.Properties.ShowTitle = true;
			this.pbar.Properties.Step = 1;
			this.pbar.Size = new System.Drawing.Size(132, 18);
			this.pbar.StyleController = this.LayoutControl2;
			this.pbar.TabIndex = 7;
			//
			//btn_print
			//
			this.btn_print.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_print.Appearance.Options.UseFont = true;
			this.btn_print.Location = new System.Drawing.Point(310, 2);
			this.btn_print.Name = "btn_print";
			this.btn_print.Size = new System.Drawing.Size(103, 23);
			this.btn_print.StyleController = this.LayoutControl2;
			this.btn_print.TabIndex = 6;
			this.btn_print.Text = "Preview [Ctrl+P]";
			//
			//btn_close
			//
			this.btn_close.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_close.Appearance.Options.UseFont = true;
			this.btn_close.Location = new System.Drawing.Point(417, 2);
			this.btn_close.Name = "btn_close";
			this.btn_close.Size = new System.Drawing.Size(68, 23);
			this.btn_close.StyleController = this.LayoutControl2;
			this.btn_close.TabIndex = 5;
			this.btn_close.Text = "Close [F9]";
			//
			//LayoutControlGroup3
			//
			this.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3";
			this.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
			this.LayoutControlGroup3.GroupBordersVisible = false;
			this.LayoutControlGroup3.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
				this.LayoutControlItem19,
				this.LayoutControlItem20,
				this.LayoutControlItem18,
				this.LayoutControlItem17,
				this.LayoutControlItem34
			});
			this.LayoutControlGroup3.Location = new System.Drawing.Point(0, 0);
			this.LayoutControlGroup3.Name = "LayoutControlGroup3";
			this.LayoutControlGroup3.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
			this.LayoutControlGroup3.Size = new System.Drawing.Size(487, 30);
			this.LayoutControlGroup3.TextVisible = false;
			//
			//LayoutControlItem19
			//
			this.LayoutControlItem19.Control = this.btn_close;
			this.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19";
			this.LayoutControlItem19.Location = new System.Drawing.Point(415, 0);
			this.LayoutControlItem19.Name = "LayoutControlItem19";
			this.LayoutControlItem19.Size = new System.Drawing.Size(72, 30);
			this.LayoutControlItem19.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem19.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem19.TextToControlDistance = 0;
			this.LayoutControlItem19.TextVisible = false;
			//
			//LayoutControlItem20
			//
			this.LayoutControlItem20.Control = this.btn_print;
			this.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20";
			this.LayoutControlItem20.Location = new System.Drawing.Point(308, 0);
			this.LayoutControlItem20.Name = "LayoutControlItem20";
			this.LayoutControlItem20.Size = new System.Drawing.Size(107, 30);
			this.LayoutControlItem20.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.LayoutControlItem20.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem20.TextToControlDistance = 0;
			this.LayoutControlItem20.TextVisible = false;
			//
			//LayoutControlItem18
			//
			this.LayoutControlItem18.Control = this.pbar;
			this.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18";
			this.LayoutControlItem18.Location = new System.Drawing.Point(0, 0);
			this.LayoutControlItem18.Name = "LayoutControlItem18";
			this.LayoutControlItem18.Size = new System.Drawing.Size(136, 30);
			this.LayoutControlItem18.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem18.TextVisible = false;
			//
			//LayoutControlItem17
			//
			this.LayoutControlItem17.Control = this.btn_show;
			this.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17";
			this.LayoutControlItem17.Location = new System.Drawing.Point(235, 0);
			this.LayoutControlItem17.Name = "LayoutControlItem17";
			this.LayoutControlItem17.Size = new System.Drawing.Size(73, 30);
			this.LayoutControlItem17.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem17.TextVisible = false;
			//
			//LayoutControlItem34
			//
			this.LayoutControlItem34.Control = this.btn_proper;
			this.LayoutControlItem34.CustomizationFormText = "LayoutControlItem34";
			this.LayoutControlItem34.Location = new System.Drawing.Point(136, 0);
			this.LayoutControlItem34.Name = "LayoutControlItem34";
			this.LayoutControlItem34.Size = new System.Drawing.Size(99, 30);
			this.LayoutControlItem34.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem34.TextVisible = false;
			//
			//dckmanger
			//
			this.dckmanger.DockingOptions.ShowCloseButton = false;
			this.dckmanger.DockingOptions.ShowMaximizeButton = false;
			this.dckmanger.Form = this;
			this.dckmanger.RootPanels.AddRange(new DevExpress.XtraBars.Docking.DockPanel[] {
				this.dp_property
			});
			this.dckmanger.TopZIndexControls.AddRange(new string[] {
				"DevExpress.XtraBars.BarDockControl",
				"DevExpress.XtraBars.StandaloneBarDockControl",
				"System.Windows.Forms.StatusBar",
				"DevExpress.XtraBars.Ribbon.RibbonStatusBar",
				"DevExpress.XtraBars.Ribbon.RibbonControl"
			});
			this.dp_property.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.dp_property.Appearance.Options.UseFont = true;
			this.dp_property.Controls.Add(this.DockPanel1_Container);
			this.dp_property.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right;
			this.dp_property.ID = new System.Guid("c62430a8-0e4e-4a1f-ab30-517de903e1c2");
			this.dp_property.Location = new System.Drawing.Point(684, 0);
			this.dp_property.Name = "dp_property";
			this.dp_property.Options.AllowDockBottom = false;
			this.dp_property.Options.AllowDockFill = false;
			this.dp_property.Options.AllowDockLeft = false;
			this.dp_property.Options.AllowDockTop = false;
			this.dp_property.Options.AllowFloating = false;
			this.dp_property.Options.FloatOnDblClick = false;
			this.dp_property.Options.ShowCloseButton = false;
			this.dp_property.Options.ShowMaximizeButton = false;
			this.dp_property.OriginalSize = new System.Drawing.Size(545, 200);
			this.dp_property.Size = new System.Drawing.Size(545, 502);
			this.dp_property.Text = "Properties [F3]";
			//
			//DockPanel1_Container
			//
			this.DockPanel1_Container.Controls.Add(this.LayoutControl3);
			this.DockPanel1_Container.Location = new System.Drawing.Point(5, 23);
			this.DockPanel1_Container.Name = "DockPanel1_Container";
			this.DockPanel1_Container.Size = new System.Drawing.Size(536, 475);
			this.DockPanel1_Container.TabIndex = 0;
			//
			//LayoutControl3
			//
			this.LayoutControl3.Controls.Add(this.btn_expre);
			this.LayoutControl3.Controls.Add(this.btn_save);
			this.LayoutControl3.Controls.Add(this.btn_fmla_save);
			this.LayoutControl3.Controls.Add(this.btn_fmla_cancel);
			this.LayoutControl3.Controls.Add(this.btn_remexps);
			this.LayoutControl3.Controls.Add(this.GroupControl1);
			this.LayoutControl3.Controls.Add(this.GroupControl2);
			this.LayoutControl3.Controls.Add(this.txt_fmla_edit);
			this.LayoutControl3.Controls.Add(this.lst_fmla_flds);
			this.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.LayoutControl3.Location = new System.Drawing.Point(0, 0);
			this.LayoutControl3.Name = "LayoutControl3";
			this.LayoutControl3.Root = this.LayoutControlGroup4;
			this.LayoutControl3.Size = new System.Drawing.Size(536, 475);
			this.LayoutControl3.TabIndex = 0;
			this.LayoutControl3.Text = "LayoutControl3";
			//
			//btn_expre
			//
			this.btn_expre.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_expre.Appearance.Options.UseFont = true;
			this.btn_expre.Location = new System.Drawing.Point(139, 449);
			this.btn_expre.Name = "btn_expre";
			this.btn_expre.Size = new System.Drawing.Size(119, 23);
			this.btn_expre.StyleController = this.LayoutControl3;
			this.btn_expre.TabIndex = 13;
			this.btn_expre.Text = "&Formula";
			//
			//btn_save
			//
			this.btn_save.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_save.Appearance.Options.UseFont = true;
			this.btn_save.Location = new System.Drawing.Point(262, 449);
			this.btn_save.Name = "btn_save";
			this.btn_save.Size = new System.Drawing.Size(271, 23);
			this.btn_save.StyleController = this.LayoutControl3;
			this.btn_save.TabIndex = 12;
			this.btn_save.Text = "&Save";
			//
			//btn_fmla_save
			//
			this.btn_fmla_save.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_fmla_save.Appearance.Options.UseFont = true;
			this.btn_fmla_save.Location = new System.Drawing.Point(8, 417);
			this.btn_fmla_save.Name = "btn_fmla_save";
			this.btn_fmla_save.Size = new System.Drawing.Size(249, 23);
			this.btn_fmla_save.StyleController = this.LayoutControl3;
			this.btn_fmla_save.TabIndex = 10;
			this.btn_fmla_save.Text = "&Verify Formula";
			//
			//btn_fmla_cancel
			//
			this.btn_fmla_cancel.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_fmla_cancel.Appearance.Options.UseFont = true;
			this.btn_fmla_cancel.Location = new System.Drawing.Point(261, 417);
			this.btn_fmla_cancel.Name = "btn_fmla_cancel";
			this.btn_fmla_cancel.Size = new System.Drawing.Size(267, 23);
			this.btn_fmla_cancel.StyleController = this.LayoutControl3;
			this.btn_fmla_cancel.TabIndex = 9;
			this.btn_fmla_cancel.Text = "Cance&l";
			//
			//btn_remexps
			//
			this.btn_remexps.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_remexps.Appearance.Options.UseFont = true;
			this.btn_remexps.Location = new System.Drawing.Point(3, 449);
			this.btn_remexps.Name = "btn_remexps";
			this.btn_remexps.Size = new System.Drawing.Size(132, 23);
			this.btn_remexps.StyleController = this.LayoutControl3;
			this.btn_remexps.TabIndex = 14;
			this.btn_remexps.Text = "&Remove Formula";
			//
			//GroupControl1
			//
			this.GroupControl1.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.GroupControl1.Appearance.Options.UseFont = true;
			this.GroupControl1.AppearanceCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.GroupControl1.AppearanceCaption.ForeColor = System.Drawing.Color.Black;
			this.GroupControl1.AppearanceCaption.Options.UseFont = true;
			this.GroupControl1.AppearanceCaption.Options.UseForeColor = true;
			this.GroupControl1.Controls.Add(this.FLX_PRO);
			this.GroupControl1.Location = new System.Drawing.Point(3, 59);
			this.GroupControl1.Name = "GroupControl1";
			this.GroupControl1.Size = new System.Drawing.Size(530, 194);
			this.GroupControl1.TabIndex = 4;
			this.GroupControl1.Text = "Report Columns";
			//
			//FLX_PRO
			//
			this.FLX_PRO.AutoSearchDelay = 2d;
			this.FLX_PRO.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D;
			this.FLX_PRO.ColumnInfo = "0,0,0,0,0,100,Columns:";
			this.FLX_PRO.Dock = System.Windows.Forms.DockStyle.Fill;
			this.FLX_PRO.Font = new System.Drawing.Font("Tahoma", 9.75F);
			this.FLX_PRO.Location = new System.Drawing.Point(2, 23);
			this.FLX_PRO.Name = "FLX_PRO";
			this.FLX_PRO.Rows.DefaultSize = 20;
			this.FLX_PRO.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row;
			this.FLX_PRO.ShowCellLabels = true;
			this.FLX_PRO.Size = new System.Drawing.Size(526, 169);
			this.FLX_PRO.StyleInfo = resources.GetString("FLX_PRO.StyleInfo");
			this.FLX_PRO.TabIndex = 1;
			this.FLX_PRO.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black;
			//
			//GroupControl2
			//
			this.GroupControl2.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.GroupControl2.Appearance.Options.UseFont = true;
			this.GroupControl2.AppearanceCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.GroupControl2.AppearanceCaption.ForeColor = System.Drawing.Color.Black;
			this.GroupControl2.AppearanceCaption.Options.UseFont = true;
			this.GroupControl2.AppearanceCaption.Options.UseForeColor = true;
			this.GroupControl2.Controls.Add(this.chk_saveas);
			this.GroupControl2.Controls.Add(this.txt_name);
			this.GroupControl2.Controls.Add(this.LabelControl2);
			this.GroupControl2.Controls.Add(this.btn_delete);
			this.GroupControl2.Location = new System.Drawing.Point(3, 3);
			this.GroupControl2.Name = "GroupControl2";
			this.GroupControl2.Size = new System.Drawing.Size(530, 52);
			this.GroupControl2.TabIndex = 1;
			this.GroupControl2.Text = "Save Template";
			//
			//chk_saveas
			//
			this.chk_saveas.Location = new System.Drawing.Point(5, 28);
			this.chk_saveas.Name = "chk_saveas";
			this.chk_saveas.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.chk_saveas.Properties.Appearance.Options.UseFont = true;
			this.chk_saveas.Properties.Caption = "Save &as";
			this.chk_saveas.Size = new System.Drawing.Size(75, 20);
			this.chk_saveas.TabIndex = 0;
			//
			//txt_name
			//
			this.txt_name.EditValue = " ";
			this.txt_name.Location = new System.Drawing.Point(125, 28);
			this.txt_name.Name = "txt_name";
			this.txt_name.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_name.Properties.Appearance.Options.UseFont = true;
			this.txt_name.Size = new System.Drawing.Size(184, 22);
			//super tool tip
			toolTipTitleItem3.Text = "Template Name";
			toolTipItem3.LeftIndent = 6;
			toolTipItem3.Text = "Maximum 75 characters length, remaining will be omitted.";
			superToolTip3.Items.Add(toolTipTitleItem3);
			superToolTip3.Items.Add(toolTipItem3);
			this.txt_name.SuperTip = superToolTip3;
			this.txt_name.TabIndex = 1;
			//
			//LabelControl2
			//
			this.LabelControl2.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LabelControl2.Appearance.Options.UseFont = true;
			this.LabelControl2.Location = new System.Drawing.Point(81, 31);
			this.LabelControl2.Name = "LabelControl2";
			this.LabelControl2.Size = new System.Drawing.Size(38, 16);
			this.LabelControl2.TabIndex = 0;
			this.LabelControl2.Text = "Name:";
			//
			//btn_delete
			//
			this.btn_delete.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btn_delete.Appearance.Options.UseFont = true;
			this.btn_delete.Location = new System.Drawing.Point(315, 26);
			this.btn_delete.Name = "btn_delete";
			this.btn_delete.Size = new System.Drawing.Size(126, 23);
			this.btn_delete.TabIndex = 15;
			this.btn_delete.Text = "&Delete Template";
			//
			//txt_fmla_edit
			//
			this.txt_fmla_edit.EditValue = "";
			this.txt_fmla_edit.Location = new System.Drawing.Point(180, 283);
			this.txt_fmla_edit.Name = "txt_fmla_edit";
			this.txt_fmla_edit.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txt_fmla_edit.Properties.Appearance.Options.UseFont = true;
			this.txt_fmla_edit.Size = new System.Drawing.Size(348, 130);
			this.txt_fmla_edit.StyleController = this.LayoutControl3;
			this.txt_fmla_edit.TabIndex = 8;
			//
			//lst_fmla_flds
			//
			this.lst_fmla_flds.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lst_fmla_flds.Appearance.Options.UseFont = true;
			this.lst_fmla_flds.Cursor = System.Windows.Forms.Cursors.Default;
			this.lst_fmla_flds.Location = new System.Drawing.Point(8, 283);
			this.lst_fmla_flds.Name = "lst_fmla_flds";
			this.lst_fmla_flds.Size = new System.Drawing.Size(168, 130);
			this.lst_fmla_flds.StyleController = this.LayoutControl3;
			this.lst_fmla_flds.TabIndex = 7;
			//
			//LayoutControlGroup4
			//
			this.LayoutControlGroup4.CustomizationFormText = "LayoutControlGroup4";
			this.LayoutControlGroup4.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
			this.LayoutControlGroup4.GroupBordersVisible = false;
			this.LayoutControlGroup4.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
				this.LayoutControlItem22,
				this.LayoutControlItem21,
				this.LayoutControlGroup5,
				this.LayoutControlItem27,
				this.LayoutControlItem28,
				this.LayoutControlItem29
			});
			this.LayoutControlGroup4.Location = new System.Drawing.Point(0, 0);
			this.LayoutControlGroup4.Name = "LayoutControlGroup4";
			this.LayoutControlGroup4.Padding = new DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1);
			this.LayoutControlGroup4.Size = new System.Drawing.Size(536, 475);
			this.LayoutControlGroup4.TextVisible = false;
			//
			//LayoutControlItem22
			//
			this.LayoutControlItem22.Control = this.GroupControl2;
			this.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22";
			this.LayoutControlItem22.Location = new System.Drawing.Point(0, 0);
			this.LayoutControlItem22.Name = "LayoutControlItem22";
			this.LayoutControlItem22.Size = new System.Drawing.Size(534, 56);
			this.LayoutControlItem22.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem22.TextVisible = false;
			//
			//LayoutControlItem21
			//
			this.LayoutControlItem21.Control = this.GroupControl1;
			this.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21";
			this.LayoutControlItem21.Location = new System.Drawing.Point(0, 56);
			this.LayoutControlItem21.Name = "LayoutControlItem21";
			this.LayoutControlItem21.Size = new System.Drawing.Size(534, 198);
			this.LayoutControlItem21.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem21.TextVisible = false;
			//
			//LayoutControlGroup5
			//
			this.LayoutControlGroup5.AppearanceGroup.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.LayoutControlGroup5.AppearanceGroup.Options.UseFont = true;
			this.LayoutControlGroup5.CustomizationFormText = "LayoutControlGroup5";
			this.LayoutControlGroup5.ExpandButtonVisible = true;
			this.LayoutControlGroup5.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
				this.LayoutControlItem23,
				this.LayoutControlItem25,
				this.LayoutControlItem26,
				this.LayoutControlItem24
			});
			this.LayoutControlGroup5.Location = new System.Drawing.Point(0, 254);
			this.LayoutControlGroup5.Name = "LayoutControlGroup5";
			this.LayoutControlGroup5.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2);
			this.LayoutControlGroup5.Size = new System.Drawing.Size(534, 192);
			this.LayoutControlGroup5.Text = "Formula Editor";
			//
			//LayoutControlItem23
			//
			this.LayoutControlItem23.Control = this.lst_fmla_flds;
			this.LayoutControlItem23.CustomizationFormText = "LayoutControlItem23";
			this.LayoutControlItem23.Location = new System.Drawing.Point(0, 0);
			this.LayoutControlItem23.Name = "LayoutControlItem23";
			this.LayoutControlItem23.Size = new System.Drawing.Size(172, 134);
			this.LayoutControlItem23.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem23.TextVisible = false;
			//
			//LayoutControlItem25
			//
			this.LayoutControlItem25.Control = this.btn_fmla_save;
			this.LayoutControlItem25.CustomizationFormText = "LayoutControlItem25";
			this.LayoutControlItem25.Location = new System.Drawing.Point(0, 134);
			this.LayoutControlItem25.Name = "LayoutControlItem25";
			this.LayoutControlItem25.Size = new System.Drawing.Size(253, 27);
			this.LayoutControlItem25.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem25.TextVisible = false;
			//
			//LayoutControlItem26
			//
			this.LayoutControlItem26.Control = this.btn_fmla_cancel;
			this.LayoutControlItem26.CustomizationFormText = "LayoutControlItem26";
			this.LayoutControlItem26.Location = new System.Drawing.Point(253, 134);
			this.LayoutControlItem26.Name = "LayoutControlItem26";
			this.LayoutControlItem26.Size = new System.Drawing.Size(271, 27);
			this.LayoutControlItem26.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem26.TextVisible = false;
			//
			//LayoutControlItem24
			//
			this.LayoutControlItem24.Control = this.txt_fmla_edit;
			this.LayoutControlItem24.CustomizationFormText = "LayoutControlItem24";
			this.LayoutControlItem24.Location = new System.Drawing.Point(172, 0);
			this.LayoutControlItem24.Name = "LayoutControlItem24";
			this.LayoutControlItem24.Size = new System.Drawing.Size(352, 134);
			this.LayoutControlItem24.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem24.TextVisible = false;
			//
			//LayoutControlItem27
			//
			this.LayoutControlItem27.Control = this.btn_remexps;
			this.LayoutControlItem27.CustomizationFormText = "LayoutControlItem27";
			this.LayoutControlItem27.Location = new System.Drawing.Point(0, 446);
			this.LayoutControlItem27.Name = "LayoutControlItem27";
			this.LayoutControlItem27.Size = new System.Drawing.Size(136, 27);
			this.LayoutControlItem27.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem27.TextVisible = false;
			//
			//LayoutControlItem28
			//
			this.LayoutControlItem28.Control = this.btn_expre;
			this.LayoutControlItem28.CustomizationFormText = "LayoutControlItem28";
			this.LayoutControlItem28.Location = new System.Drawing.Point(136, 446);
			this.LayoutControlItem28.Name = "LayoutControlItem28";
			this.LayoutControlItem28.Size = new System.Drawing.Size(123, 27);
			this.LayoutControlItem28.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem28.TextVisible = false;
			//
			//LayoutControlItem29
			//
			this.LayoutControlItem29.Control = this.btn_save;
			this.LayoutControlItem29.CustomizationFormText = "LayoutControlItem29";
			this.LayoutControlItem29.Location = new System.Drawing.Point(259, 446);
			this.LayoutControlItem29.Name = "LayoutControlItem29";
			this.LayoutControlItem29.Size = new System.Drawing.Size(275, 27);
			this.LayoutControlItem29.TextSize = new System.Drawing.Size(0, 0);
			this.LayoutControlItem29.TextVisible = false;
			//
			//PanelControl2
			//
			this.PanelControl2.Controls.Add(this.layoutControl1);
			this.PanelControl2.Controls.Add(this.LayoutControl2);
			this.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.PanelControl2.Location = new System.Drawing.Point(193, 0);
			this.PanelControl2.Name = "PanelControl2";
			this.PanelControl2.Size = new System.Drawing.Size(491, 502);
			this.PanelControl2.TabIndex = 5;
			//
			//GridBand2
			//
			this.GridBand2.Caption = "GridBand1";
			this.GridBand2.MinWidth = 20;
			this.GridBand2.Name = "GridBand2";
			this.GridBand2.VisibleIndex = -1;
			//
			//GridBand1
			//
			this.GridBand1.Caption = "GridBand1";
			this.GridBand1.Name = "GridBand1";
			this.GridBand1.VisibleIndex = -1;
			//
			//TextEdit1
			//
			this.TextEdit1.EditValue = "TextEdit1";
			this.TextEdit1.Location = new System.Drawing.Point(648, 27);
			this.TextEdit1.Name = "TextEdit1";
			this.TextEdit1.Size = new System.Drawing.Size(50, 20);
			this.TextEdit1.StyleController = this.layoutControl1;
			this.TextEdit1.TabIndex = 32;
			//
			//payregform
			//
			this.Appearance.Options.UseFont = true;
			this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 16F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(1229, 502);
			this.Controls.Add(this.PanelControl2);
			this.Controls.Add(this.navbar);
			this.Controls.Add(this.dp_property);
			this.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.KeyPreview = true;
			this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "payregform";
			this.Text = "repselect";
			((System.ComponentModel.ISupportInitialize)this.navbar).EndInit();
			((System.ComponentModel.ISupportInitialize)this.layoutControl1).EndInit();
			this.layoutControl1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.flx).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txt_seachtxt.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_sech_cols.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.chk_colmnsumm.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txt_condition.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_operator.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_con_fields.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_gp2.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_gp1.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txt_to_dt.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txt_frm_dt.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txt_account.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_account.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txt_menu.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_type.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.chk_editable.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cmb_comp.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.layoutControlGroup1).EndInit();
			((System.ComponentModel.ISupportInitialize)this.layoutControlGroup2).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem2).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem1).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem12).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem13).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem14).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem3).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem8).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem11).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem6).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem7).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem16).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem10).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem15).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem9).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem5).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem4).EndInit();
			((System.ComponentModel.ISupportInitialize)this.lc_find).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem30).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem31).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem32).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem35).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem36).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem33).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControl2).EndInit();
			this.LayoutControl2.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.pbar.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlGroup3).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem19).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem20).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem18).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem17).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem34).EndInit();
			((System.ComponentModel.ISupportInitialize)this.dckmanger).EndInit();
			this.dp_property.ResumeLayout(false);
			this.DockPanel1_Container.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.LayoutControl3).EndInit();
			this.LayoutControl3.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.GroupControl1).EndInit();
			this.GroupControl1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.FLX_PRO).EndInit();
			((System.ComponentModel.ISupportInitialize)this.GroupControl2).EndInit();
			this.GroupControl2.ResumeLayout(false);
			this.GroupControl2.PerformLayout();
			((System.ComponentModel.ISupportInitialize)this.chk_saveas.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txt_name.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txt_fmla_edit.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)this.lst_fmla_flds).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlGroup4).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem22).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem21).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlGroup5).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem23).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem25).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem26).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem24).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem27).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem28).EndInit();
			((System.ComponentModel.ISupportInitialize)this.LayoutControlItem29).EndInit();
			((System.ComponentModel.ISupportInitialize)this.PanelControl2).EndInit();
			this.PanelControl2.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.TextEdit1.Properties).EndInit();
			this.ResumeLayout(false);
		}
	}
}
