Partial Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraagpay))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.btn_remove_adj = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.TXT_DTGRD_DT = New C1.Win.C1Input.C1DateEdit()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.AdvanceToggle = New DevExpress.XtraEditors.ToggleSwitch()
        Me.TXT_GST_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COM_MODE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_GST = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PAYMENT = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_COMM_CUST = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_CUST_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_BROK_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_BROK = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DD_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_DD_ADJ_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DD_NO = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_BROK_FULLPAID = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_BROK_BAL = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BROK_DISC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BROK_RECD_DT = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_BROK_ON_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BROK_DEDUCT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BROK_RECD_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BROK_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DD_BAL = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DD_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.lbl_COMM_PERC = New System.Windows.Forms.Label()
        Me.flx_bills = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_binf_tot = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flxe_tot = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.txt_sgp = New System.Windows.Forms.Label()
        Me.txt_grp_name = New System.Windows.Forms.Label()
        Me.txt_slip = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SUPPLIER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CUSTOMER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_REMARKS_MEMO = New DevExpress.XtraEditors.MemoEdit()
        Me.VoucherNumberEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.gpbx_main = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYOTITM_VOUCHER = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CcoItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LOUTIEM_COMM = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LOUTIEM_DDAMT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LOUTIEM_DDBAL = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LOUTIEM_DDNO = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LOUTIEM_DD_ADJ_AMT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LOUTIEM_DDDT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYOUT_COMP = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.StyleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.btn_Close = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_preview = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_refresh = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_print = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_save = New DevExpress.XtraEditors.SimpleButton()
        Me.PROBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYOUT_PERVIEW = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYOUT_PRINT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.GARRETRA_PREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.NUM_EDIT = New C1.Win.C1Input.C1NumericEdit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.TXT_DTGRD_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.AdvanceToggle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GST_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COM_MODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PAYMENT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_COMM_CUST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CUST_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_BROK_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DD_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DD_ADJ_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DD_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_BROK_FULLPAID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK_BAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK_DISC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK_RECD_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK_ON_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK_DEDUCT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK_RECD_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DD_BAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DD_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_bills, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_binf_tot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxe_tot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_entry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_slip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REMARKS_MEMO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VoucherNumberEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbx_main, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOTITM_VOUCHER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CcoItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOUTIEM_COMM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOUTIEM_DDAMT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOUTIEM_DDBAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOUTIEM_DDNO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOUTIEM_DD_ADJ_AMT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOUTIEM_DDDT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_COMP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PROBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_PERVIEW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_PRINT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUM_EDIT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.btn_remove_adj)
        Me.LayoutControl1.Controls.Add(Me.GroupControl1)
        Me.LayoutControl1.Controls.Add(Me.btn_Close)
        Me.LayoutControl1.Controls.Add(Me.btn_preview)
        Me.LayoutControl1.Controls.Add(Me.btn_refresh)
        Me.LayoutControl1.Controls.Add(Me.btn_print)
        Me.LayoutControl1.Controls.Add(Me.btn_save)
        Me.LayoutControl1.Controls.Add(Me.PROBAR)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 17)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1180, 496)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'btn_remove_adj
        '
        Me.btn_remove_adj.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_remove_adj.Appearance.Options.UseFont = True
        Me.btn_remove_adj.Location = New System.Drawing.Point(4, 469)
        Me.btn_remove_adj.Name = "btn_remove_adj"
        Me.btn_remove_adj.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_remove_adj.Size = New System.Drawing.Size(170, 23)
        Me.btn_remove_adj.StyleController = Me.LayoutControl1
        Me.btn_remove_adj.TabIndex = 34
        Me.btn_remove_adj.TabStop = False
        Me.btn_remove_adj.Text = "Remove Old Adjustments"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.TXT_DTGRD_DT)
        Me.GroupControl1.Controls.Add(Me.LayoutControl2)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(1172, 461)
        Me.GroupControl1.TabIndex = 4
        Me.GroupControl1.Text = "GroupControl1"
        '
        'TXT_DTGRD_DT
        '
        Me.TXT_DTGRD_DT.AllowSpinLoop = False
        Me.TXT_DTGRD_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DTGRD_DT.Calendar.DayNameLength = 1
        Me.TXT_DTGRD_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DTGRD_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DTGRD_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DTGRD_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DTGRD_DT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DTGRD_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DTGRD_DT.Location = New System.Drawing.Point(30, 131)
        Me.TXT_DTGRD_DT.Name = "TXT_DTGRD_DT"
        Me.TXT_DTGRD_DT.Size = New System.Drawing.Size(162, 23)
        Me.TXT_DTGRD_DT.TabIndex = 20
        Me.TXT_DTGRD_DT.Tag = Nothing
        Me.TXT_DTGRD_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LayoutControl2
        '
        Me.LayoutControl2.AllowCustomization = False
        Me.LayoutControl2.Controls.Add(Me.AdvanceToggle)
        Me.LayoutControl2.Controls.Add(Me.TXT_GST_PERC)
        Me.LayoutControl2.Controls.Add(Me.CMB_COM_MODE)
        Me.LayoutControl2.Controls.Add(Me.TXT_GST)
        Me.LayoutControl2.Controls.Add(Me.TXT_PAYMENT)
        Me.LayoutControl2.Controls.Add(Me.CHK_COMM_CUST)
        Me.LayoutControl2.Controls.Add(Me.CMB_CUST_COMPANY)
        Me.LayoutControl2.Controls.Add(Me.CMB_BROK_COMPANY)
        Me.LayoutControl2.Controls.Add(Me.TXT_BROK)
        Me.LayoutControl2.Controls.Add(Me.TXT_DD_DATE)
        Me.LayoutControl2.Controls.Add(Me.CMB_LAYOUT)
        Me.LayoutControl2.Controls.Add(Me.TXT_DD_ADJ_AMT)
        Me.LayoutControl2.Controls.Add(Me.TXT_DD_NO)
        Me.LayoutControl2.Controls.Add(Me.CHK_BROK_FULLPAID)
        Me.LayoutControl2.Controls.Add(Me.TXT_BROK_BAL)
        Me.LayoutControl2.Controls.Add(Me.TXT_BROK_DISC)
        Me.LayoutControl2.Controls.Add(Me.TXT_BROK_RECD_DT)
        Me.LayoutControl2.Controls.Add(Me.TXT_BROK_ON_AMT)
        Me.LayoutControl2.Controls.Add(Me.TXT_BROK_DEDUCT)
        Me.LayoutControl2.Controls.Add(Me.TXT_BROK_RECD_AMT)
        Me.LayoutControl2.Controls.Add(Me.TXT_BROK_PERC)
        Me.LayoutControl2.Controls.Add(Me.TXT_DD_BAL)
        Me.LayoutControl2.Controls.Add(Me.TXT_DD_AMT)
        Me.LayoutControl2.Controls.Add(Me.TXT_DATE)
        Me.LayoutControl2.Controls.Add(Me.lbl_COMM_PERC)
        Me.LayoutControl2.Controls.Add(Me.flx_bills)
        Me.LayoutControl2.Controls.Add(Me.flx_binf_tot)
        Me.LayoutControl2.Controls.Add(Me.flxe_tot)
        Me.LayoutControl2.Controls.Add(Me.flx_entry)
        Me.LayoutControl2.Controls.Add(Me.txt_sgp)
        Me.LayoutControl2.Controls.Add(Me.txt_grp_name)
        Me.LayoutControl2.Controls.Add(Me.txt_slip)
        Me.LayoutControl2.Controls.Add(Me.TXT_SUPPLIER)
        Me.LayoutControl2.Controls.Add(Me.TXT_CUSTOMER)
        Me.LayoutControl2.Controls.Add(Me.TXT_REMARKS_MEMO)
        Me.LayoutControl2.Controls.Add(Me.VoucherNumberEdit)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(2, 2)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.gpbx_main
        Me.LayoutControl2.Size = New System.Drawing.Size(1168, 457)
        Me.LayoutControl2.StyleController = Me.StyleCtrl
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'AdvanceToggle
        '
        Me.AdvanceToggle.EnterMoveNextControl = True
        Me.AdvanceToggle.Location = New System.Drawing.Point(464, 4)
        Me.AdvanceToggle.Name = "TSRGAdv"
        Me.AdvanceToggle.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdvanceToggle.Properties.Appearance.Options.UseFont = True
        Me.AdvanceToggle.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.AdvanceToggle.Properties.AppearanceDisabled.Options.UseFont = True
        Me.AdvanceToggle.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.AdvanceToggle.Properties.AppearanceFocused.Options.UseFont = True
        Me.AdvanceToggle.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.AdvanceToggle.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.AdvanceToggle.Properties.OffText = "Payment"
        Me.AdvanceToggle.Properties.OnText = "RG/Advance Only"
        Me.AdvanceToggle.Size = New System.Drawing.Size(173, 22)
        Me.AdvanceToggle.StyleController = Me.LayoutControl2
        Me.AdvanceToggle.TabIndex = 34
        Me.AdvanceToggle.TabStop = False
        '
        'TXT_GST_PERC
        '
        Me.TXT_GST_PERC.EditValue = "5.00"
        Me.TXT_GST_PERC.EnterMoveNextControl = True
        Me.TXT_GST_PERC.Location = New System.Drawing.Point(902, 238)
        Me.TXT_GST_PERC.Name = "TXT_GST_PERC"
        Me.TXT_GST_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_GST_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_GST_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GST_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GST_PERC.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_GST_PERC.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_GST_PERC.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_GST_PERC.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_GST_PERC.Properties.Mask.EditMask = "f"
        Me.TXT_GST_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_GST_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_GST_PERC.Size = New System.Drawing.Size(66, 24)
        Me.TXT_GST_PERC.StyleController = Me.LayoutControl2
        Me.TXT_GST_PERC.TabIndex = 33
        '
        'CMB_COM_MODE
        '
        Me.CMB_COM_MODE.EnterMoveNextControl = True
        Me.CMB_COM_MODE.Location = New System.Drawing.Point(902, 294)
        Me.CMB_COM_MODE.Name = "CMB_COM_MODE"
        Me.CMB_COM_MODE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COM_MODE.Properties.Items.AddRange(New Object() {"CHEQUE", "CASH"})
        Me.CMB_COM_MODE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COM_MODE.Size = New System.Drawing.Size(66, 24)
        Me.CMB_COM_MODE.StyleController = Me.LayoutControl2
        Me.CMB_COM_MODE.TabIndex = 31
        '
        'TXT_GST
        '
        Me.TXT_GST.EditValue = 0R
        Me.TXT_GST.EnterMoveNextControl = True
        Me.TXT_GST.Location = New System.Drawing.Point(719, 238)
        Me.TXT_GST.Name = "TXT_GST"
        Me.TXT_GST.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_GST.Properties.Appearance.Options.UseFont = True
        Me.TXT_GST.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GST.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GST.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TXT_GST.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.White
        Me.TXT_GST.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.TXT_GST.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TXT_GST.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_GST.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_GST.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_GST.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_GST.Properties.Mask.EditMask = "f2"
        Me.TXT_GST.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_GST.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_GST.Properties.ReadOnly = True
        Me.TXT_GST.Size = New System.Drawing.Size(79, 24)
        Me.TXT_GST.StyleController = Me.LayoutControl2
        Me.TXT_GST.TabIndex = 21
        Me.TXT_GST.TabStop = False
        '
        'TXT_PAYMENT
        '
        Me.TXT_PAYMENT.EditValue = 0R
        Me.TXT_PAYMENT.EnterMoveNextControl = True
        Me.TXT_PAYMENT.Location = New System.Drawing.Point(519, 238)
        Me.TXT_PAYMENT.Name = "TXT_PAYMENT"
        Me.TXT_PAYMENT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PAYMENT.Properties.Appearance.Options.UseFont = True
        Me.TXT_PAYMENT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PAYMENT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PAYMENT.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TXT_PAYMENT.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.White
        Me.TXT_PAYMENT.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.TXT_PAYMENT.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TXT_PAYMENT.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_PAYMENT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_PAYMENT.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_PAYMENT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_PAYMENT.Properties.Mask.EditMask = "f2"
        Me.TXT_PAYMENT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PAYMENT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PAYMENT.Properties.ReadOnly = True
        Me.TXT_PAYMENT.Size = New System.Drawing.Size(96, 24)
        Me.TXT_PAYMENT.StyleController = Me.LayoutControl2
        Me.TXT_PAYMENT.TabIndex = 20
        Me.TXT_PAYMENT.TabStop = False
        '
        'CHK_COMM_CUST
        '
        Me.CHK_COMM_CUST.EnterMoveNextControl = True
        Me.CHK_COMM_CUST.Location = New System.Drawing.Point(619, 294)
        Me.CHK_COMM_CUST.Name = "CHK_COMM_CUST"
        Me.CHK_COMM_CUST.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_COMM_CUST.Properties.Appearance.Options.UseFont = True
        Me.CHK_COMM_CUST.Properties.Caption = "Comm. from Customer"
        Me.CHK_COMM_CUST.Size = New System.Drawing.Size(179, 21)
        Me.CHK_COMM_CUST.StyleController = Me.LayoutControl2
        Me.CHK_COMM_CUST.TabIndex = 30
        '
        'CMB_CUST_COMPANY
        '
        Me.CMB_CUST_COMPANY.Location = New System.Drawing.Point(71, 30)
        Me.CMB_CUST_COMPANY.Name = "CMB_CUST_COMPANY"
        Me.CMB_CUST_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CUST_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_CUST_COMPANY.Size = New System.Drawing.Size(389, 24)
        Me.CMB_CUST_COMPANY.StyleController = Me.LayoutControl2
        Me.CMB_CUST_COMPANY.TabIndex = 1
        Me.CMB_CUST_COMPANY.TabStop = False
        '
        'CMB_BROK_COMPANY
        '
        Me.CMB_BROK_COMPANY.EnterMoveNextControl = True
        Me.CMB_BROK_COMPANY.Location = New System.Drawing.Point(1072, 294)
        Me.CMB_BROK_COMPANY.Name = "CMB_BROK_COMPANY"
        Me.CMB_BROK_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_BROK_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_BROK_COMPANY.Size = New System.Drawing.Size(88, 24)
        Me.CMB_BROK_COMPANY.StyleController = Me.LayoutControl2
        Me.CMB_BROK_COMPANY.TabIndex = 32
        '
        'TXT_BROK
        '
        Me.TXT_BROK.EditValue = 0R
        Me.TXT_BROK.EnterMoveNextControl = True
        Me.TXT_BROK.Location = New System.Drawing.Point(519, 266)
        Me.TXT_BROK.Name = "TXT_BROK"
        Me.TXT_BROK.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROK.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROK.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BROK.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BROK.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_BROK.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_BROK.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK.Properties.Mask.EditMask = "f"
        Me.TXT_BROK.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BROK.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BROK.Size = New System.Drawing.Size(96, 24)
        Me.TXT_BROK.StyleController = Me.LayoutControl2
        Me.TXT_BROK.TabIndex = 24
        '
        'TXT_DD_DATE
        '
        Me.TXT_DD_DATE.AllowSpinLoop = False
        Me.TXT_DD_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DD_DATE.Calendar.DayNameLength = 1
        Me.TXT_DD_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DD_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DD_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DD_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DD_DATE.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DD_DATE.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DD_DATE.Location = New System.Drawing.Point(718, 82)
        Me.TXT_DD_DATE.Name = "TXT_DD_DATE"
        Me.TXT_DD_DATE.Size = New System.Drawing.Size(110, 23)
        Me.TXT_DD_DATE.TabIndex = 19
        Me.TXT_DD_DATE.Tag = Nothing
        Me.TXT_DD_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(1037, 4)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.DropDownRows = 10
        Me.CMB_LAYOUT.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(127, 24)
        Me.CMB_LAYOUT.StyleController = Me.LayoutControl2
        Me.CMB_LAYOUT.TabIndex = 19
        Me.CMB_LAYOUT.TabStop = False
        '
        'TXT_DD_ADJ_AMT
        '
        Me.TXT_DD_ADJ_AMT.EditValue = 0R
        Me.TXT_DD_ADJ_AMT.EnterMoveNextControl = True
        Me.TXT_DD_ADJ_AMT.Location = New System.Drawing.Point(863, 82)
        Me.TXT_DD_ADJ_AMT.Name = "TXT_DD_ADJ_AMT"
        Me.TXT_DD_ADJ_AMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DD_ADJ_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_DD_ADJ_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DD_ADJ_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DD_ADJ_AMT.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_DD_ADJ_AMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_DD_ADJ_AMT.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_DD_ADJ_AMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_DD_ADJ_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_DD_ADJ_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DD_ADJ_AMT.Properties.ReadOnly = True
        Me.TXT_DD_ADJ_AMT.Size = New System.Drawing.Size(50, 24)
        Me.TXT_DD_ADJ_AMT.StyleController = Me.LayoutControl2
        Me.TXT_DD_ADJ_AMT.TabIndex = 21
        Me.TXT_DD_ADJ_AMT.TabStop = False
        '
        'TXT_DD_NO
        '
        Me.TXT_DD_NO.EnterMoveNextControl = True
        Me.TXT_DD_NO.Location = New System.Drawing.Point(515, 82)
        Me.TXT_DD_NO.Name = "TXT_DD_NO"
        Me.TXT_DD_NO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DD_NO.Properties.Appearance.Options.UseFont = True
        Me.TXT_DD_NO.Size = New System.Drawing.Size(50, 24)
        Me.TXT_DD_NO.StyleController = Me.LayoutControl2
        Me.TXT_DD_NO.TabIndex = 19
        '
        'CHK_BROK_FULLPAID
        '
        Me.CHK_BROK_FULLPAID.EnterMoveNextControl = True
        Me.CHK_BROK_FULLPAID.Location = New System.Drawing.Point(419, 294)
        Me.CHK_BROK_FULLPAID.Name = "CHK_BROK_FULLPAID"
        Me.CHK_BROK_FULLPAID.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_BROK_FULLPAID.Properties.Appearance.Options.UseFont = True
        Me.CHK_BROK_FULLPAID.Properties.Caption = "Full &Paid"
        Me.CHK_BROK_FULLPAID.Size = New System.Drawing.Size(196, 21)
        Me.CHK_BROK_FULLPAID.StyleController = Me.LayoutControl2
        Me.CHK_BROK_FULLPAID.TabIndex = 29
        Me.CHK_BROK_FULLPAID.TabStop = False
        '
        'TXT_BROK_BAL
        '
        Me.TXT_BROK_BAL.EditValue = 0R
        Me.TXT_BROK_BAL.EnterMoveNextControl = True
        Me.TXT_BROK_BAL.Location = New System.Drawing.Point(306, 294)
        Me.TXT_BROK_BAL.Name = "TXT_BROK_BAL"
        Me.TXT_BROK_BAL.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROK_BAL.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROK_BAL.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BROK_BAL.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BROK_BAL.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TXT_BROK_BAL.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROK_BAL.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.White
        Me.TXT_BROK_BAL.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.TXT_BROK_BAL.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BROK_BAL.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TXT_BROK_BAL.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_BROK_BAL.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_BAL.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_BROK_BAL.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_BAL.Properties.Mask.EditMask = "f"
        Me.TXT_BROK_BAL.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BROK_BAL.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BROK_BAL.Properties.ReadOnly = True
        Me.TXT_BROK_BAL.Size = New System.Drawing.Size(109, 20)
        Me.TXT_BROK_BAL.StyleController = Me.LayoutControl2
        Me.TXT_BROK_BAL.TabIndex = 28
        Me.TXT_BROK_BAL.TabStop = False
        '
        'TXT_BROK_DISC
        '
        Me.TXT_BROK_DISC.EditValue = 0R
        Me.TXT_BROK_DISC.EnterMoveNextControl = True
        Me.TXT_BROK_DISC.Location = New System.Drawing.Point(1072, 266)
        Me.TXT_BROK_DISC.Name = "TXT_BROK_DISC"
        Me.TXT_BROK_DISC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROK_DISC.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROK_DISC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BROK_DISC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BROK_DISC.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_BROK_DISC.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_DISC.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_BROK_DISC.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_DISC.Properties.Mask.EditMask = "f"
        Me.TXT_BROK_DISC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BROK_DISC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BROK_DISC.Size = New System.Drawing.Size(88, 24)
        Me.TXT_BROK_DISC.StyleController = Me.LayoutControl2
        Me.TXT_BROK_DISC.TabIndex = 27
        '
        'TXT_BROK_RECD_DT
        '
        Me.TXT_BROK_RECD_DT.AllowSpinLoop = False
        Me.TXT_BROK_RECD_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_BROK_RECD_DT.Calendar.DayNameLength = 1
        Me.TXT_BROK_RECD_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_BROK_RECD_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_BROK_RECD_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_BROK_RECD_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_BROK_RECD_DT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROK_RECD_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_BROK_RECD_DT.Location = New System.Drawing.Point(306, 238)
        Me.TXT_BROK_RECD_DT.Name = "TXT_BROK_RECD_DT"
        Me.TXT_BROK_RECD_DT.Size = New System.Drawing.Size(109, 23)
        Me.TXT_BROK_RECD_DT.TabIndex = 19
        Me.TXT_BROK_RECD_DT.Tag = Nothing
        Me.TXT_BROK_RECD_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_BROK_ON_AMT
        '
        Me.TXT_BROK_ON_AMT.EditValue = 0R
        Me.TXT_BROK_ON_AMT.Location = New System.Drawing.Point(1072, 238)
        Me.TXT_BROK_ON_AMT.Name = "TXT_BROK_ON_AMT"
        Me.TXT_BROK_ON_AMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROK_ON_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROK_ON_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BROK_ON_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BROK_ON_AMT.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_BROK_ON_AMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_ON_AMT.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_BROK_ON_AMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_ON_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_BROK_ON_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BROK_ON_AMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BROK_ON_AMT.Size = New System.Drawing.Size(88, 24)
        Me.TXT_BROK_ON_AMT.StyleController = Me.LayoutControl2
        Me.TXT_BROK_ON_AMT.TabIndex = 22
        '
        'TXT_BROK_DEDUCT
        '
        Me.TXT_BROK_DEDUCT.EditValue = 0R
        Me.TXT_BROK_DEDUCT.EnterMoveNextControl = True
        Me.TXT_BROK_DEDUCT.Location = New System.Drawing.Point(902, 266)
        Me.TXT_BROK_DEDUCT.Name = "TXT_BROK_DEDUCT"
        Me.TXT_BROK_DEDUCT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROK_DEDUCT.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROK_DEDUCT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BROK_DEDUCT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BROK_DEDUCT.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_BROK_DEDUCT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_DEDUCT.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_BROK_DEDUCT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_DEDUCT.Properties.Mask.EditMask = "f"
        Me.TXT_BROK_DEDUCT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BROK_DEDUCT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BROK_DEDUCT.Size = New System.Drawing.Size(66, 24)
        Me.TXT_BROK_DEDUCT.StyleController = Me.LayoutControl2
        Me.TXT_BROK_DEDUCT.TabIndex = 26
        '
        'TXT_BROK_RECD_AMT
        '
        Me.TXT_BROK_RECD_AMT.EditValue = 0R
        Me.TXT_BROK_RECD_AMT.EnterMoveNextControl = True
        Me.TXT_BROK_RECD_AMT.Location = New System.Drawing.Point(719, 266)
        Me.TXT_BROK_RECD_AMT.Name = "TXT_BROK_RECD_AMT"
        Me.TXT_BROK_RECD_AMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROK_RECD_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROK_RECD_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BROK_RECD_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BROK_RECD_AMT.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_BROK_RECD_AMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_RECD_AMT.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_BROK_RECD_AMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_RECD_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_BROK_RECD_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BROK_RECD_AMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BROK_RECD_AMT.Size = New System.Drawing.Size(79, 24)
        Me.TXT_BROK_RECD_AMT.StyleController = Me.LayoutControl2
        Me.TXT_BROK_RECD_AMT.TabIndex = 25
        '
        'TXT_BROK_PERC
        '
        Me.TXT_BROK_PERC.EditValue = 0R
        Me.TXT_BROK_PERC.EnterMoveNextControl = True
        Me.TXT_BROK_PERC.Location = New System.Drawing.Point(306, 266)
        Me.TXT_BROK_PERC.Name = "TXT_BROK_PERC"
        Me.TXT_BROK_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROK_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROK_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BROK_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BROK_PERC.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_BROK_PERC.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_PERC.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_BROK_PERC.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_BROK_PERC.Properties.Mask.EditMask = "f2"
        Me.TXT_BROK_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BROK_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BROK_PERC.Size = New System.Drawing.Size(109, 24)
        Me.TXT_BROK_PERC.StyleController = Me.LayoutControl2
        Me.TXT_BROK_PERC.TabIndex = 23
        '
        'TXT_DD_BAL
        '
        Me.TXT_DD_BAL.EditValue = 0R
        Me.TXT_DD_BAL.EnterMoveNextControl = True
        Me.TXT_DD_BAL.Location = New System.Drawing.Point(946, 82)
        Me.TXT_DD_BAL.Name = "TXT_DD_BAL"
        Me.TXT_DD_BAL.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DD_BAL.Properties.Appearance.Options.UseFont = True
        Me.TXT_DD_BAL.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DD_BAL.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DD_BAL.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_DD_BAL.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_DD_BAL.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_DD_BAL.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_DD_BAL.Properties.Mask.EditMask = "f"
        Me.TXT_DD_BAL.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DD_BAL.Properties.ReadOnly = True
        Me.TXT_DD_BAL.Size = New System.Drawing.Size(50, 24)
        Me.TXT_DD_BAL.StyleController = Me.LayoutControl2
        Me.TXT_DD_BAL.TabIndex = 20
        Me.TXT_DD_BAL.TabStop = False
        '
        'TXT_DD_AMT
        '
        Me.TXT_DD_AMT.EditValue = 0R
        Me.TXT_DD_AMT.EnterMoveNextControl = True
        Me.TXT_DD_AMT.Location = New System.Drawing.Point(628, 82)
        Me.TXT_DD_AMT.Name = "TXT_DD_AMT"
        Me.TXT_DD_AMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DD_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_DD_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DD_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DD_AMT.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_DD_AMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_DD_AMT.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_DD_AMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_DD_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_DD_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DD_AMT.Size = New System.Drawing.Size(50, 24)
        Me.TXT_DD_AMT.StyleController = Me.LayoutControl2
        Me.TXT_DD_AMT.TabIndex = 19
        '
        'TXT_DATE
        '
        Me.TXT_DATE.AllowSpinLoop = False
        Me.TXT_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DATE.Calendar.DayNameLength = 1
        Me.TXT_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DATE.Location = New System.Drawing.Point(69, 82)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Size = New System.Drawing.Size(106, 23)
        Me.TXT_DATE.TabIndex = 17
        Me.TXT_DATE.Tag = Nothing
        Me.TXT_DATE.Value = New Date(2013, 4, 7, 14, 2, 8, 0)
        Me.TXT_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'lbl_COMM_PERC
        '
        Me.lbl_COMM_PERC.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_COMM_PERC.ForeColor = System.Drawing.Color.Blue
        Me.lbl_COMM_PERC.Location = New System.Drawing.Point(1082, 82)
        Me.lbl_COMM_PERC.Name = "lbl_COMM_PERC"
        Me.lbl_COMM_PERC.Size = New System.Drawing.Size(82, 24)
        Me.lbl_COMM_PERC.TabIndex = 11
        Me.lbl_COMM_PERC.Text = "0.00"
        Me.lbl_COMM_PERC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'flx_bills
        '
        Me.flx_bills.AllowEditing = False
        Me.flx_bills.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_bills.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_bills.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.flx_bills.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_bills.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flx_bills.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flx_bills.Location = New System.Drawing.Point(4, 326)
        Me.flx_bills.Name = "flx_bills"
        Me.flx_bills.Rows.Count = 1
        Me.flx_bills.Rows.DefaultSize = 22
        Me.flx_bills.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_bills.ShowCellLabels = True
        Me.flx_bills.ShowCursor = True
        Me.flx_bills.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_bills.Size = New System.Drawing.Size(1160, 98)
        Me.flx_bills.StyleInfo = resources.GetString("flx_bills.StyleInfo")
        Me.flx_bills.TabIndex = 4
        Me.flx_bills.TabStop = False
        Me.flx_bills.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flx_binf_tot
        '
        Me.flx_binf_tot.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_binf_tot.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_binf_tot.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.flx_binf_tot.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_binf_tot.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flx_binf_tot.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_binf_tot.Location = New System.Drawing.Point(4, 428)
        Me.flx_binf_tot.Name = "flx_binf_tot"
        Me.flx_binf_tot.Rows.Count = 1
        Me.flx_binf_tot.Rows.DefaultSize = 22
        Me.flx_binf_tot.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_binf_tot.ShowCellLabels = True
        Me.flx_binf_tot.ShowCursor = True
        Me.flx_binf_tot.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_binf_tot.Size = New System.Drawing.Size(1160, 25)
        Me.flx_binf_tot.StyleInfo = resources.GetString("flx_binf_tot.StyleInfo")
        Me.flx_binf_tot.TabIndex = 3
        Me.flx_binf_tot.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flxe_tot
        '
        Me.flxe_tot.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxe_tot.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxe_tot.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.flxe_tot.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxe_tot.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flxe_tot.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxe_tot.Location = New System.Drawing.Point(4, 189)
        Me.flxe_tot.Name = "flxe_tot"
        Me.flxe_tot.Rows.Count = 1
        Me.flxe_tot.Rows.DefaultSize = 22
        Me.flxe_tot.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxe_tot.ShowCellLabels = True
        Me.flxe_tot.ShowCursor = True
        Me.flxe_tot.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flxe_tot.Size = New System.Drawing.Size(1160, 20)
        Me.flxe_tot.StyleInfo = resources.GetString("flxe_tot.StyleInfo")
        Me.flxe_tot.TabIndex = 3
        Me.flxe_tot.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flx_entry
        '
        Me.flx_entry.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_entry.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.flx_entry.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_entry.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flx_entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_entry.Location = New System.Drawing.Point(4, 110)
        Me.flx_entry.Name = "flx_entry"
        Me.flx_entry.Rows.Count = 1
        Me.flx_entry.Rows.DefaultSize = 22
        Me.flx_entry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_entry.ShowCellLabels = True
        Me.flx_entry.ShowCursor = True
        Me.flx_entry.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_entry.Size = New System.Drawing.Size(1160, 75)
        Me.flx_entry.StyleInfo = resources.GetString("flx_entry.StyleInfo")
        Me.flx_entry.TabIndex = 2
        Me.flx_entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'txt_sgp
        '
        Me.txt_sgp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_sgp.ForeColor = System.Drawing.Color.Red
        Me.txt_sgp.Location = New System.Drawing.Point(569, 30)
        Me.txt_sgp.Name = "txt_sgp"
        Me.txt_sgp.Size = New System.Drawing.Size(595, 48)
        Me.txt_sgp.TabIndex = 12
        Me.txt_sgp.Text = "Group Add"
        Me.txt_sgp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_grp_name
        '
        Me.txt_grp_name.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_grp_name.ForeColor = System.Drawing.Color.Red
        Me.txt_grp_name.Location = New System.Drawing.Point(750, 4)
        Me.txt_grp_name.Name = "txt_grp_name"
        Me.txt_grp_name.Size = New System.Drawing.Size(234, 22)
        Me.txt_grp_name.TabIndex = 10
        Me.txt_grp_name.Text = "Group Name"
        Me.txt_grp_name.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_slip
        '
        Me.txt_slip.EnterMoveNextControl = True
        Me.txt_slip.Location = New System.Drawing.Point(357, 82)
        Me.txt_slip.Name = "txt_slip"
        Me.txt_slip.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_slip.Properties.Appearance.Options.UseFont = True
        Me.txt_slip.Size = New System.Drawing.Size(103, 24)
        Me.txt_slip.StyleController = Me.LayoutControl2
        Me.txt_slip.TabIndex = 5
        '
        'TXT_SUPPLIER
        '
        Me.TXT_SUPPLIER.Location = New System.Drawing.Point(68, 56)
        Me.TXT_SUPPLIER.Name = "TXT_SUPPLIER"
        Me.TXT_SUPPLIER.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SUPPLIER.Size = New System.Drawing.Size(392, 24)
        Me.TXT_SUPPLIER.StyleController = Me.LayoutControl2
        Me.TXT_SUPPLIER.TabIndex = 2
        '
        'TXT_CUSTOMER
        '
        Me.TXT_CUSTOMER.Location = New System.Drawing.Point(68, 4)
        Me.TXT_CUSTOMER.Name = "TXT_CUSTOMER"
        Me.TXT_CUSTOMER.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CUSTOMER.Size = New System.Drawing.Size(392, 24)
        Me.TXT_CUSTOMER.StyleController = Me.LayoutControl2
        Me.TXT_CUSTOMER.TabIndex = 0
        '
        'TXT_REMARKS_MEMO
        '
        Me.TXT_REMARKS_MEMO.EditValue = " "
        Me.TXT_REMARKS_MEMO.EnterMoveNextControl = True
        Me.TXT_REMARKS_MEMO.Location = New System.Drawing.Point(8, 238)
        Me.TXT_REMARKS_MEMO.Name = "TXT_REMARKS_MEMO"
        Me.TXT_REMARKS_MEMO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REMARKS_MEMO.Properties.Appearance.Options.UseFont = True
        Me.TXT_REMARKS_MEMO.Properties.MaxLength = 300
        Me.TXT_REMARKS_MEMO.Size = New System.Drawing.Size(194, 74)
        Me.TXT_REMARKS_MEMO.StyleController = Me.LayoutControl2
        Me.TXT_REMARKS_MEMO.TabIndex = 5
        '
        'VoucherNumberEdit
        '
        Me.VoucherNumberEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.VoucherNumberEdit.Location = New System.Drawing.Point(237, 82)
        Me.VoucherNumberEdit.Name = "TXT_VHNO"
        Me.VoucherNumberEdit.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VoucherNumberEdit.Properties.Appearance.Options.UseFont = True
        Me.VoucherNumberEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.VoucherNumberEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.VoucherNumberEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.VoucherNumberEdit.Properties.DisplayFormat.FormatString = "f0"
        Me.VoucherNumberEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.VoucherNumberEdit.Properties.EditFormat.FormatString = "f0"
        Me.VoucherNumberEdit.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.VoucherNumberEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.VoucherNumberEdit.Properties.IsFloatValue = False
        Me.VoucherNumberEdit.Properties.Mask.EditMask = "f0"
        Me.VoucherNumberEdit.Properties.SpinStyle = DevExpress.XtraEditors.Controls.SpinStyles.Vertical
        Me.VoucherNumberEdit.Size = New System.Drawing.Size(87, 24)
        Me.VoucherNumberEdit.StyleController = Me.LayoutControl2
        Me.VoucherNumberEdit.TabIndex = 6
        '
        'gpbx_main
        '
        Me.gpbx_main.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gpbx_main.AppearanceGroup.Options.UseFont = True
        Me.gpbx_main.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gpbx_main.AppearanceItemCaption.Options.UseFont = True
        Me.gpbx_main.CustomizationFormText = "LayoutControlGroup2"
        Me.gpbx_main.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.gpbx_main.GroupBordersVisible = False
        Me.gpbx_main.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItem12, Me.LAYOTITM_VOUCHER, Me.LayoutControlItem5, Me.CcoItem, Me.LayoutControlItem2, Me.LayoutControlItem17, Me.LOUTIEM_COMM, Me.LayoutControlItem7, Me.LOUTIEM_DDAMT, Me.LOUTIEM_DDBAL, Me.LayoutControlGroup3, Me.LOUTIEM_DDNO, Me.LOUTIEM_DD_ADJ_AMT, Me.LayoutControlItem18, Me.LOUTIEM_DDDT, Me.LAYOUT_COMP, Me.LayoutControlItem8, Me.LayoutControlItem34})
        Me.gpbx_main.Name = "gpbx_main"
        Me.gpbx_main.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.gpbx_main.Size = New System.Drawing.Size(1168, 457)
        Me.gpbx_main.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.TXT_SUPPLIER
        Me.LayoutControlItem3.CustomizationFormText = "Supplier:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(460, 26)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(460, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(460, 26)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.Text = "Supplier:"
        Me.LayoutControlItem3.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(52, 16)
        Me.LayoutControlItem3.TextToControlDistance = 12
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.flx_entry
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 106)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(1164, 79)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.flxe_tot
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 185)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(0, 24)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(1164, 24)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.flx_binf_tot
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 424)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(0, 29)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(104, 29)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(1164, 29)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LAYOTITM_VOUCHER
        '
        Me.LAYOTITM_VOUCHER.Control = Me.VoucherNumberEdit
        Me.LAYOTITM_VOUCHER.CustomizationFormText = "Voucher No.:"
        Me.LAYOTITM_VOUCHER.Location = New System.Drawing.Point(175, 78)
        Me.LAYOTITM_VOUCHER.MinSize = New System.Drawing.Size(50, 25)
        Me.LAYOTITM_VOUCHER.Name = "LAYOTITM_VOUCHER"
        Me.LAYOTITM_VOUCHER.Size = New System.Drawing.Size(149, 28)
        Me.LAYOTITM_VOUCHER.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LAYOTITM_VOUCHER.Text = "Voucher:"
        Me.LAYOTITM_VOUCHER.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LAYOTITM_VOUCHER.TextSize = New System.Drawing.Size(53, 17)
        Me.LAYOTITM_VOUCHER.TextToControlDistance = 5
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.txt_slip
        Me.LayoutControlItem5.CustomizationFormText = "Slip No.:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(324, 78)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(136, 28)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.Text = "Slip:"
        Me.LayoutControlItem5.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(24, 17)
        Me.LayoutControlItem5.TextToControlDistance = 5
        '
        'CcoItem
        '
        Me.CcoItem.Control = Me.txt_grp_name
        Me.CcoItem.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.CcoItem.CustomizationFormText = "Group:"
        Me.CcoItem.Location = New System.Drawing.Point(637, 0)
        Me.CcoItem.Name = "lbl_cco"
        Me.CcoItem.Size = New System.Drawing.Size(347, 26)
        Me.CcoItem.Text = "Supplier Group:"
        Me.CcoItem.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.CcoItem.TextSize = New System.Drawing.Size(94, 17)
        Me.CcoItem.TextToControlDistance = 15
        Me.CcoItem.TrimClientAreaToControl = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TXT_CUSTOMER
        Me.LayoutControlItem2.CustomizationFormText = "Customer:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(460, 26)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(460, 26)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(460, 26)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.Text = "Customer:"
        Me.LayoutControlItem2.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(60, 16)
        Me.LayoutControlItem2.TextToControlDistance = 4
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.flx_bills
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 322)
        Me.LayoutControlItem17.MaxSize = New System.Drawing.Size(0, 102)
        Me.LayoutControlItem17.MinSize = New System.Drawing.Size(104, 102)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(1164, 102)
        Me.LayoutControlItem17.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LOUTIEM_COMM
        '
        Me.LOUTIEM_COMM.Control = Me.lbl_COMM_PERC
        Me.LOUTIEM_COMM.CustomizationFormText = "Commission:"
        Me.LOUTIEM_COMM.Location = New System.Drawing.Point(996, 78)
        Me.LOUTIEM_COMM.Name = "LOUTIEM_COMM"
        Me.LOUTIEM_COMM.Size = New System.Drawing.Size(168, 28)
        Me.LOUTIEM_COMM.Text = "Commission:"
        Me.LOUTIEM_COMM.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LOUTIEM_COMM.TextSize = New System.Drawing.Size(77, 17)
        Me.LOUTIEM_COMM.TextToControlDistance = 5
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.TXT_DATE
        Me.LayoutControlItem7.CustomizationFormText = "Date:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(175, 26)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(175, 26)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(175, 28)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.Text = "Date:"
        Me.LayoutControlItem7.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(50, 20)
        Me.LayoutControlItem7.TextToControlDistance = 15
        '
        'LOUTIEM_DDAMT
        '
        Me.LOUTIEM_DDAMT.Control = Me.TXT_DD_AMT
        Me.LOUTIEM_DDAMT.CustomizationFormText = "DD Amount:"
        Me.LOUTIEM_DDAMT.Location = New System.Drawing.Point(565, 78)
        Me.LOUTIEM_DDAMT.MinSize = New System.Drawing.Size(113, 28)
        Me.LOUTIEM_DDAMT.Name = "LOUTIEM_DDAMT"
        Me.LOUTIEM_DDAMT.Size = New System.Drawing.Size(113, 28)
        Me.LOUTIEM_DDAMT.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LOUTIEM_DDAMT.Text = "DD Amt.:"
        Me.LOUTIEM_DDAMT.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LOUTIEM_DDAMT.TextSize = New System.Drawing.Size(54, 17)
        Me.LOUTIEM_DDAMT.TextToControlDistance = 5
        '
        'LOUTIEM_DDBAL
        '
        Me.LOUTIEM_DDBAL.Control = Me.TXT_DD_BAL
        Me.LOUTIEM_DDBAL.CustomizationFormText = "Balance:"
        Me.LOUTIEM_DDBAL.Location = New System.Drawing.Point(913, 78)
        Me.LOUTIEM_DDBAL.Name = "LOUTIEM_DDBAL"
        Me.LOUTIEM_DDBAL.Size = New System.Drawing.Size(83, 28)
        Me.LOUTIEM_DDBAL.Text = "Bal.:"
        Me.LOUTIEM_DDBAL.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LOUTIEM_DDBAL.TextSize = New System.Drawing.Size(24, 17)
        Me.LOUTIEM_DDBAL.TextToControlDistance = 5
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup3.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup3.CustomizationFormText = "Remark and Brokerage Details"
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem11, Me.LayoutControlItem24, Me.LayoutControlItem16, Me.LayoutControlItem29, Me.LayoutControlItem21, Me.LayoutControlItem6, Me.LayoutControlItem22, Me.LayoutControlItem23, Me.LayoutControlItem25, Me.LayoutControlItem27, Me.LayoutControlItem28, Me.LayoutControlItem33, Me.LayoutControlItem26, Me.LayoutControlItem4, Me.LayoutControlItem32, Me.LayoutControlItem19})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 209)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1164, 113)
        Me.LayoutControlGroup3.Text = "Remark and Brokerage Details"
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.TXT_REMARKS_MEMO
        Me.LayoutControlItem11.CustomizationFormText = "Remarks (300 Chars.):"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(198, 78)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(198, 78)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(198, 84)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.Text = "Remarks (300 Chars.):"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem24.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem24.Control = Me.TXT_BROK_RECD_DT
        Me.LayoutControlItem24.CustomizationFormText = "Brokerage Date:"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(198, 0)
        Me.LayoutControlItem24.MaxSize = New System.Drawing.Size(213, 26)
        Me.LayoutControlItem24.MinSize = New System.Drawing.Size(213, 26)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem24.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem24.Text = "Brokerage Date:"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.TXT_PAYMENT
        Me.LayoutControlItem16.CustomizationFormText = "Total Payment:"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(411, 0)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(200, 28)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.Text = "Total Payment:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem29.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem29.Control = Me.TXT_GST
        Me.LayoutControlItem29.CustomizationFormText = "Total GST:"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(611, 0)
        Me.LayoutControlItem29.MaxSize = New System.Drawing.Size(183, 26)
        Me.LayoutControlItem29.MinSize = New System.Drawing.Size(183, 26)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(183, 28)
        Me.LayoutControlItem29.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem29.Text = "Total GST:"
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem21.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem21.Control = Me.TXT_BROK_PERC
        Me.LayoutControlItem21.CustomizationFormText = "Brokerage %:"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(198, 28)
        Me.LayoutControlItem21.MaxSize = New System.Drawing.Size(213, 26)
        Me.LayoutControlItem21.MinSize = New System.Drawing.Size(213, 26)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem21.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem21.Text = "Brokerage %:"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.TXT_BROK
        Me.LayoutControlItem6.CustomizationFormText = "Brokerage:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(411, 28)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(200, 28)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.Text = "Brokerage:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem22.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem22.Control = Me.TXT_BROK_ON_AMT
        Me.LayoutControlItem22.CustomizationFormText = "On Amount:"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(964, 0)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(192, 28)
        Me.LayoutControlItem22.Text = "On Amount:"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem23.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem23.Control = Me.TXT_BROK_RECD_AMT
        Me.LayoutControlItem23.CustomizationFormText = "Received Amount:"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(611, 28)
        Me.LayoutControlItem23.MaxSize = New System.Drawing.Size(183, 26)
        Me.LayoutControlItem23.MinSize = New System.Drawing.Size(183, 26)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(183, 28)
        Me.LayoutControlItem23.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem23.Text = "Recd. Amount:"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem25.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem25.Control = Me.TXT_BROK_DEDUCT
        Me.LayoutControlItem25.CustomizationFormText = "Deducted:"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(794, 28)
        Me.LayoutControlItem25.MaxSize = New System.Drawing.Size(170, 26)
        Me.LayoutControlItem25.MinSize = New System.Drawing.Size(170, 26)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(170, 28)
        Me.LayoutControlItem25.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem25.Text = "Deducted:"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem27.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem27.Control = Me.TXT_BROK_BAL
        Me.LayoutControlItem27.CustomizationFormText = "Balance:"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(198, 56)
        Me.LayoutControlItem27.MaxSize = New System.Drawing.Size(213, 26)
        Me.LayoutControlItem27.MinSize = New System.Drawing.Size(213, 26)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem27.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem27.Text = "Balance:"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.CHK_BROK_FULLPAID
        Me.LayoutControlItem28.CustomizationFormText = "LayoutControlItem28"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(411, 56)
        Me.LayoutControlItem28.MaxSize = New System.Drawing.Size(0, 26)
        Me.LayoutControlItem28.MinSize = New System.Drawing.Size(75, 26)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(200, 28)
        Me.LayoutControlItem28.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem28.TextVisible = False
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem33.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem33.Control = Me.TXT_GST_PERC
        Me.LayoutControlItem33.Location = New System.Drawing.Point(794, 0)
        Me.LayoutControlItem33.MaxSize = New System.Drawing.Size(170, 26)
        Me.LayoutControlItem33.MinSize = New System.Drawing.Size(170, 26)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(170, 28)
        Me.LayoutControlItem33.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem33.Text = "GST%:"
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem26.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem26.Control = Me.TXT_BROK_DISC
        Me.LayoutControlItem26.CustomizationFormText = "Discount:"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(964, 28)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(192, 28)
        Me.LayoutControlItem26.Text = "Discount:"
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CHK_COMM_CUST
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(611, 56)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(183, 28)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem32.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem32.Control = Me.CMB_COM_MODE
        Me.LayoutControlItem32.CustomizationFormText = "Commission Mode:"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(794, 56)
        Me.LayoutControlItem32.MaxSize = New System.Drawing.Size(170, 26)
        Me.LayoutControlItem32.MinSize = New System.Drawing.Size(170, 26)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(170, 28)
        Me.LayoutControlItem32.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem32.Text = "Mode:"
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem19.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem19.Control = Me.CMB_BROK_COMPANY
        Me.LayoutControlItem19.CustomizationFormText = "Company:"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(964, 56)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(192, 28)
        Me.LayoutControlItem19.Text = "Company:"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(97, 17)
        '
        'LOUTIEM_DDNO
        '
        Me.LOUTIEM_DDNO.Control = Me.TXT_DD_NO
        Me.LOUTIEM_DDNO.CustomizationFormText = "DD No.:"
        Me.LOUTIEM_DDNO.Location = New System.Drawing.Point(460, 78)
        Me.LOUTIEM_DDNO.Name = "LOUTIEM_DDNO"
        Me.LOUTIEM_DDNO.Size = New System.Drawing.Size(105, 28)
        Me.LOUTIEM_DDNO.Text = "DD No.:"
        Me.LOUTIEM_DDNO.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LOUTIEM_DDNO.TextSize = New System.Drawing.Size(46, 17)
        Me.LOUTIEM_DDNO.TextToControlDistance = 5
        '
        'LOUTIEM_DD_ADJ_AMT
        '
        Me.LOUTIEM_DD_ADJ_AMT.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LOUTIEM_DD_ADJ_AMT.AppearanceItemCaption.Options.UseFont = True
        Me.LOUTIEM_DD_ADJ_AMT.Control = Me.TXT_DD_ADJ_AMT
        Me.LOUTIEM_DD_ADJ_AMT.CustomizationFormText = "Adj.:"
        Me.LOUTIEM_DD_ADJ_AMT.Location = New System.Drawing.Point(828, 78)
        Me.LOUTIEM_DD_ADJ_AMT.Name = "LOUTIEM_DD_ADJ_AMT"
        Me.LOUTIEM_DD_ADJ_AMT.Size = New System.Drawing.Size(85, 28)
        Me.LOUTIEM_DD_ADJ_AMT.Text = "Adj.:"
        Me.LOUTIEM_DD_ADJ_AMT.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LOUTIEM_DD_ADJ_AMT.TextSize = New System.Drawing.Size(26, 17)
        Me.LOUTIEM_DD_ADJ_AMT.TextToControlDistance = 5
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem18.CustomizationFormText = "Layout:"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(984, 0)
        Me.LayoutControlItem18.MaxSize = New System.Drawing.Size(180, 26)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(180, 26)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(180, 26)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.Text = "Layout:"
        Me.LayoutControlItem18.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(44, 17)
        Me.LayoutControlItem18.TextToControlDistance = 5
        '
        'LOUTIEM_DDDT
        '
        Me.LOUTIEM_DDDT.Control = Me.TXT_DD_DATE
        Me.LOUTIEM_DDDT.CustomizationFormText = "LayoutControlItem19"
        Me.LOUTIEM_DDDT.Location = New System.Drawing.Point(678, 78)
        Me.LOUTIEM_DDDT.MinSize = New System.Drawing.Size(60, 24)
        Me.LOUTIEM_DDDT.Name = "LOUTIEM_DDDT"
        Me.LOUTIEM_DDDT.Size = New System.Drawing.Size(150, 28)
        Me.LOUTIEM_DDDT.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LOUTIEM_DDDT.Text = "Date:"
        Me.LOUTIEM_DDDT.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LOUTIEM_DDDT.TextSize = New System.Drawing.Size(31, 17)
        Me.LOUTIEM_DDDT.TextToControlDistance = 5
        '
        'LAYOUT_COMP
        '
        Me.LAYOUT_COMP.Control = Me.CMB_CUST_COMPANY
        Me.LAYOUT_COMP.CustomizationFormText = "Company:"
        Me.LAYOUT_COMP.Location = New System.Drawing.Point(0, 26)
        Me.LAYOUT_COMP.MaxSize = New System.Drawing.Size(460, 26)
        Me.LAYOUT_COMP.MinSize = New System.Drawing.Size(460, 26)
        Me.LAYOUT_COMP.Name = "LAYOUT_COMP"
        Me.LAYOUT_COMP.Size = New System.Drawing.Size(460, 26)
        Me.LAYOUT_COMP.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LAYOUT_COMP.Text = "Company:"
        Me.LAYOUT_COMP.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LAYOUT_COMP.TextSize = New System.Drawing.Size(61, 17)
        Me.LAYOUT_COMP.TextToControlDistance = 6
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.txt_sgp
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(460, 26)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(704, 52)
        Me.LayoutControlItem8.Text = "Address:"
        Me.LayoutControlItem8.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(51, 16)
        Me.LayoutControlItem8.TextToControlDistance = 54
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.Control = Me.AdvanceToggle
        Me.LayoutControlItem34.Location = New System.Drawing.Point(460, 0)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(177, 26)
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem34.TextVisible = False
        '
        'StyleCtrl
        '
        Me.StyleCtrl.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StyleCtrl.Appearance.Options.UseFont = True
        Me.StyleCtrl.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDisabled.Options.UseFont = True
        Me.StyleCtrl.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDropDown.Options.UseFont = True
        Me.StyleCtrl.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDropDownHeader.Options.UseFont = True
        Me.StyleCtrl.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceFocused.Options.UseFont = True
        Me.StyleCtrl.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceReadOnly.Options.UseFont = True
        '
        'btn_Close
        '
        Me.btn_Close.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Appearance.Options.UseFont = True
        Me.btn_Close.Location = New System.Drawing.Point(1031, 469)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_Close.Size = New System.Drawing.Size(145, 23)
        Me.btn_Close.StyleController = Me.LayoutControl1
        Me.btn_Close.TabIndex = 37
        Me.btn_Close.Text = "Close [F9]"
        '
        'btn_preview
        '
        Me.btn_preview.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_preview.Appearance.Options.UseFont = True
        Me.btn_preview.Location = New System.Drawing.Point(762, 469)
        Me.btn_preview.Name = "btn_preview"
        Me.btn_preview.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_preview.Size = New System.Drawing.Size(135, 23)
        Me.btn_preview.StyleController = Me.LayoutControl1
        Me.btn_preview.TabIndex = 35
        Me.btn_preview.Text = "Preview [Ctrl+W]"
        '
        'btn_refresh
        '
        Me.btn_refresh.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_refresh.Appearance.Options.UseFont = True
        Me.btn_refresh.Location = New System.Drawing.Point(901, 469)
        Me.btn_refresh.Name = "btn_refresh"
        Me.btn_refresh.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_refresh.Size = New System.Drawing.Size(126, 23)
        Me.btn_refresh.StyleController = Me.LayoutControl1
        Me.btn_refresh.TabIndex = 36
        Me.btn_refresh.Text = "Refresh [F5]"
        '
        'btn_print
        '
        Me.btn_print.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_print.Appearance.Options.UseFont = True
        Me.btn_print.Location = New System.Drawing.Point(616, 469)
        Me.btn_print.Name = "btn_print"
        Me.btn_print.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_print.Size = New System.Drawing.Size(142, 23)
        Me.btn_print.StyleController = Me.LayoutControl1
        Me.btn_print.TabIndex = 34
        Me.btn_print.Text = "Print [Ctrl+P]"
        '
        'btn_save
        '
        Me.btn_save.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_save.Appearance.Options.UseFont = True
        Me.btn_save.Location = New System.Drawing.Point(475, 469)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btn_save.Size = New System.Drawing.Size(137, 23)
        Me.btn_save.StyleController = Me.LayoutControl1
        Me.btn_save.TabIndex = 33
        Me.btn_save.Text = "Save [Ctrl+S]"
        '
        'PROBAR
        '
        Me.PROBAR.Location = New System.Drawing.Point(178, 469)
        Me.PROBAR.Name = "PROBAR"
        Me.PROBAR.Size = New System.Drawing.Size(293, 23)
        Me.PROBAR.StyleController = Me.LayoutControl1
        Me.PROBAR.TabIndex = 21
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem13, Me.LAYOUT_PERVIEW, Me.LayoutControlItem15, Me.LAYOUT_PRINT, Me.LayoutControlItem14, Me.LayoutControlItem20, Me.LayoutControlItem35})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1180, 496)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.GroupControl1
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(1176, 465)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.btn_Close
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(1027, 465)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(149, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(149, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(149, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LAYOUT_PERVIEW
        '
        Me.LAYOUT_PERVIEW.Control = Me.btn_preview
        Me.LAYOUT_PERVIEW.CustomizationFormText = "LayoutControlItem4"
        Me.LAYOUT_PERVIEW.Location = New System.Drawing.Point(758, 465)
        Me.LAYOUT_PERVIEW.MaxSize = New System.Drawing.Size(139, 27)
        Me.LAYOUT_PERVIEW.MinSize = New System.Drawing.Size(139, 27)
        Me.LAYOUT_PERVIEW.Name = "LAYOUT_PERVIEW"
        Me.LAYOUT_PERVIEW.Size = New System.Drawing.Size(139, 27)
        Me.LAYOUT_PERVIEW.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LAYOUT_PERVIEW.TextSize = New System.Drawing.Size(0, 0)
        Me.LAYOUT_PERVIEW.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.btn_refresh
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(897, 465)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(130, 27)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(130, 27)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(130, 27)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LAYOUT_PRINT
        '
        Me.LAYOUT_PRINT.Control = Me.btn_print
        Me.LAYOUT_PRINT.CustomizationFormText = "LayoutControlItem16"
        Me.LAYOUT_PRINT.Location = New System.Drawing.Point(612, 465)
        Me.LAYOUT_PRINT.MaxSize = New System.Drawing.Size(146, 27)
        Me.LAYOUT_PRINT.MinSize = New System.Drawing.Size(146, 27)
        Me.LAYOUT_PRINT.Name = "LAYOUT_PRINT"
        Me.LAYOUT_PRINT.Size = New System.Drawing.Size(146, 27)
        Me.LAYOUT_PRINT.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LAYOUT_PRINT.TextSize = New System.Drawing.Size(0, 0)
        Me.LAYOUT_PRINT.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.btn_save
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(471, 465)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.PROBAR
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(174, 465)
        Me.LayoutControlItem20.MinSize = New System.Drawing.Size(54, 16)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(297, 27)
        Me.LayoutControlItem20.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.Control = Me.btn_remove_adj
        Me.LayoutControlItem35.Location = New System.Drawing.Point(0, 465)
        Me.LayoutControlItem35.MinSize = New System.Drawing.Size(153, 26)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(174, 27)
        Me.LayoutControlItem35.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem35.TextVisible = False
        '
        'TextEdit1
        '
        Me.TextEdit1.Location = New System.Drawing.Point(138, 272)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEdit1.Properties.Appearance.Options.UseFont = True
        Me.TextEdit1.Size = New System.Drawing.Size(793, 22)
        Me.TextEdit1.StyleController = Me.LayoutControl2
        Me.TextEdit1.TabIndex = 5
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TAB_CTRL.Size = New System.Drawing.Size(1182, 538)
        Me.TAB_CTRL.TabIndex = 19
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.LayoutControl1)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(1180, 513)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Red
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.White
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelControl1.Location = New System.Drawing.Point(0, 0)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(1180, 17)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Use Ctrl+PageDown && Ctrl+PageUp to move Previous && Next Vouchers"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl3)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(1180, 513)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl3.Controls.Add(Me.GARRETRA_PREVIEW)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.LayoutControlGroup2
        Me.LayoutControl3.Size = New System.Drawing.Size(1180, 513)
        Me.LayoutControl3.TabIndex = 0
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(1045, 486)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(131, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl3
        Me.BTN_BACK.TabIndex = 14
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'GARRETRA_PREVIEW
        '
        Me.GARRETRA_PREVIEW.Location = New System.Drawing.Point(4, 4)
        Me.GARRETRA_PREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GARRETRA_PREVIEW.Name = "GARRETRA_PREVIEW"
        Me.GARRETRA_PREVIEW.Size = New System.Drawing.Size(1172, 478)
        Me.GARRETRA_PREVIEW.TabIndex = 4
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem30, Me.LayoutControlItem31, Me.EmptySpaceItem1})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1180, 513)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.Control = Me.GARRETRA_PREVIEW
        Me.LayoutControlItem30.CustomizationFormText = "LayoutControlItem30"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(1176, 482)
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem30.TextVisible = False
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.Control = Me.BTN_BACK
        Me.LayoutControlItem31.CustomizationFormText = "LayoutControlItem31"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(1041, 482)
        Me.LayoutControlItem31.MaxSize = New System.Drawing.Size(135, 27)
        Me.LayoutControlItem31.MinSize = New System.Drawing.Size(135, 27)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(135, 27)
        Me.LayoutControlItem31.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem31.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 482)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(1041, 27)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'NUM_EDIT
        '
        Me.NUM_EDIT.Calculator.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NUM_EDIT.DisplayFormat.FormatType = CType(3, C1.Win.C1Input.FormatTypeEnum)
        Me.NUM_EDIT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NUM_EDIT.DropDownFormAlign = C1.Win.C1Input.DropDownFormAlignmentEnum.Right
        Me.NUM_EDIT.EditFormat.FormatType = CType(3, C1.Win.C1Input.FormatTypeEnum)
        Me.NUM_EDIT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NUM_EDIT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NUM_EDIT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.NUM_EDIT.Location = New System.Drawing.Point(388, 158)
        Me.NUM_EDIT.Name = "NUM_EDIT"
        Me.NUM_EDIT.Size = New System.Drawing.Size(406, 23)
        Me.NUM_EDIT.TabIndex = 21
        Me.NUM_EDIT.Tag = Nothing
        Me.NUM_EDIT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUM_EDIT.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        Me.NUM_EDIT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.NUM_EDIT.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'xtraagpay
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1182, 538)
        Me.Controls.Add(Me.NUM_EDIT)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraagpay.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "xtraagpay"
        Me.ShowInTaskbar = False
        Me.Text = "xtraagpay"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.TXT_DTGRD_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.AdvanceToggle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GST_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COM_MODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PAYMENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_COMM_CUST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CUST_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_BROK_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DD_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DD_ADJ_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DD_NO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_BROK_FULLPAID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK_BAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK_DISC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK_RECD_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK_ON_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK_DEDUCT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK_RECD_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DD_BAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DD_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_bills, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_binf_tot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxe_tot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_entry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_slip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REMARKS_MEMO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VoucherNumberEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbx_main, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOTITM_VOUCHER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CcoItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOUTIEM_COMM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOUTIEM_DDAMT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOUTIEM_DDBAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOUTIEM_DDNO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOUTIEM_DD_ADJ_AMT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOUTIEM_DDDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_COMP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PROBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_PERVIEW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_PRINT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUM_EDIT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
