Imports DevExpress.XtraEditors

Partial Class xtraAGOutStandingList
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraAGOutStandingList))
        Me.TABCTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.layoutMainCtrl = New DevExpress.XtraLayout.LayoutControl()
        Me.CHKCMB_SUPP_BUSI_TYPE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_DOCBY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_FILTER_STR_2 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_FILTER_2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_OPERATOR = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_FILTER_STR_1 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_FILTER_1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CHK_RECD_DETLS = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_DAYS_TO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DAYS_FRM = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_FRWDCHQ = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_CUST_STATE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_FILTER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_CUST_CITY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CHK_RECDDT = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_SUB_BROKER = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CHK_CUST_GRP_WISE = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_CUSTOMER = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_COMM_MODE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_SUPP_STATE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_SUPP_CITY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CHK_SUPP_GRP_WISE = New DevExpress.XtraEditors.CheckEdit()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_SUPPLIER = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_TO_DT = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_FRM_DT = New C1.Win.C1Input.C1DateEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem6 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLECTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TABCTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutMainCtrl.SuspendLayout()
        CType(Me.CHKCMB_SUPP_BUSI_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DOCBY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FILTER_STR_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FILTER_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_OPERATOR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FILTER_STR_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FILTER_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_RECD_DETLS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DAYS_TO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DAYS_FRM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FRWDCHQ.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CUST_STATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CUST_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_RECDDT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUB_BROKER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CUST_GRP_WISE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMM_MODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPP_STATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPP_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SUPP_GRP_WISE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TO_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FRM_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLECTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TABCTRL
        '
        Me.TABCTRL.Location = New System.Drawing.Point(3, 3)
        Me.TABCTRL.Name = "TABCTRL"
        Me.TABCTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TABCTRL.Size = New System.Drawing.Size(1071, 437)
        Me.TABCTRL.TabIndex = 0
        Me.TABCTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.layoutMainCtrl)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(1069, 412)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'layoutMainCtrl
        '
        Me.layoutMainCtrl.Controls.Add(Me.CHKCMB_SUPP_BUSI_TYPE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_DOCBY)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_FILTER_STR_2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_FILTER_2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_OPERATOR)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_FILTER_STR_1)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_FILTER_1)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_1)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_RECD_DETLS)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_DAYS_TO)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_DAYS_FRM)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_FRWDCHQ)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_CUST_STATE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_FILTER)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_CUST_CITY)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_RECDDT)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_SUB_BROKER)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_CUST_GRP_WISE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_CUSTOMER)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COMM_MODE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_SUPP_STATE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_SUPP_CITY)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_SUPP_GRP_WISE)
        Me.layoutMainCtrl.Controls.Add(Me.BTN_PREVIEW)
        Me.layoutMainCtrl.Controls.Add(Me.BTN_CLOSE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_LAYOUT)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COMPANY)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_SUPPLIER)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_TO_DT)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_FRM_DT)
        Me.layoutMainCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutMainCtrl.Location = New System.Drawing.Point(0, 0)
        Me.layoutMainCtrl.Name = "layoutMainCtrl"
        Me.layoutMainCtrl.Root = Me.LayoutControlGroup1
        Me.layoutMainCtrl.Size = New System.Drawing.Size(1069, 412)
        Me.layoutMainCtrl.StyleController = Me.STYLECTRL
        Me.layoutMainCtrl.TabIndex = 0
        Me.layoutMainCtrl.Text = "LayoutControl1"
        '
        'CHKCMB_SUPP_BUSI_TYPE
        '
        Me.CHKCMB_SUPP_BUSI_TYPE.EditValue = ""
        Me.CHKCMB_SUPP_BUSI_TYPE.EnterMoveNextControl = True
        Me.CHKCMB_SUPP_BUSI_TYPE.Location = New System.Drawing.Point(849, 173)
        Me.CHKCMB_SUPP_BUSI_TYPE.Name = "CHKCMB_SUPP_BUSI_TYPE"
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.Appearance.Options.UseFont = True
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CHKCMB_SUPP_BUSI_TYPE.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(0, Short), "NO TYPE"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(1, Short), "TRADERS"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(2, Short), "MANUFACTURER"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(3, Short), "SERVICE"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(4, Short), "UNREGISTERED")})
        Me.CHKCMB_SUPP_BUSI_TYPE.Size = New System.Drawing.Size(213, 24)
        Me.CHKCMB_SUPP_BUSI_TYPE.StyleController = Me.layoutMainCtrl
        Me.CHKCMB_SUPP_BUSI_TYPE.TabIndex = 27
        '
        'CMB_DOCBY
        '
        Me.CMB_DOCBY.EnterMoveNextControl = True
        Me.CMB_DOCBY.Location = New System.Drawing.Point(616, 173)
        Me.CMB_DOCBY.Name = "CMB_DOCBY"
        Me.CMB_DOCBY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCBY.Properties.Appearance.Options.UseFont = True
        Me.CMB_DOCBY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCBY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_DOCBY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCBY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_DOCBY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCBY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_DOCBY.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCBY.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_DOCBY.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCBY.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_DOCBY.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCBY.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_DOCBY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCBY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_DOCBY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DOCBY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_DOCBY.Size = New System.Drawing.Size(129, 24)
        Me.CMB_DOCBY.StyleController = Me.layoutMainCtrl
        Me.CMB_DOCBY.TabIndex = 28
        '
        'TXT_FILTER_STR_2
        '
        Me.TXT_FILTER_STR_2.EnterMoveNextControl = True
        Me.TXT_FILTER_STR_2.Location = New System.Drawing.Point(377, 229)
        Me.TXT_FILTER_STR_2.Name = "TXT_FILTER_STR_2"
        Me.TXT_FILTER_STR_2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FILTER_STR_2.Properties.Appearance.Options.UseFont = True
        Me.TXT_FILTER_STR_2.Size = New System.Drawing.Size(340, 22)
        Me.TXT_FILTER_STR_2.StyleController = Me.layoutMainCtrl
        Me.TXT_FILTER_STR_2.TabIndex = 37
        '
        'CMB_FILTER_2
        '
        Me.CMB_FILTER_2.EnterMoveNextControl = True
        Me.CMB_FILTER_2.Location = New System.Drawing.Point(282, 229)
        Me.CMB_FILTER_2.Name = "CMB_FILTER_2"
        Me.CMB_FILTER_2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_2.Properties.Appearance.Options.UseFont = True
        Me.CMB_FILTER_2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_FILTER_2.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_2.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_FILTER_2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_2.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_FILTER_2.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_2.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_FILTER_2.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_2.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_FILTER_2.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_2.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_FILTER_2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_FILTER_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FILTER_2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FILTER_2.Size = New System.Drawing.Size(91, 24)
        Me.CMB_FILTER_2.StyleController = Me.layoutMainCtrl
        Me.CMB_FILTER_2.TabIndex = 31
        '
        'CMB_COND_2
        '
        Me.CMB_COND_2.EnterMoveNextControl = True
        Me.CMB_COND_2.Location = New System.Drawing.Point(107, 229)
        Me.CMB_COND_2.Name = "CMB_COND_2"
        Me.CMB_COND_2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_2.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_2.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_2.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_2.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_2.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_2.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_COND_2.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_2.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_COND_2.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_2.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_COND_2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_2.Size = New System.Drawing.Size(171, 24)
        Me.CMB_COND_2.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_2.TabIndex = 30
        '
        'CMB_OPERATOR
        '
        Me.CMB_OPERATOR.EnterMoveNextControl = True
        Me.CMB_OPERATOR.Location = New System.Drawing.Point(721, 201)
        Me.CMB_OPERATOR.Name = "CMB_OPERATOR"
        Me.CMB_OPERATOR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_OPERATOR.Properties.Appearance.Options.UseFont = True
        Me.CMB_OPERATOR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_OPERATOR.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_OPERATOR.Size = New System.Drawing.Size(99, 24)
        Me.CMB_OPERATOR.StyleController = Me.layoutMainCtrl
        Me.CMB_OPERATOR.TabIndex = 30
        '
        'TXT_FILTER_STR_1
        '
        Me.TXT_FILTER_STR_1.EnterMoveNextControl = True
        Me.TXT_FILTER_STR_1.Location = New System.Drawing.Point(377, 201)
        Me.TXT_FILTER_STR_1.Name = "TXT_FILTER_STR_1"
        Me.TXT_FILTER_STR_1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FILTER_STR_1.Properties.Appearance.Options.UseFont = True
        Me.TXT_FILTER_STR_1.Size = New System.Drawing.Size(340, 22)
        Me.TXT_FILTER_STR_1.StyleController = Me.layoutMainCtrl
        Me.TXT_FILTER_STR_1.TabIndex = 36
        '
        'CMB_FILTER_1
        '
        Me.CMB_FILTER_1.EnterMoveNextControl = True
        Me.CMB_FILTER_1.Location = New System.Drawing.Point(282, 201)
        Me.CMB_FILTER_1.Name = "CMB_FILTER_1"
        Me.CMB_FILTER_1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_1.Properties.Appearance.Options.UseFont = True
        Me.CMB_FILTER_1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_FILTER_1.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_1.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_FILTER_1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_1.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_FILTER_1.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_1.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_FILTER_1.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_1.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_FILTER_1.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_1.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_FILTER_1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER_1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_FILTER_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FILTER_1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FILTER_1.Size = New System.Drawing.Size(91, 24)
        Me.CMB_FILTER_1.StyleController = Me.layoutMainCtrl
        Me.CMB_FILTER_1.TabIndex = 30
        '
        'CMB_COND_1
        '
        Me.CMB_COND_1.EnterMoveNextControl = True
        Me.CMB_COND_1.Location = New System.Drawing.Point(107, 201)
        Me.CMB_COND_1.Name = "CMB_COND_1"
        Me.CMB_COND_1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_1.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_1.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_1.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_1.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_1.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_1.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_COND_1.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_1.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_COND_1.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_1.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_COND_1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COND_1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_1.Size = New System.Drawing.Size(171, 24)
        Me.CMB_COND_1.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_1.TabIndex = 29
        '
        'CHK_RECD_DETLS
        '
        Me.CHK_RECD_DETLS.EnterMoveNextControl = True
        Me.CHK_RECD_DETLS.Location = New System.Drawing.Point(654, 7)
        Me.CHK_RECD_DETLS.Name = "CHK_RECD_DETLS"
        Me.CHK_RECD_DETLS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_RECD_DETLS.Properties.Appearance.Options.UseFont = True
        Me.CHK_RECD_DETLS.Properties.Caption = "Received &Details"
        Me.CHK_RECD_DETLS.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch
        Me.CHK_RECD_DETLS.Size = New System.Drawing.Size(135, 22)
        Me.CHK_RECD_DETLS.StyleController = Me.layoutMainCtrl
        Me.CHK_RECD_DETLS.TabIndex = 27
        '
        'TXT_DAYS_TO
        '
        Me.TXT_DAYS_TO.EditValue = "0"
        Me.TXT_DAYS_TO.EnterMoveNextControl = True
        Me.TXT_DAYS_TO.Location = New System.Drawing.Point(589, 33)
        Me.TXT_DAYS_TO.Name = "TXT_DAYS_TO"
        Me.TXT_DAYS_TO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_TO.Properties.Appearance.Options.UseFont = True
        Me.TXT_DAYS_TO.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DAYS_TO.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DAYS_TO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_TO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DAYS_TO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_TO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DAYS_TO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_TO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DAYS_TO.Properties.Mask.EditMask = "f0"
        Me.TXT_DAYS_TO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DAYS_TO.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DAYS_TO.Size = New System.Drawing.Size(61, 24)
        Me.TXT_DAYS_TO.StyleController = Me.layoutMainCtrl
        Me.TXT_DAYS_TO.TabIndex = 17
        '
        'TXT_DAYS_FRM
        '
        Me.TXT_DAYS_FRM.EditValue = "0"
        Me.TXT_DAYS_FRM.EnterMoveNextControl = True
        Me.TXT_DAYS_FRM.Location = New System.Drawing.Point(419, 33)
        Me.TXT_DAYS_FRM.Name = "TXT_DAYS_FRM"
        Me.TXT_DAYS_FRM.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_FRM.Properties.Appearance.Options.UseFont = True
        Me.TXT_DAYS_FRM.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DAYS_FRM.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DAYS_FRM.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_FRM.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DAYS_FRM.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_FRM.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DAYS_FRM.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DAYS_FRM.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DAYS_FRM.Properties.Mask.EditMask = "f0"
        Me.TXT_DAYS_FRM.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DAYS_FRM.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DAYS_FRM.Size = New System.Drawing.Size(66, 24)
        Me.TXT_DAYS_FRM.StyleController = Me.layoutMainCtrl
        Me.TXT_DAYS_FRM.TabIndex = 16
        '
        'CHK_FRWDCHQ
        '
        Me.CHK_FRWDCHQ.EnterMoveNextControl = True
        Me.CHK_FRWDCHQ.Location = New System.Drawing.Point(793, 7)
        Me.CHK_FRWDCHQ.Name = "CHK_FRWDCHQ"
        Me.CHK_FRWDCHQ.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_FRWDCHQ.Properties.Appearance.Options.UseFont = True
        Me.CHK_FRWDCHQ.Properties.Caption = "Show &forward cheque details seperately"
        Me.CHK_FRWDCHQ.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch
        Me.CHK_FRWDCHQ.Size = New System.Drawing.Size(269, 22)
        Me.CHK_FRWDCHQ.StyleController = Me.layoutMainCtrl
        Me.CHK_FRWDCHQ.TabIndex = 24
        '
        'CMB_CUST_STATE
        '
        Me.CMB_CUST_STATE.EnterMoveNextControl = True
        Me.CMB_CUST_STATE.Location = New System.Drawing.Point(107, 117)
        Me.CMB_CUST_STATE.Name = "CMB_CUST_STATE"
        Me.CMB_CUST_STATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUST_STATE.Properties.Appearance.Options.UseFont = True
        Me.CMB_CUST_STATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUST_STATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CUST_STATE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUST_STATE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CUST_STATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUST_STATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CUST_STATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUST_STATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CUST_STATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CUST_STATE.Size = New System.Drawing.Size(405, 24)
        Me.CMB_CUST_STATE.StyleController = Me.layoutMainCtrl
        Me.CMB_CUST_STATE.TabIndex = 28
        '
        'CMB_FILTER
        '
        Me.CMB_FILTER.EnterMoveNextControl = True
        Me.CMB_FILTER.Location = New System.Drawing.Point(107, 33)
        Me.CMB_FILTER.Name = "CMB_FILTER"
        Me.CMB_FILTER.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.Appearance.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_FILTER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FILTER.Properties.ImmediatePopup = True
        Me.CMB_FILTER.Properties.Items.AddRange(New Object() {"PENDING", "PART", "PAID", "RG PENDING", "ALL"})
        Me.CMB_FILTER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FILTER.Size = New System.Drawing.Size(208, 24)
        Me.CMB_FILTER.StyleController = Me.layoutMainCtrl
        Me.CMB_FILTER.TabIndex = 10
        '
        'CMB_CUST_CITY
        '
        Me.CMB_CUST_CITY.EnterMoveNextControl = True
        Me.CMB_CUST_CITY.Location = New System.Drawing.Point(107, 89)
        Me.CMB_CUST_CITY.Name = "CMB_CUST_CITY"
        Me.CMB_CUST_CITY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUST_CITY.Properties.Appearance.Options.UseFont = True
        Me.CMB_CUST_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUST_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CUST_CITY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUST_CITY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CUST_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUST_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CUST_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUST_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CUST_CITY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CUST_CITY.Size = New System.Drawing.Size(405, 24)
        Me.CMB_CUST_CITY.StyleController = Me.layoutMainCtrl
        Me.CMB_CUST_CITY.TabIndex = 27
        '
        'CHK_RECDDT
        '
        Me.CHK_RECDDT.EnterMoveNextControl = True
        Me.CHK_RECDDT.Location = New System.Drawing.Point(490, 7)
        Me.CHK_RECDDT.Name = "CHK_RECDDT"
        Me.CHK_RECDDT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_RECDDT.Properties.Appearance.Options.UseFont = True
        Me.CHK_RECDDT.Properties.Caption = "&Received Date-wise"
        Me.CHK_RECDDT.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch
        Me.CHK_RECDDT.Size = New System.Drawing.Size(160, 22)
        Me.CHK_RECDDT.StyleController = Me.layoutMainCtrl
        Me.CHK_RECDDT.TabIndex = 26
        '
        'CMB_SUB_BROKER
        '
        Me.CMB_SUB_BROKER.EnterMoveNextControl = True
        Me.CMB_SUB_BROKER.Location = New System.Drawing.Point(107, 145)
        Me.CMB_SUB_BROKER.Name = "CMB_SUB_BROKER"
        Me.CMB_SUB_BROKER.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUB_BROKER.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUB_BROKER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUB_BROKER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUB_BROKER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUB_BROKER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUB_BROKER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUB_BROKER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUB_BROKER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUB_BROKER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUB_BROKER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUB_BROKER.Size = New System.Drawing.Size(405, 24)
        Me.CMB_SUB_BROKER.StyleController = Me.layoutMainCtrl
        Me.CMB_SUB_BROKER.TabIndex = 26
        '
        'CHK_CUST_GRP_WISE
        '
        Me.CHK_CUST_GRP_WISE.EnterMoveNextControl = True
        Me.CHK_CUST_GRP_WISE.Location = New System.Drawing.Point(396, 61)
        Me.CHK_CUST_GRP_WISE.Name = "CHK_CUST_GRP_WISE"
        Me.CHK_CUST_GRP_WISE.Properties.Caption = "Groupwise"
        Me.CHK_CUST_GRP_WISE.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch
        Me.CHK_CUST_GRP_WISE.Size = New System.Drawing.Size(116, 22)
        Me.CHK_CUST_GRP_WISE.StyleController = Me.layoutMainCtrl
        Me.CHK_CUST_GRP_WISE.TabIndex = 32
        '
        'CMB_CUSTOMER
        '
        Me.CMB_CUSTOMER.EnterMoveNextControl = True
        Me.CMB_CUSTOMER.Location = New System.Drawing.Point(107, 61)
        Me.CMB_CUSTOMER.Name = "CMB_CUSTOMER"
        Me.CMB_CUSTOMER.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUSTOMER.Properties.Appearance.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUSTOMER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUSTOMER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUSTOMER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CUSTOMER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CUSTOMER.Size = New System.Drawing.Size(285, 24)
        Me.CMB_CUSTOMER.StyleController = Me.layoutMainCtrl
        Me.CMB_CUSTOMER.TabIndex = 26
        '
        'CMB_COMM_MODE
        '
        Me.CMB_COMM_MODE.EnterMoveNextControl = True
        Me.CMB_COMM_MODE.Location = New System.Drawing.Point(616, 145)
        Me.CMB_COMM_MODE.Name = "CMB_COMM_MODE"
        Me.CMB_COMM_MODE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MODE.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMM_MODE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MODE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMM_MODE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MODE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMM_MODE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MODE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMM_MODE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MODE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_COMM_MODE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MODE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_COMM_MODE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MODE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_COMM_MODE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMM_MODE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMM_MODE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMM_MODE.Properties.Items.AddRange(New Object() {"MONTHLY", "QUARTERLY", "HALF-YEARLY", "YEARLY", "NONE", "DAILY"})
        Me.CMB_COMM_MODE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMM_MODE.Size = New System.Drawing.Size(446, 24)
        Me.CMB_COMM_MODE.StyleController = Me.layoutMainCtrl
        Me.CMB_COMM_MODE.TabIndex = 32
        '
        'CMB_SUPP_STATE
        '
        Me.CMB_SUPP_STATE.EnterMoveNextControl = True
        Me.CMB_SUPP_STATE.Location = New System.Drawing.Point(616, 117)
        Me.CMB_SUPP_STATE.Name = "CMB_SUPP_STATE"
        Me.CMB_SUPP_STATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPP_STATE.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUPP_STATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPP_STATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUPP_STATE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPP_STATE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUPP_STATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPP_STATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUPP_STATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPP_STATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUPP_STATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUPP_STATE.Size = New System.Drawing.Size(446, 24)
        Me.CMB_SUPP_STATE.StyleController = Me.layoutMainCtrl
        Me.CMB_SUPP_STATE.TabIndex = 27
        '
        'CMB_SUPP_CITY
        '
        Me.CMB_SUPP_CITY.EnterMoveNextControl = True
        Me.CMB_SUPP_CITY.Location = New System.Drawing.Point(616, 89)
        Me.CMB_SUPP_CITY.Name = "CMB_SUPP_CITY"
        Me.CMB_SUPP_CITY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPP_CITY.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUPP_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPP_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUPP_CITY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPP_CITY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUPP_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPP_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUPP_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPP_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUPP_CITY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUPP_CITY.Size = New System.Drawing.Size(446, 24)
        Me.CMB_SUPP_CITY.StyleController = Me.layoutMainCtrl
        Me.CMB_SUPP_CITY.TabIndex = 26
        '
        'CHK_SUPP_GRP_WISE
        '
        Me.CHK_SUPP_GRP_WISE.EnterMoveNextControl = True
        Me.CHK_SUPP_GRP_WISE.Location = New System.Drawing.Point(927, 61)
        Me.CHK_SUPP_GRP_WISE.Name = "CHK_SUPP_GRP_WISE"
        Me.CHK_SUPP_GRP_WISE.Properties.Caption = "Groupwise"
        Me.CHK_SUPP_GRP_WISE.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch
        Me.CHK_SUPP_GRP_WISE.Size = New System.Drawing.Size(135, 22)
        Me.CHK_SUPP_GRP_WISE.StyleController = Me.layoutMainCtrl
        Me.CHK_SUPP_GRP_WISE.TabIndex = 31
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PREVIEW.AppearanceDisabled.Options.UseFont = True
        Me.BTN_PREVIEW.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PREVIEW.AppearanceHovered.Options.UseFont = True
        Me.BTN_PREVIEW.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PREVIEW.AppearancePressed.Options.UseFont = True
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(735, 382)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(162, 23)
        Me.BTN_PREVIEW.StyleController = Me.layoutMainCtrl
        Me.BTN_PREVIEW.TabIndex = 30
        Me.BTN_PREVIEW.Text = "Preview [F5]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceHovered.Options.UseFont = True
        Me.BTN_CLOSE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearancePressed.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(901, 382)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(161, 23)
        Me.BTN_CLOSE.StyleController = Me.layoutMainCtrl
        Me.BTN_CLOSE.TabIndex = 29
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(107, 173)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.Appearance.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(405, 24)
        Me.CMB_LAYOUT.StyleController = Me.layoutMainCtrl
        Me.CMB_LAYOUT.TabIndex = 27
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(754, 33)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Size = New System.Drawing.Size(308, 24)
        Me.CMB_COMPANY.StyleController = Me.layoutMainCtrl
        Me.CMB_COMPANY.TabIndex = 26
        '
        'CMB_SUPPLIER
        '
        Me.CMB_SUPPLIER.EnterMoveNextControl = True
        Me.CMB_SUPPLIER.Location = New System.Drawing.Point(616, 61)
        Me.CMB_SUPPLIER.Name = "CMB_SUPPLIER"
        Me.CMB_SUPPLIER.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLIER.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUPPLIER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLIER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUPPLIER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLIER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUPPLIER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLIER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUPPLIER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLIER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUPPLIER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUPPLIER.Size = New System.Drawing.Size(307, 24)
        Me.CMB_SUPPLIER.StyleController = Me.layoutMainCtrl
        Me.CMB_SUPPLIER.TabIndex = 25
        '
        'TXT_TO_DT
        '
        Me.TXT_TO_DT.AllowSpinLoop = False
        Me.TXT_TO_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_TO_DT.Calendar.DayNameLength = 1
        Me.TXT_TO_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_TO_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_TO_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_TO_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_TO_DT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_TO_DT.Location = New System.Drawing.Point(345, 7)
        Me.TXT_TO_DT.Name = "TXT_TO_DT"
        Me.TXT_TO_DT.Size = New System.Drawing.Size(141, 23)
        Me.TXT_TO_DT.TabIndex = 22
        Me.TXT_TO_DT.Tag = Nothing
        Me.TXT_TO_DT.Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_TO_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_FRM_DT
        '
        Me.TXT_FRM_DT.AllowSpinLoop = False
        Me.TXT_FRM_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_FRM_DT.Calendar.DayNameLength = 1
        Me.TXT_FRM_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FRM_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FRM_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FRM_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FRM_DT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FRM_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_FRM_DT.Location = New System.Drawing.Point(107, 7)
        Me.TXT_FRM_DT.Name = "TXT_FRM_DT"
        Me.TXT_FRM_DT.Size = New System.Drawing.Size(134, 23)
        Me.TXT_FRM_DT.TabIndex = 21
        Me.TXT_FRM_DT.Tag = Nothing
        Me.TXT_FRM_DT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_FRM_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.EmptySpaceItem1, Me.LayoutControlItem13, Me.EmptySpaceItem2, Me.LayoutControlItem8, Me.LayoutControlItem1, Me.LayoutControlItem17, Me.LayoutControlItem19, Me.LayoutControlItem20, Me.LayoutControlItem5, Me.LayoutControlItem15, Me.LayoutControlItem3, Me.LayoutControlItem16, Me.LayoutControlItem7, Me.LayoutControlItem4, Me.LayoutControlItem21, Me.LayoutControlItem18, Me.LayoutControlItem2, Me.LayoutControlItem22, Me.LayoutControlItem24, Me.LayoutControlItem25, Me.LayoutControlItem26, Me.LayoutControlItem6, Me.LayoutControlItem9, Me.LayoutControlItem23, Me.LayoutControlItem27, Me.LayoutControlItem28, Me.LayoutControlItem30, Me.LayoutControlItem31, Me.LayoutControlItem32, Me.LayoutControlItem29, Me.EmptySpaceItem5, Me.EmptySpaceItem6, Me.LayoutControlItem33, Me.LayoutControlItem34})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1069, 412)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.BTN_CLOSE
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(894, 375)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 250)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(1059, 125)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(728, 375)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(166, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(166, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(166, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 375)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(728, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem8.CustomizationFormText = "Layout:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 166)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(509, 28)
        Me.LayoutControlItem8.Text = "Layout:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_FRM_DT
        Me.LayoutControlItem1.CustomizationFormText = "Date From:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(238, 26)
        Me.LayoutControlItem1.Text = "From:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.CMB_SUPP_STATE
        Me.LayoutControlItem17.CustomizationFormText = "State:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(509, 110)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(550, 28)
        Me.LayoutControlItem17.Text = "Supplier State:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem19.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem19.Control = Me.CMB_CUSTOMER
        Me.LayoutControlItem19.CustomizationFormText = "Customer:"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 54)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(389, 28)
        Me.LayoutControlItem19.Text = "Customer:"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.CHK_CUST_GRP_WISE
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(389, 54)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(120, 28)
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.CMB_SUPPLIER
        Me.LayoutControlItem5.CustomizationFormText = "Supplier:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(509, 54)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(411, 28)
        Me.LayoutControlItem5.Text = "Supplier:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.CHK_SUPP_GRP_WISE
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(920, 54)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(139, 28)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.CMB_CUST_CITY
        Me.LayoutControlItem3.CustomizationFormText = "Customer City:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 82)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(509, 28)
        Me.LayoutControlItem3.Text = "Customer City:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.CMB_SUPP_CITY
        Me.LayoutControlItem16.CustomizationFormText = "Supplier City:"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(509, 82)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(550, 28)
        Me.LayoutControlItem16.Text = "Supplier City:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.CMB_CUST_STATE
        Me.LayoutControlItem7.CustomizationFormText = "Customer State:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 110)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(509, 28)
        Me.LayoutControlItem7.Text = "Customer State:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.CMB_FILTER
        Me.LayoutControlItem4.CustomizationFormText = "Filter:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(312, 28)
        Me.LayoutControlItem4.Text = "Filter:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem21.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem21.Control = Me.CMB_SUB_BROKER
        Me.LayoutControlItem21.CustomizationFormText = "Sub-Broker:"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 138)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(509, 28)
        Me.LayoutControlItem21.Text = "Sub-Broker:"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.CMB_COMM_MODE
        Me.LayoutControlItem18.CustomizationFormText = "Comm. Mode:"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(509, 138)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(550, 28)
        Me.LayoutControlItem18.Text = "Comm. Type:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.TXT_TO_DT
        Me.LayoutControlItem2.CustomizationFormText = "To:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(238, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(245, 26)
        Me.LayoutControlItem2.Text = "To:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.CHK_RECDDT
        Me.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(483, 0)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(164, 26)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.CHK_FRWDCHQ
        Me.LayoutControlItem24.CustomizationFormText = "LayoutControlItem24"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(786, 0)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(273, 26)
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextVisible = False
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem25.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem25.Control = Me.TXT_DAYS_FRM
        Me.LayoutControlItem25.CustomizationFormText = "Days From:"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(312, 26)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(170, 28)
        Me.LayoutControlItem25.Text = "Days From:"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem26.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem26.Control = Me.TXT_DAYS_TO
        Me.LayoutControlItem26.CustomizationFormText = "To:"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(482, 26)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(165, 28)
        Me.LayoutControlItem26.Text = "To:"
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.CMB_COMPANY
        Me.LayoutControlItem6.CustomizationFormText = "Company:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(647, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(412, 28)
        Me.LayoutControlItem6.Text = "Company:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.CHK_RECD_DETLS
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(647, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(139, 26)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem23.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem23.Control = Me.CMB_COND_1
        Me.LayoutControlItem23.CustomizationFormText = "Condition 1:"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 194)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(275, 28)
        Me.LayoutControlItem23.Text = "Condition 1:"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.CMB_FILTER_1
        Me.LayoutControlItem27.CustomizationFormText = "LayoutControlItem27"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(275, 194)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(95, 28)
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem27.TextVisible = False
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.TXT_FILTER_STR_1
        Me.LayoutControlItem28.CustomizationFormText = "LayoutControlItem28"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(370, 194)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(344, 28)
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem28.TextVisible = False
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem30.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem30.Control = Me.CMB_COND_2
        Me.LayoutControlItem30.CustomizationFormText = "Condition 2:"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(0, 222)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(275, 28)
        Me.LayoutControlItem30.Text = "Condition 2:"
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.Control = Me.CMB_FILTER_2
        Me.LayoutControlItem31.CustomizationFormText = "LayoutControlItem31"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(275, 222)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(95, 28)
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem31.TextVisible = False
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.Control = Me.TXT_FILTER_STR_2
        Me.LayoutControlItem32.CustomizationFormText = "LayoutControlItem32"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(370, 222)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(344, 28)
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem32.TextVisible = False
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.Control = Me.CMB_OPERATOR
        Me.LayoutControlItem29.CustomizationFormText = "LayoutControlItem29"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(714, 194)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(103, 28)
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextVisible = False
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.CustomizationFormText = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(714, 222)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(345, 28)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem6
        '
        Me.EmptySpaceItem6.AllowHotTrack = False
        Me.EmptySpaceItem6.CustomizationFormText = "EmptySpaceItem6"
        Me.EmptySpaceItem6.Location = New System.Drawing.Point(817, 194)
        Me.EmptySpaceItem6.Name = "EmptySpaceItem6"
        Me.EmptySpaceItem6.Size = New System.Drawing.Size(242, 28)
        Me.EmptySpaceItem6.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem33.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem33.Control = Me.CMB_DOCBY
        Me.LayoutControlItem33.Location = New System.Drawing.Point(509, 166)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(233, 28)
        Me.LayoutControlItem33.Text = "Document By:"
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem34.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem34.Control = Me.CHKCMB_SUPP_BUSI_TYPE
        Me.LayoutControlItem34.Location = New System.Drawing.Point(742, 166)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(317, 28)
        Me.LayoutControlItem34.Text = "Business Type:"
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(97, 17)
        '
        'STYLECTRL
        '
        Me.STYLECTRL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.Appearance.Options.UseFont = True
        Me.STYLECTRL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLECTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLECTRL.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLECTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLECTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLECTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLECTRL.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLECTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLECTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLECTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl3)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(1069, 412)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl3.Controls.Add(Me.SASPREVIEW)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.LayoutControlGroup3
        Me.LayoutControl3.Size = New System.Drawing.Size(1069, 412)
        Me.LayoutControl3.TabIndex = 0
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(905, 386)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(161, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl3
        Me.BTN_BACK.TabIndex = 31
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Location = New System.Drawing.Point(3, 3)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(1063, 379)
        Me.SASPREVIEW.TabIndex = 4
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem11, Me.LayoutControlItem14, Me.EmptySpaceItem3})
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1069, 412)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.SASPREVIEW
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(1067, 383)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.BTN_BACK
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(902, 383)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 383)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(902, 27)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.TABCTRL)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 6)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(1077, 443)
        Me.LayoutControl2.TabIndex = 1
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem10})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1077, 443)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.TABCTRL
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(1075, 441)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'PBAR
        '
        Me.PBAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR.EditValue = "50"
        Me.PBAR.Location = New System.Drawing.Point(0, 0)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(1077, 6)
        Me.PBAR.TabIndex = 2
        '
        'xtraAGOutStandingList
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1077, 449)
        Me.Controls.Add(Me.LayoutControl2)
        Me.Controls.Add(Me.PBAR)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraAGOutStandingList.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xtraAGOutStandingList"
        Me.Text = "AG Outstanding List"
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TABCTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutMainCtrl.ResumeLayout(False)
        CType(Me.CHKCMB_SUPP_BUSI_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DOCBY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FILTER_STR_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FILTER_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_OPERATOR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FILTER_STR_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FILTER_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_RECD_DETLS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DAYS_TO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DAYS_FRM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FRWDCHQ.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CUST_STATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CUST_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_RECDDT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUB_BROKER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CUST_GRP_WISE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMM_MODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPP_STATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPP_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SUPP_GRP_WISE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TO_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FRM_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLECTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
