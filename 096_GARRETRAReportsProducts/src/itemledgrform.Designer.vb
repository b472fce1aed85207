Partial Class itemledgrform
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(itemledgrform))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.lookfeel = New DevExpress.LookAndFeel.DefaultLookAndFeel()
        Me.navbar = New DevExpress.XtraNavBar.NavBarControl()
        Me.layoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.lbl_sig = New DevExpress.XtraEditors.LabelControl()
        Me.btn_next = New DevExpress.XtraEditors.SimpleButton()
        Me.lbl_fnd_resut = New DevExpress.XtraEditors.LabelControl()
        Me.txt_seachtxt = New DevExpress.XtraEditors.TextEdit()
        Me.cmb_sech_cols = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btn_prev = New DevExpress.XtraEditors.SimpleButton()
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmstrip = New System.Windows.Forms.ContextMenuStrip()
        Me.chk_colmnsumm = New DevExpress.XtraEditors.CheckEdit()
        Me.txt_condition = New DevExpress.XtraEditors.TextEdit()
        Me.cmb_operator = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmb_con_fields = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmb_gp2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmb_gp1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txt_to_dt = New DevExpress.XtraEditors.TextEdit()
        Me.txt_frm_dt = New DevExpress.XtraEditors.TextEdit()
        Me.txt_account = New DevExpress.XtraEditors.LookUpEdit()
        Me.cmb_account = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txt_menu = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.chk_editable = New DevExpress.XtraEditors.CheckEdit()
        Me.cmb_comp = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.layoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lc_find = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.btn_show = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.pbar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.btn_print = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_close = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.dckmanger = New DevExpress.XtraBars.Docking.DockManager()
        Me.hideContainerRight = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.dp_property = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.btn_expre = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_save = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_fmla_save = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_fmla_cancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_remexps = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.FLX_PRO = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.chk_saveas = New DevExpress.XtraEditors.CheckEdit()
        Me.txt_name = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.btn_delete = New DevExpress.XtraEditors.SimpleButton()
        Me.txt_fmla_edit = New DevExpress.XtraEditors.MemoEdit()
        Me.lst_fmla_flds = New DevExpress.XtraEditors.ListBoxControl()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.GridBand2 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.GridBand1 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        CType(Me.navbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl1.SuspendLayout()
        CType(Me.txt_seachtxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_sech_cols.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_colmnsumm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_condition.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_operator.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_con_fields.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_gp2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_gp1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_to_dt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_frm_dt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_account.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_account.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_menu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_editable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_comp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lc_find, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.pbar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dckmanger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerRight.SuspendLayout()
        Me.dp_property.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.FLX_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.chk_saveas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_name.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_fmla_edit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lst_fmla_flds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'navbar
        '
        Me.navbar.ActiveGroup = Nothing
        Me.navbar.Appearance.Background.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.Background.Options.UseFont = True
        Me.navbar.Appearance.Button.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.Button.Options.UseFont = True
        Me.navbar.Appearance.ButtonDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.ButtonDisabled.Options.UseFont = True
        Me.navbar.Appearance.ButtonHotTracked.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.ButtonHotTracked.Options.UseFont = True
        Me.navbar.Appearance.ButtonPressed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.ButtonPressed.Options.UseFont = True
        Me.navbar.Appearance.GroupBackground.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.GroupBackground.Options.UseFont = True
        Me.navbar.Appearance.GroupHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.GroupHeader.Options.UseFont = True
        Me.navbar.Appearance.GroupHeaderActive.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.GroupHeaderActive.Options.UseFont = True
        Me.navbar.Appearance.GroupHeaderHotTracked.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.GroupHeaderHotTracked.Options.UseFont = True
        Me.navbar.Appearance.GroupHeaderPressed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.GroupHeaderPressed.Options.UseFont = True
        Me.navbar.Appearance.Hint.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.Hint.Options.UseFont = True
        Me.navbar.Appearance.Item.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.Item.Options.UseFont = True
        Me.navbar.Appearance.ItemActive.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.ItemActive.Options.UseFont = True
        Me.navbar.Appearance.ItemDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.ItemDisabled.Options.UseFont = True
        Me.navbar.Appearance.ItemHotTracked.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.ItemHotTracked.Options.UseFont = True
        Me.navbar.Appearance.ItemPressed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.ItemPressed.Options.UseFont = True
        Me.navbar.Appearance.LinkDropTarget.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.LinkDropTarget.Options.UseFont = True
        Me.navbar.Appearance.NavigationPaneHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.navbar.Appearance.NavigationPaneHeader.Options.UseFont = True
        Me.navbar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.navbar.Dock = System.Windows.Forms.DockStyle.Left
        Me.navbar.DragDropFlags = DevExpress.XtraNavBar.NavBarDragDrop.None
        Me.navbar.Location = New System.Drawing.Point(0, 0)
        Me.navbar.Name = "navbar"
        Me.navbar.OptionsNavPane.ExpandedWidth = 251
        Me.navbar.PaintStyleKind = DevExpress.XtraNavBar.NavBarViewKind.NavigationPane
        Me.navbar.Size = New System.Drawing.Size(193, 502)
        Me.navbar.StoreDefaultPaintStyleName = True
        Me.navbar.TabIndex = 0
        Me.navbar.TabStop = True
        Me.navbar.Text = "NavBarControl1"
        '
        'layoutControl1
        '
        Me.layoutControl1.Controls.Add(Me.lbl_sig)
        Me.layoutControl1.Controls.Add(Me.btn_next)
        Me.layoutControl1.Controls.Add(Me.lbl_fnd_resut)
        Me.layoutControl1.Controls.Add(Me.txt_seachtxt)
        Me.layoutControl1.Controls.Add(Me.cmb_sech_cols)
        Me.layoutControl1.Controls.Add(Me.LabelControl1)
        Me.layoutControl1.Controls.Add(Me.btn_prev)
        Me.layoutControl1.Controls.Add(Me.flx)
        Me.layoutControl1.Controls.Add(Me.chk_colmnsumm)
        Me.layoutControl1.Controls.Add(Me.txt_condition)
        Me.layoutControl1.Controls.Add(Me.cmb_operator)
        Me.layoutControl1.Controls.Add(Me.cmb_con_fields)
        Me.layoutControl1.Controls.Add(Me.cmb_gp2)
        Me.layoutControl1.Controls.Add(Me.cmb_gp1)
        Me.layoutControl1.Controls.Add(Me.txt_to_dt)
        Me.layoutControl1.Controls.Add(Me.txt_frm_dt)
        Me.layoutControl1.Controls.Add(Me.txt_account)
        Me.layoutControl1.Controls.Add(Me.cmb_account)
        Me.layoutControl1.Controls.Add(Me.txt_menu)
        Me.layoutControl1.Controls.Add(Me.chk_editable)
        Me.layoutControl1.Controls.Add(Me.cmb_comp)
        Me.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControl1.Location = New System.Drawing.Point(2, 2)
        Me.layoutControl1.Name = "layoutControl1"
        Me.layoutControl1.Root = Me.layoutControlGroup1
        Me.layoutControl1.Size = New System.Drawing.Size(1013, 468)
        Me.layoutControl1.TabIndex = 2
        Me.layoutControl1.Text = "layoutControl1"
        '
        'lbl_sig
        '
        Me.lbl_sig.Appearance.BackColor2 = System.Drawing.Color.White
        Me.lbl_sig.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_sig.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_sig.Appearance.Options.UseFont = True
        Me.lbl_sig.Appearance.Options.UseForeColor = True
        Me.lbl_sig.Location = New System.Drawing.Point(792, 158)
        Me.lbl_sig.Name = "lbl_sig"
        Me.lbl_sig.Size = New System.Drawing.Size(219, 14)
        Me.lbl_sig.StyleController = Me.layoutControl1
        Me.lbl_sig.TabIndex = 43
        Me.lbl_sig.Text = "Average: 0.00  Count: 0  Sum: 0.00"
        '
        'btn_next
        '
        Me.btn_next.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_next.Appearance.Options.UseFont = True
        Me.btn_next.Location = New System.Drawing.Point(900, 129)
        Me.btn_next.Name = "btn_next"
        Me.btn_next.Size = New System.Drawing.Size(110, 23)
        Me.btn_next.StyleController = Me.layoutControl1
        Me.btn_next.TabIndex = 38
        Me.btn_next.Text = "Next [Ctrl+PgDn]"
        '
        'lbl_fnd_resut
        '
        Me.lbl_fnd_resut.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_fnd_resut.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_fnd_resut.Appearance.Options.UseFont = True
        Me.lbl_fnd_resut.Appearance.Options.UseForeColor = True
        Me.lbl_fnd_resut.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbl_fnd_resut.Location = New System.Drawing.Point(448, 133)
        Me.lbl_fnd_resut.Name = "lbl_fnd_resut"
        Me.lbl_fnd_resut.Size = New System.Drawing.Size(303, 16)
        Me.lbl_fnd_resut.StyleController = Me.layoutControl1
        Me.lbl_fnd_resut.TabIndex = 34
        Me.lbl_fnd_resut.Text = "0 Match"
        '
        'txt_seachtxt
        '
        Me.txt_seachtxt.EnterMoveNextControl = True
        Me.txt_seachtxt.Location = New System.Drawing.Point(300, 129)
        Me.txt_seachtxt.Name = "txt_seachtxt"
        Me.txt_seachtxt.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_seachtxt.Properties.Appearance.Options.UseFont = True
        Me.txt_seachtxt.Size = New System.Drawing.Size(140, 22)
        Me.txt_seachtxt.StyleController = Me.layoutControl1
        Me.txt_seachtxt.TabIndex = 33
        '
        'cmb_sech_cols
        '
        Me.cmb_sech_cols.EnterMoveNextControl = True
        Me.cmb_sech_cols.Location = New System.Drawing.Point(67, 129)
        Me.cmb_sech_cols.Name = "cmb_sech_cols"
        Me.cmb_sech_cols.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_sech_cols.Properties.Appearance.Options.UseFont = True
        Me.cmb_sech_cols.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_sech_cols.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmb_sech_cols.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_sech_cols.Properties.DropDownRows = 25
        Me.cmb_sech_cols.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick
        Me.cmb_sech_cols.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmb_sech_cols.Size = New System.Drawing.Size(165, 22)
        Me.cmb_sech_cols.StyleController = Me.layoutControl1
        Me.cmb_sech_cols.TabIndex = 32
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(2, 158)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(402, 13)
        Me.LabelControl1.StyleController = Me.layoutControl1
        Me.LabelControl1.TabIndex = 31
        Me.LabelControl1.Text = "Use F3 to Properties | Right Click to more options | Press Ctrl+F to Find"
        '
        'btn_prev
        '
        Me.btn_prev.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_prev.Appearance.Options.UseFont = True
        Me.btn_prev.Location = New System.Drawing.Point(759, 129)
        Me.btn_prev.Name = "btn_prev"
        Me.btn_prev.Size = New System.Drawing.Size(137, 23)
        Me.btn_prev.StyleController = Me.layoutControl1
        Me.btn_prev.TabIndex = 37
        Me.btn_prev.Text = "Previous [Ctrl+PgUp]"
        '
        'flx
        '
        Me.flx.AllowEditing = False
        Me.flx.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        Me.flx.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flx.AutoSearchDelay = 2.0R
        Me.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx.ContextMenuStrip = Me.cmstrip
        Me.flx.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flx.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx.Location = New System.Drawing.Point(2, 176)
        Me.flx.Name = "flx"
        Me.flx.Rows.DefaultSize = 20
        Me.flx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx.ShowCellLabels = True
        Me.flx.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx.Size = New System.Drawing.Size(1009, 290)
        Me.flx.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.flx.TabIndex = 18
        '
        'cmstrip
        '
        Me.cmstrip.Name = "cmstrip"
        Me.cmstrip.Size = New System.Drawing.Size(61, 4)
        '
        'chk_colmnsumm
        '
        Me.chk_colmnsumm.EnterMoveNextControl = True
        Me.chk_colmnsumm.Location = New System.Drawing.Point(884, 52)
        Me.chk_colmnsumm.Name = "chk_colmnsumm"
        Me.chk_colmnsumm.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_colmnsumm.Properties.Appearance.Options.UseFont = True
        Me.chk_colmnsumm.Properties.Caption = "Summary"
        Me.chk_colmnsumm.Size = New System.Drawing.Size(124, 20)
        Me.chk_colmnsumm.StyleController = Me.layoutControl1
        Me.chk_colmnsumm.TabIndex = 29
        '
        'txt_condition
        '
        Me.txt_condition.EnterMoveNextControl = True
        Me.txt_condition.Location = New System.Drawing.Point(469, 78)
        Me.txt_condition.Name = "txt_condition"
        Me.txt_condition.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_condition.Properties.Appearance.Options.UseFont = True
        Me.txt_condition.Size = New System.Drawing.Size(411, 22)
        Me.txt_condition.StyleController = Me.layoutControl1
        Me.txt_condition.TabIndex = 27
        '
        'cmb_operator
        '
        Me.cmb_operator.EnterMoveNextControl = True
        Me.cmb_operator.Location = New System.Drawing.Point(397, 78)
        Me.cmb_operator.Name = "cmb_operator"
        Me.cmb_operator.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_operator.Properties.Appearance.Options.UseFont = True
        Me.cmb_operator.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_operator.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmb_operator.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_operator.Properties.Items.AddRange(New Object() {"=", "<>", ">", "<", "Like"})
        Me.cmb_operator.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick
        Me.cmb_operator.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmb_operator.Size = New System.Drawing.Size(68, 22)
        Me.cmb_operator.StyleController = Me.layoutControl1
        Me.cmb_operator.TabIndex = 26
        '
        'cmb_con_fields
        '
        Me.cmb_con_fields.EnterMoveNextControl = True
        Me.cmb_con_fields.Location = New System.Drawing.Point(107, 78)
        Me.cmb_con_fields.Name = "cmb_con_fields"
        Me.cmb_con_fields.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_con_fields.Properties.Appearance.Options.UseFont = True
        Me.cmb_con_fields.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_con_fields.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmb_con_fields.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_con_fields.Properties.DropDownRows = 25
        Me.cmb_con_fields.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick
        Me.cmb_con_fields.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmb_con_fields.Size = New System.Drawing.Size(286, 22)
        Me.cmb_con_fields.StyleController = Me.layoutControl1
        Me.cmb_con_fields.TabIndex = 25
        '
        'cmb_gp2
        '
        Me.cmb_gp2.EnterMoveNextControl = True
        Me.cmb_gp2.Location = New System.Drawing.Point(695, 52)
        Me.cmb_gp2.Name = "cmb_gp2"
        Me.cmb_gp2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_gp2.Properties.Appearance.Options.UseFont = True
        Me.cmb_gp2.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_gp2.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmb_gp2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_gp2.Properties.DropDownRows = 25
        Me.cmb_gp2.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick
        Me.cmb_gp2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmb_gp2.Size = New System.Drawing.Size(185, 22)
        Me.cmb_gp2.StyleController = Me.layoutControl1
        Me.cmb_gp2.TabIndex = 24
        '
        'cmb_gp1
        '
        Me.cmb_gp1.EnterMoveNextControl = True
        Me.cmb_gp1.Location = New System.Drawing.Point(452, 52)
        Me.cmb_gp1.Name = "cmb_gp1"
        Me.cmb_gp1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_gp1.Properties.Appearance.Options.UseFont = True
        Me.cmb_gp1.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_gp1.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmb_gp1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_gp1.Properties.DropDownRows = 25
        Me.cmb_gp1.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick
        Me.cmb_gp1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmb_gp1.Size = New System.Drawing.Size(184, 22)
        Me.cmb_gp1.StyleController = Me.layoutControl1
        Me.cmb_gp1.TabIndex = 23
        '
        'txt_to_dt
        '
        Me.txt_to_dt.EditValue = ""
        Me.txt_to_dt.EnterMoveNextControl = True
        Me.txt_to_dt.Location = New System.Drawing.Point(609, 26)
        Me.txt_to_dt.Name = "txt_to_dt"
        Me.txt_to_dt.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_to_dt.Properties.Appearance.Options.UseFont = True
        Me.txt_to_dt.Properties.Mask.EditMask = "99/99/9999"
        Me.txt_to_dt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        Me.txt_to_dt.Size = New System.Drawing.Size(123, 22)
        Me.txt_to_dt.StyleController = Me.layoutControl1
        Me.txt_to_dt.TabIndex = 19
        '
        'txt_frm_dt
        '
        Me.txt_frm_dt.EditValue = ""
        Me.txt_frm_dt.EnterMoveNextControl = True
        Me.txt_frm_dt.Location = New System.Drawing.Point(437, 26)
        Me.txt_frm_dt.Name = "txt_frm_dt"
        Me.txt_frm_dt.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_frm_dt.Properties.Appearance.Options.UseFont = True
        Me.txt_frm_dt.Properties.Mask.EditMask = "99/99/9999"
        Me.txt_frm_dt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        Me.txt_frm_dt.Size = New System.Drawing.Size(143, 22)
        Me.txt_frm_dt.StyleController = Me.layoutControl1
        Me.txt_frm_dt.TabIndex = 18
        '
        'txt_account
        '
        Me.txt_account.EnterMoveNextControl = True
        Me.txt_account.Location = New System.Drawing.Point(140, 26)
        Me.txt_account.Name = "txt_account"
        Me.txt_account.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.txt_account.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_account.Properties.Appearance.Options.UseFont = True
        Me.txt_account.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_account.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txt_account.Properties.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_account.Properties.AppearanceDropDownHeader.Options.UseFont = True
        Me.txt_account.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_account.Properties.AppearanceFocused.Options.UseFont = True
        Me.txt_account.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txt_account.Properties.DropDownRows = 15
        Me.txt_account.Properties.ImmediatePopup = True
        Me.txt_account.Properties.NullText = ""
        Me.txt_account.Properties.NullValuePromptShowForEmptyValue = True
        Me.txt_account.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.txt_account.Size = New System.Drawing.Size(253, 22)
        Me.txt_account.StyleController = Me.layoutControl1
        Me.txt_account.TabIndex = 15
        '
        'cmb_account
        '
        Me.cmb_account.EnterMoveNextControl = True
        Me.cmb_account.Location = New System.Drawing.Point(50, 26)
        Me.cmb_account.Name = "cmb_account"
        Me.cmb_account.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_account.Properties.Appearance.Options.UseFont = True
        Me.cmb_account.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_account.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmb_account.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_account.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmb_account.Properties.DropDownRows = 15
        Me.cmb_account.Properties.Items.AddRange(New Object() {"Account", "A/C With Add", "Party Group", "Broker", "Broker With Add", "Item", "Item Group", "Bill Date", "Month", "Company"})
        Me.cmb_account.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick
        Me.cmb_account.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmb_account.Size = New System.Drawing.Size(86, 22)
        Me.cmb_account.StyleController = Me.layoutControl1
        Me.cmb_account.TabIndex = 20
        '
        'txt_menu
        '
        Me.txt_menu.EnterMoveNextControl = True
        Me.txt_menu.Location = New System.Drawing.Point(50, 52)
        Me.txt_menu.Name = "txt_menu"
        Me.txt_menu.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_menu.Properties.Appearance.Options.UseFont = True
        Me.txt_menu.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_menu.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txt_menu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txt_menu.Size = New System.Drawing.Size(343, 22)
        Me.txt_menu.StyleController = Me.layoutControl1
        Me.txt_menu.TabIndex = 16
        '
        'chk_editable
        '
        Me.chk_editable.EnterMoveNextControl = True
        Me.chk_editable.Location = New System.Drawing.Point(884, 78)
        Me.chk_editable.Name = "chk_editable"
        Me.chk_editable.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_editable.Properties.Appearance.Options.UseFont = True
        Me.chk_editable.Properties.Caption = "Editable"
        Me.chk_editable.Size = New System.Drawing.Size(124, 20)
        Me.chk_editable.StyleController = Me.layoutControl1
        Me.chk_editable.TabIndex = 28
        '
        'cmb_comp
        '
        Me.cmb_comp.EditValue = ""
        Me.cmb_comp.Location = New System.Drawing.Point(799, 26)
        Me.cmb_comp.Name = "cmb_comp"
        Me.cmb_comp.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_comp.Properties.Appearance.Options.UseFont = True
        Me.cmb_comp.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_comp.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmb_comp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_comp.Size = New System.Drawing.Size(209, 22)
        Me.cmb_comp.StyleController = Me.layoutControl1
        Me.cmb_comp.TabIndex = 22
        '
        'layoutControlGroup1
        '
        Me.layoutControlGroup1.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.layoutControlGroup1.AppearanceGroup.Options.UseFont = True
        Me.layoutControlGroup1.CustomizationFormText = "layoutControlGroup1"
        Me.layoutControlGroup1.GroupBordersVisible = False
        Me.layoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layoutControlGroup2, Me.LayoutControlItem5, Me.LayoutControlItem4, Me.lc_find, Me.LayoutControlItem8})
        Me.layoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.layoutControlGroup1.Name = "layoutControlGroup1"
        Me.layoutControlGroup1.Size = New System.Drawing.Size(1013, 468)
        Me.layoutControlGroup1.TextVisible = False
        '
        'layoutControlGroup2
        '
        Me.layoutControlGroup2.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.layoutControlGroup2.AppearanceGroup.Options.UseFont = True
        Me.layoutControlGroup2.CustomizationFormText = "Options"
        Me.layoutControlGroup2.ExpandButtonVisible = True
        Me.layoutControlGroup2.ExpandOnDoubleClick = True
        Me.layoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem1, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.LayoutControlItem3, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem16, Me.LayoutControlItem10, Me.LayoutControlItem15, Me.LayoutControlItem9, Me.LayoutControlItem11})
        Me.layoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.layoutControlGroup2.Name = "layoutControlGroup2"
        Me.layoutControlGroup2.OptionsToolTip.ToolTip = "Double-click the group caption to expand/collapse the group."
        Me.layoutControlGroup2.OptionsToolTip.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.layoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.layoutControlGroup2.Size = New System.Drawing.Size(1013, 105)
        Me.layoutControlGroup2.Spacing = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.layoutControlGroup2.Text = "Report Filter"
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.txt_account
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(135, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(257, 26)
        Me.LayoutControlItem2.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.cmb_account
        Me.LayoutControlItem1.CustomizationFormText = "Group 1:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(135, 26)
        Me.LayoutControlItem1.Text = "Select:"
        Me.LayoutControlItem1.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(40, 16)
        Me.LayoutControlItem1.TextToControlDistance = 5
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.cmb_con_fields
        Me.LayoutControlItem12.CustomizationFormText = "Condition, if any:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(392, 26)
        Me.LayoutControlItem12.Text = "Condition, if any:"
        Me.LayoutControlItem12.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(97, 16)
        Me.LayoutControlItem12.TextToControlDistance = 5
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.cmb_operator
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(392, 52)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(72, 26)
        Me.LayoutControlItem13.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextToControlDistance = 0
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.txt_condition
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(464, 52)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(415, 26)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.txt_menu
        Me.LayoutControlItem3.CustomizationFormText = "Menu:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(392, 26)
        Me.LayoutControlItem3.Text = "Book: "
        Me.LayoutControlItem3.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(36, 16)
        Me.LayoutControlItem3.TextToControlDistance = 9
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.txt_frm_dt
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(392, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(187, 26)
        Me.LayoutControlItem6.Text = "From:"
        Me.LayoutControlItem6.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(35, 16)
        Me.LayoutControlItem6.TextToControlDistance = 5
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.txt_to_dt
        Me.LayoutControlItem7.CustomizationFormText = "To:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(579, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(152, 26)
        Me.LayoutControlItem7.Text = "To:"
        Me.LayoutControlItem7.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(20, 16)
        Me.LayoutControlItem7.TextToControlDistance = 5
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.chk_colmnsumm
        Me.LayoutControlItem16.ControlAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(879, 26)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(128, 26)
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.cmb_gp1
        Me.LayoutControlItem10.CustomizationFormText = "Group 2:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(392, 26)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(243, 26)
        Me.LayoutControlItem10.Text = "Group 2:"
        Me.LayoutControlItem10.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(50, 16)
        Me.LayoutControlItem10.TextToControlDistance = 5
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.chk_editable
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(879, 52)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(128, 26)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.cmb_comp
        Me.LayoutControlItem9.CustomizationFormText = "Company:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(731, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(276, 26)
        Me.LayoutControlItem9.Text = "Company:"
        Me.LayoutControlItem9.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(58, 16)
        Me.LayoutControlItem9.TextToControlDistance = 5
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.cmb_gp2
        Me.LayoutControlItem11.CustomizationFormText = "Group 3:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(635, 26)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(244, 26)
        Me.LayoutControlItem11.Text = "Group 3:"
        Me.LayoutControlItem11.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(50, 16)
        Me.LayoutControlItem11.TextToControlDistance = 5
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.flx
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 174)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(1013, 294)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.LabelControl1
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 156)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(406, 18)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'lc_find
        '
        Me.lc_find.CustomizationFormText = "Find [Ctrl+F]"
        Me.lc_find.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.BeforeText
        Me.lc_find.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem30, Me.LayoutControlItem31, Me.LayoutControlItem32, Me.LayoutControlItem35, Me.LayoutControlItem36})
        Me.lc_find.Location = New System.Drawing.Point(0, 105)
        Me.lc_find.Name = "lc_find"
        Me.lc_find.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.lc_find.Size = New System.Drawing.Size(1013, 51)
        Me.lc_find.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.lc_find.Text = "Find [Ctrl+F]"
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem30.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem30.Control = Me.cmb_sech_cols
        Me.LayoutControlItem30.CustomizationFormText = "Look In:"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(233, 28)
        Me.LayoutControlItem30.Text = "Look In:"
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(61, 16)
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem31.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem31.Control = Me.txt_seachtxt
        Me.LayoutControlItem31.CustomizationFormText = "Find what:"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(233, 0)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(208, 28)
        Me.LayoutControlItem31.Text = "Find what:"
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(61, 16)
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.Control = Me.lbl_fnd_resut
        Me.LayoutControlItem32.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem32.CustomizationFormText = "LayoutControlItem32"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(441, 0)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Padding = New DevExpress.XtraLayout.Utils.Padding(6, 6, 6, 6)
        Me.LayoutControlItem32.Size = New System.Drawing.Size(315, 28)
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem32.TextVisible = False
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.Control = Me.btn_prev
        Me.LayoutControlItem35.CustomizationFormText = "LayoutControlItem35"
        Me.LayoutControlItem35.Location = New System.Drawing.Point(756, 0)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(141, 28)
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem35.TextVisible = False
        '
        'LayoutControlItem36
        '
        Me.LayoutControlItem36.Control = Me.btn_next
        Me.LayoutControlItem36.CustomizationFormText = "LayoutControlItem36"
        Me.LayoutControlItem36.Location = New System.Drawing.Point(897, 0)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(114, 28)
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem36.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.lbl_sig
        Me.LayoutControlItem8.ControlAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(406, 156)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(607, 18)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'btn_show
        '
        Me.btn_show.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_show.Appearance.Options.UseFont = True
        Me.btn_show.Location = New System.Drawing.Point(621, 2)
        Me.btn_show.Name = "btn_show"
        Me.btn_show.Size = New System.Drawing.Size(120, 23)
        Me.btn_show.StyleController = Me.LayoutControl2
        Me.btn_show.TabIndex = 30
        Me.btn_show.Text = "Show [F5]"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.pbar)
        Me.LayoutControl2.Controls.Add(Me.btn_print)
        Me.LayoutControl2.Controls.Add(Me.btn_close)
        Me.LayoutControl2.Controls.Add(Me.btn_show)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LayoutControl2.Location = New System.Drawing.Point(2, 470)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup3
        Me.LayoutControl2.Size = New System.Drawing.Size(1013, 30)
        Me.LayoutControl2.TabIndex = 3
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'pbar
        '
        Me.pbar.Location = New System.Drawing.Point(2, 2)
        Me.pbar.Name = "pbar"
        Me.pbar.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbar.Properties.ShowTitle = True
        Me.pbar.Properties.Step = 1
        Me.pbar.Size = New System.Drawing.Size(615, 18)
        Me.pbar.StyleController = Me.LayoutControl2
        Me.pbar.TabIndex = 7
        '
        'btn_print
        '
        Me.btn_print.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_print.Appearance.Options.UseFont = True
        Me.btn_print.Location = New System.Drawing.Point(745, 2)
        Me.btn_print.Name = "btn_print"
        Me.btn_print.Size = New System.Drawing.Size(142, 23)
        Me.btn_print.StyleController = Me.LayoutControl2
        Me.btn_print.TabIndex = 6
        Me.btn_print.Text = "Preview [Ctrl+P]"
        '
        'btn_close
        '
        Me.btn_close.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_close.Appearance.Options.UseFont = True
        Me.btn_close.Location = New System.Drawing.Point(891, 2)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(120, 23)
        Me.btn_close.StyleController = Me.LayoutControl2
        Me.btn_close.TabIndex = 5
        Me.btn_close.Text = "Close [F9]"
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem19, Me.LayoutControlItem20, Me.LayoutControlItem18, Me.LayoutControlItem17})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1013, 30)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.btn_close
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(889, 0)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(124, 30)
        Me.LayoutControlItem19.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextToControlDistance = 0
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.btn_print
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(743, 0)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(146, 30)
        Me.LayoutControlItem20.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextToControlDistance = 0
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.pbar
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(619, 30)
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.btn_show
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(619, 0)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(124, 30)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'dckmanger
        '
        Me.dckmanger.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerRight})
        Me.dckmanger.DockingOptions.ShowCloseButton = False
        Me.dckmanger.DockingOptions.ShowMaximizeButton = False
        Me.dckmanger.Form = Me
        Me.dckmanger.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'hideContainerRight
        '
        Me.hideContainerRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.hideContainerRight.Controls.Add(Me.dp_property)
        Me.hideContainerRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.hideContainerRight.Location = New System.Drawing.Point(1210, 0)
        Me.hideContainerRight.Name = "hideContainerRight"
        Me.hideContainerRight.Size = New System.Drawing.Size(19, 502)
        '
        'dp_property
        '
        Me.dp_property.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dp_property.Appearance.Options.UseFont = True
        Me.dp_property.Controls.Add(Me.DockPanel1_Container)
        Me.dp_property.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dp_property.ID = New System.Guid("c62430a8-0e4e-4a1f-ab30-517de903e1c2")
        Me.dp_property.Location = New System.Drawing.Point(0, 0)
        Me.dp_property.Name = "dp_property"
        Me.dp_property.Options.AllowDockBottom = False
        Me.dp_property.Options.AllowDockFill = False
        Me.dp_property.Options.AllowDockLeft = False
        Me.dp_property.Options.AllowDockTop = False
        Me.dp_property.Options.AllowFloating = False
        Me.dp_property.Options.FloatOnDblClick = False
        Me.dp_property.Options.ShowCloseButton = False
        Me.dp_property.Options.ShowMaximizeButton = False
        Me.dp_property.OriginalSize = New System.Drawing.Size(545, 200)
        Me.dp_property.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dp_property.SavedIndex = 0
        Me.dp_property.Size = New System.Drawing.Size(545, 502)
        Me.dp_property.Text = "Properties [F3]"
        Me.dp_property.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.LayoutControl3)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(4, 23)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(537, 475)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.btn_expre)
        Me.LayoutControl3.Controls.Add(Me.btn_save)
        Me.LayoutControl3.Controls.Add(Me.btn_fmla_save)
        Me.LayoutControl3.Controls.Add(Me.btn_fmla_cancel)
        Me.LayoutControl3.Controls.Add(Me.btn_remexps)
        Me.LayoutControl3.Controls.Add(Me.GroupControl1)
        Me.LayoutControl3.Controls.Add(Me.GroupControl2)
        Me.LayoutControl3.Controls.Add(Me.txt_fmla_edit)
        Me.LayoutControl3.Controls.Add(Me.lst_fmla_flds)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.LayoutControlGroup4
        Me.LayoutControl3.Size = New System.Drawing.Size(537, 475)
        Me.LayoutControl3.TabIndex = 0
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'btn_expre
        '
        Me.btn_expre.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_expre.Appearance.Options.UseFont = True
        Me.btn_expre.Location = New System.Drawing.Point(139, 449)
        Me.btn_expre.Name = "btn_expre"
        Me.btn_expre.Size = New System.Drawing.Size(119, 23)
        Me.btn_expre.StyleController = Me.LayoutControl3
        Me.btn_expre.TabIndex = 13
        Me.btn_expre.Text = "&Formula"
        '
        'btn_save
        '
        Me.btn_save.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_save.Appearance.Options.UseFont = True
        Me.btn_save.Location = New System.Drawing.Point(262, 449)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(272, 23)
        Me.btn_save.StyleController = Me.LayoutControl3
        Me.btn_save.TabIndex = 12
        Me.btn_save.Text = "&Save"
        '
        'btn_fmla_save
        '
        Me.btn_fmla_save.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_fmla_save.Appearance.Options.UseFont = True
        Me.btn_fmla_save.Location = New System.Drawing.Point(8, 417)
        Me.btn_fmla_save.Name = "btn_fmla_save"
        Me.btn_fmla_save.Size = New System.Drawing.Size(249, 23)
        Me.btn_fmla_save.StyleController = Me.LayoutControl3
        Me.btn_fmla_save.TabIndex = 10
        Me.btn_fmla_save.Text = "&Verify Formula"
        '
        'btn_fmla_cancel
        '
        Me.btn_fmla_cancel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_fmla_cancel.Appearance.Options.UseFont = True
        Me.btn_fmla_cancel.Location = New System.Drawing.Point(261, 417)
        Me.btn_fmla_cancel.Name = "btn_fmla_cancel"
        Me.btn_fmla_cancel.Size = New System.Drawing.Size(268, 23)
        Me.btn_fmla_cancel.StyleController = Me.LayoutControl3
        Me.btn_fmla_cancel.TabIndex = 9
        Me.btn_fmla_cancel.Text = "Cance&l"
        '
        'btn_remexps
        '
        Me.btn_remexps.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_remexps.Appearance.Options.UseFont = True
        Me.btn_remexps.Location = New System.Drawing.Point(3, 449)
        Me.btn_remexps.Name = "btn_remexps"
        Me.btn_remexps.Size = New System.Drawing.Size(132, 23)
        Me.btn_remexps.StyleController = Me.LayoutControl3
        Me.btn_remexps.TabIndex = 14
        Me.btn_remexps.Text = "&Remove Formula"
        '
        'GroupControl1
        '
        Me.GroupControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.Appearance.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.AppearanceCaption.ForeColor = System.Drawing.Color.Black
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Options.UseForeColor = True
        Me.GroupControl1.Controls.Add(Me.FLX_PRO)
        Me.GroupControl1.Location = New System.Drawing.Point(3, 59)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(531, 194)
        Me.GroupControl1.TabIndex = 4
        Me.GroupControl1.Text = "Report Columns"
        '
        'FLX_PRO
        '
        Me.FLX_PRO.AutoSearchDelay = 2.0R
        Me.FLX_PRO.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.FLX_PRO.ColumnInfo = "0,0,0,0,0,100,Columns:"
        Me.FLX_PRO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLX_PRO.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_PRO.Location = New System.Drawing.Point(2, 23)
        Me.FLX_PRO.Name = "FLX_PRO"
        Me.FLX_PRO.Rows.DefaultSize = 20
        Me.FLX_PRO.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_PRO.ShowCellLabels = True
        Me.FLX_PRO.Size = New System.Drawing.Size(527, 169)
        Me.FLX_PRO.StyleInfo = resources.GetString("FLX_PRO.StyleInfo")
        Me.FLX_PRO.TabIndex = 1
        Me.FLX_PRO.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'GroupControl2
        '
        Me.GroupControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl2.Appearance.Options.UseFont = True
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl2.AppearanceCaption.ForeColor = System.Drawing.Color.Black
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.AppearanceCaption.Options.UseForeColor = True
        Me.GroupControl2.Controls.Add(Me.chk_saveas)
        Me.GroupControl2.Controls.Add(Me.txt_name)
        Me.GroupControl2.Controls.Add(Me.LabelControl2)
        Me.GroupControl2.Controls.Add(Me.btn_delete)
        Me.GroupControl2.Location = New System.Drawing.Point(3, 3)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(531, 52)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "Save Template"
        '
        'chk_saveas
        '
        Me.chk_saveas.Location = New System.Drawing.Point(5, 28)
        Me.chk_saveas.Name = "chk_saveas"
        Me.chk_saveas.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_saveas.Properties.Appearance.Options.UseFont = True
        Me.chk_saveas.Properties.Caption = "Save &as"
        Me.chk_saveas.Size = New System.Drawing.Size(75, 20)
        Me.chk_saveas.TabIndex = 0
        '
        'txt_name
        '
        Me.txt_name.EditValue = " "
        Me.txt_name.Location = New System.Drawing.Point(125, 28)
        Me.txt_name.Name = "txt_name"
        Me.txt_name.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_name.Properties.Appearance.Options.UseFont = True
        Me.txt_name.Size = New System.Drawing.Size(184, 22)
        ToolTipTitleItem1.Text = "Template Name"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Maximum 75 characters length, remaining will be omitted."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.txt_name.SuperTip = SuperToolTip1
        Me.txt_name.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(81, 31)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(38, 16)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "Name:"
        '
        'btn_delete
        '
        Me.btn_delete.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_delete.Appearance.Options.UseFont = True
        Me.btn_delete.Location = New System.Drawing.Point(315, 26)
        Me.btn_delete.Name = "btn_delete"
        Me.btn_delete.Size = New System.Drawing.Size(126, 23)
        Me.btn_delete.TabIndex = 15
        Me.btn_delete.Text = "&Delete Template"
        '
        'txt_fmla_edit
        '
        Me.txt_fmla_edit.EditValue = ""
        Me.txt_fmla_edit.Location = New System.Drawing.Point(180, 283)
        Me.txt_fmla_edit.Name = "txt_fmla_edit"
        Me.txt_fmla_edit.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fmla_edit.Properties.Appearance.Options.UseFont = True
        Me.txt_fmla_edit.Size = New System.Drawing.Size(349, 130)
        Me.txt_fmla_edit.StyleController = Me.LayoutControl3
        Me.txt_fmla_edit.TabIndex = 8
        '
        'lst_fmla_flds
        '
        Me.lst_fmla_flds.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_fmla_flds.Appearance.Options.UseFont = True
        Me.lst_fmla_flds.Location = New System.Drawing.Point(8, 283)
        Me.lst_fmla_flds.Name = "lst_fmla_flds"
        Me.lst_fmla_flds.Size = New System.Drawing.Size(168, 130)
        Me.lst_fmla_flds.StyleController = Me.LayoutControl3
        Me.lst_fmla_flds.TabIndex = 7
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.CustomizationFormText = "LayoutControlGroup4"
        Me.LayoutControlGroup4.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup4.GroupBordersVisible = False
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem22, Me.LayoutControlItem21, Me.LayoutControlGroup5, Me.LayoutControlItem27, Me.LayoutControlItem28, Me.LayoutControlItem29})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(537, 475)
        Me.LayoutControlGroup4.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.GroupControl2
        Me.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(535, 56)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.GroupControl1
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(535, 198)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup5.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup5.CustomizationFormText = "LayoutControlGroup5"
        Me.LayoutControlGroup5.ExpandButtonVisible = True
        Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem23, Me.LayoutControlItem25, Me.LayoutControlItem26, Me.LayoutControlItem24})
        Me.LayoutControlGroup5.Location = New System.Drawing.Point(0, 254)
        Me.LayoutControlGroup5.Name = "LayoutControlGroup5"
        Me.LayoutControlGroup5.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup5.Size = New System.Drawing.Size(535, 192)
        Me.LayoutControlGroup5.Text = "Formula Editor"
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.lst_fmla_flds
        Me.LayoutControlItem23.CustomizationFormText = "LayoutControlItem23"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(172, 134)
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.btn_fmla_save
        Me.LayoutControlItem25.CustomizationFormText = "LayoutControlItem25"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(0, 134)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(253, 27)
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextVisible = False
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.btn_fmla_cancel
        Me.LayoutControlItem26.CustomizationFormText = "LayoutControlItem26"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(253, 134)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(272, 27)
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.txt_fmla_edit
        Me.LayoutControlItem24.CustomizationFormText = "LayoutControlItem24"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(172, 0)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(353, 134)
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextVisible = False
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.btn_remexps
        Me.LayoutControlItem27.CustomizationFormText = "LayoutControlItem27"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 446)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(136, 27)
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem27.TextVisible = False
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.btn_expre
        Me.LayoutControlItem28.CustomizationFormText = "LayoutControlItem28"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(136, 446)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem28.TextVisible = False
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.Control = Me.btn_save
        Me.LayoutControlItem29.CustomizationFormText = "LayoutControlItem29"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(259, 446)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(276, 27)
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextVisible = False
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.layoutControl1)
        Me.PanelControl2.Controls.Add(Me.LayoutControl2)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(193, 0)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(1017, 502)
        Me.PanelControl2.TabIndex = 5
        '
        'GridBand2
        '
        Me.GridBand2.Caption = "GridBand1"
        Me.GridBand2.MinWidth = 20
        Me.GridBand2.Name = "GridBand2"
        Me.GridBand2.VisibleIndex = -1
        '
        'GridBand1
        '
        Me.GridBand1.Caption = "GridBand1"
        Me.GridBand1.Name = "GridBand1"
        Me.GridBand1.VisibleIndex = -1
        '
        'TextEdit1
        '
        Me.TextEdit1.EditValue = "TextEdit1"
        Me.TextEdit1.Location = New System.Drawing.Point(648, 27)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(50, 20)
        Me.TextEdit1.StyleController = Me.layoutControl1
        Me.TextEdit1.TabIndex = 32
        '
        'itemledgrform
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1229, 502)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.navbar)
        Me.Controls.Add(Me.hideContainerRight)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "itemledgrform"
        Me.Text = "itemLedger"
        CType(Me.navbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutControl1.ResumeLayout(False)
        CType(Me.txt_seachtxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_sech_cols.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_colmnsumm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_condition.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_operator.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_con_fields.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_gp2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_gp1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_to_dt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_frm_dt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_account.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_account.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_menu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_editable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_comp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lc_find, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.pbar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dckmanger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerRight.ResumeLayout(False)
        Me.dp_property.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.FLX_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.chk_saveas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_name.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_fmla_edit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lst_fmla_flds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
