Partial Class xtraAgConfig
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraAgConfig))
        Me.CHK_SMS_PAYMENT = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.CHK_CUST_GRP_PAY = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_AG_SHOW_RDDIS = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_AG_SHOW_GRAMT_GST = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_COMM_DEL_ZERO = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_GEN_SALCHLAN = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_STAXPERC = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_ENBL_PURCH_ORDER = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_PAYSLP_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CHK_SIGN_RECD_CINFIM = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_LMT_DAYS = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_CONCT_PSTREG_PAY = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_SHOW_TAG_PSTREG = New DevExpress.XtraEditors.CheckEdit()
        Me.BTN_SMS_FORMATS = New DevExpress.XtraEditors.SimpleButton()
        Me.RB_PAY_SMS = New DevExpress.XtraEditors.RadioGroup()
        Me.CHK_FORWD_COMM_DATA = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_LOCAL_CUTOMR_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_CONECT_RG_RGP_PAY = New DevExpress.XtraEditors.CheckEdit()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_FCUS_BRK_RECVD = New DevExpress.XtraEditors.CheckEdit()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_PRINT_BTN_DEF = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_DHARA_DAYS = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_SMS_PURCHASE = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_LRDT = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_TRANSPO = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_ITEMS = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_MULTI_TRMS = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_PCS = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_REMK = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_SHOW_VHNO_PAY = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_COMM_POST = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_CARY_PAYRMK = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_DHARA = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_COM_CUTMER = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_DET_PUCH = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_B2B_PAY = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_DESTI = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_EPT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CHK_QTY = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_LRNO = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_TERMS = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_VHNO = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_CASES = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCTRL_LDAYS = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem40 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem41 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem39 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem38 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem43 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem44 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CHK_AG_CLEAR_BILL_PAYDEL = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem42 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.CHK_SMS_PAYMENT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CHK_CUST_GRP_PAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_AG_SHOW_RDDIS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_AG_SHOW_GRAMT_GST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_COMM_DEL_ZERO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_GEN_SALCHLAN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_STAXPERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ENBL_PURCH_ORDER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PAYSLP_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SIGN_RECD_CINFIM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_LMT_DAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CONCT_PSTREG_PAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_TAG_PSTREG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RB_PAY_SMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FORWD_COMM_DATA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_LOCAL_CUTOMR_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CONECT_RG_RGP_PAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FCUS_BRK_RECVD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PRINT_BTN_DEF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DHARA_DAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SMS_PURCHASE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_LRDT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_TRANSPO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ITEMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MULTI_TRMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_REMK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_VHNO_PAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_COMM_POST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CARY_PAYRMK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_DHARA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_COM_CUTMER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_DET_PUCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_B2B_PAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_DESTI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_EPT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_QTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_LRNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_TERMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_VHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CASES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCTRL_LDAYS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_AG_CLEAR_BILL_PAYDEL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CHK_SMS_PAYMENT
        '
        Me.CHK_SMS_PAYMENT.EnterMoveNextControl = True
        Me.CHK_SMS_PAYMENT.Location = New System.Drawing.Point(5, 203)
        Me.CHK_SMS_PAYMENT.Name = "CHK_SMS_PAYMENT"
        Me.CHK_SMS_PAYMENT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_SMS_PAYMENT.Properties.Appearance.Options.UseFont = True
        Me.CHK_SMS_PAYMENT.Properties.Caption = "Enable SMS Messaging in Payment Entry"
        Me.CHK_SMS_PAYMENT.Size = New System.Drawing.Size(358, 20)
        Me.CHK_SMS_PAYMENT.StyleController = Me.LayoutControl1
        Me.CHK_SMS_PAYMENT.TabIndex = 22
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CHK_AG_CLEAR_BILL_PAYDEL)
        Me.LayoutControl1.Controls.Add(Me.CHK_CUST_GRP_PAY)
        Me.LayoutControl1.Controls.Add(Me.CHK_AG_SHOW_RDDIS)
        Me.LayoutControl1.Controls.Add(Me.CHK_AG_SHOW_GRAMT_GST)
        Me.LayoutControl1.Controls.Add(Me.CHK_COMM_DEL_ZERO)
        Me.LayoutControl1.Controls.Add(Me.CHK_GEN_SALCHLAN)
        Me.LayoutControl1.Controls.Add(Me.TXT_STAXPERC)
        Me.LayoutControl1.Controls.Add(Me.CHK_ENBL_PURCH_ORDER)
        Me.LayoutControl1.Controls.Add(Me.CMB_PAYSLP_TYPE)
        Me.LayoutControl1.Controls.Add(Me.CHK_SIGN_RECD_CINFIM)
        Me.LayoutControl1.Controls.Add(Me.TXT_LMT_DAYS)
        Me.LayoutControl1.Controls.Add(Me.CHK_CONCT_PSTREG_PAY)
        Me.LayoutControl1.Controls.Add(Me.CHK_SHOW_TAG_PSTREG)
        Me.LayoutControl1.Controls.Add(Me.BTN_SMS_FORMATS)
        Me.LayoutControl1.Controls.Add(Me.RB_PAY_SMS)
        Me.LayoutControl1.Controls.Add(Me.CHK_FORWD_COMM_DATA)
        Me.LayoutControl1.Controls.Add(Me.TXT_LOCAL_CUTOMR_PERC)
        Me.LayoutControl1.Controls.Add(Me.CHK_CONECT_RG_RGP_PAY)
        Me.LayoutControl1.Controls.Add(Me.btnOK)
        Me.LayoutControl1.Controls.Add(Me.CHK_FCUS_BRK_RECVD)
        Me.LayoutControl1.Controls.Add(Me.btnCancel)
        Me.LayoutControl1.Controls.Add(Me.CHK_PRINT_BTN_DEF)
        Me.LayoutControl1.Controls.Add(Me.TXT_DHARA_DAYS)
        Me.LayoutControl1.Controls.Add(Me.CHK_SMS_PURCHASE)
        Me.LayoutControl1.Controls.Add(Me.CHK_LRDT)
        Me.LayoutControl1.Controls.Add(Me.CHK_TRANSPO)
        Me.LayoutControl1.Controls.Add(Me.CHK_ITEMS)
        Me.LayoutControl1.Controls.Add(Me.CHK_MULTI_TRMS)
        Me.LayoutControl1.Controls.Add(Me.CHK_PCS)
        Me.LayoutControl1.Controls.Add(Me.CHK_REMK)
        Me.LayoutControl1.Controls.Add(Me.CHK_SHOW_VHNO_PAY)
        Me.LayoutControl1.Controls.Add(Me.CHK_COMM_POST)
        Me.LayoutControl1.Controls.Add(Me.CHK_SMS_PAYMENT)
        Me.LayoutControl1.Controls.Add(Me.CHK_CARY_PAYRMK)
        Me.LayoutControl1.Controls.Add(Me.CHK_DHARA)
        Me.LayoutControl1.Controls.Add(Me.CHK_COM_CUTMER)
        Me.LayoutControl1.Controls.Add(Me.CHK_DET_PUCH)
        Me.LayoutControl1.Controls.Add(Me.CHK_B2B_PAY)
        Me.LayoutControl1.Controls.Add(Me.CHK_DESTI)
        Me.LayoutControl1.Controls.Add(Me.CMB_EPT)
        Me.LayoutControl1.Controls.Add(Me.CHK_QTY)
        Me.LayoutControl1.Controls.Add(Me.CHK_LRNO)
        Me.LayoutControl1.Controls.Add(Me.CHK_TERMS)
        Me.LayoutControl1.Controls.Add(Me.CHK_VHNO)
        Me.LayoutControl1.Controls.Add(Me.CHK_CASES)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(707, 603)
        Me.LayoutControl1.TabIndex = 3
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CHK_CUST_GRP_PAY
        '
        Me.CHK_CUST_GRP_PAY.EnterMoveNextControl = True
        Me.CHK_CUST_GRP_PAY.Location = New System.Drawing.Point(367, 511)
        Me.CHK_CUST_GRP_PAY.Name = "CHK_CUST_GRP_PAY"
        Me.CHK_CUST_GRP_PAY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CUST_GRP_PAY.Properties.Appearance.Options.UseFont = True
        Me.CHK_CUST_GRP_PAY.Properties.Caption = "Enable Customer Group-wise Payment"
        Me.CHK_CUST_GRP_PAY.Size = New System.Drawing.Size(335, 20)
        Me.CHK_CUST_GRP_PAY.StyleController = Me.LayoutControl1
        Me.CHK_CUST_GRP_PAY.TabIndex = 29
        '
        'CHK_AG_SHOW_RDDIS
        '
        Me.CHK_AG_SHOW_RDDIS.EnterMoveNextControl = True
        Me.CHK_AG_SHOW_RDDIS.Location = New System.Drawing.Point(367, 487)
        Me.CHK_AG_SHOW_RDDIS.Name = "CHK_AG_SHOW_RDDIS"
        Me.CHK_AG_SHOW_RDDIS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_AG_SHOW_RDDIS.Properties.Appearance.Options.UseFont = True
        Me.CHK_AG_SHOW_RDDIS.Properties.Caption = "Show RD/Discount Column in Purchase Bill"
        Me.CHK_AG_SHOW_RDDIS.Size = New System.Drawing.Size(335, 20)
        Me.CHK_AG_SHOW_RDDIS.StyleController = Me.LayoutControl1
        Me.CHK_AG_SHOW_RDDIS.TabIndex = 28
        '
        'CHK_AG_SHOW_GRAMT_GST
        '
        Me.CHK_AG_SHOW_GRAMT_GST.EnterMoveNextControl = True
        Me.CHK_AG_SHOW_GRAMT_GST.Location = New System.Drawing.Point(5, 511)
        Me.CHK_AG_SHOW_GRAMT_GST.Name = "CHK_AG_SHOW_GRAMT_GST"
        Me.CHK_AG_SHOW_GRAMT_GST.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_AG_SHOW_GRAMT_GST.Properties.Appearance.Options.UseFont = True
        Me.CHK_AG_SHOW_GRAMT_GST.Properties.Caption = "Show Gross Amount and GST in Purchase Bill"
        Me.CHK_AG_SHOW_GRAMT_GST.Size = New System.Drawing.Size(358, 20)
        Me.CHK_AG_SHOW_GRAMT_GST.StyleController = Me.LayoutControl1
        Me.CHK_AG_SHOW_GRAMT_GST.TabIndex = 27
        '
        'CHK_COMM_DEL_ZERO
        '
        Me.CHK_COMM_DEL_ZERO.EnterMoveNextControl = True
        Me.CHK_COMM_DEL_ZERO.Location = New System.Drawing.Point(5, 487)
        Me.CHK_COMM_DEL_ZERO.Name = "CHK_COMM_DEL_ZERO"
        Me.CHK_COMM_DEL_ZERO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_COMM_DEL_ZERO.Properties.Appearance.Options.UseFont = True
        Me.CHK_COMM_DEL_ZERO.Properties.Caption = "Check Zero Commission Percentage "
        Me.CHK_COMM_DEL_ZERO.Size = New System.Drawing.Size(358, 20)
        Me.CHK_COMM_DEL_ZERO.StyleController = Me.LayoutControl1
        Me.CHK_COMM_DEL_ZERO.TabIndex = 25
        '
        'CHK_GEN_SALCHLAN
        '
        Me.CHK_GEN_SALCHLAN.EnterMoveNextControl = True
        Me.CHK_GEN_SALCHLAN.Location = New System.Drawing.Point(367, 313)
        Me.CHK_GEN_SALCHLAN.Name = "CHK_GEN_SALCHLAN"
        Me.CHK_GEN_SALCHLAN.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_GEN_SALCHLAN.Properties.Appearance.Options.UseFont = True
        Me.CHK_GEN_SALCHLAN.Properties.Caption = "Generate Sale Challan for Commission Invoice"
        Me.CHK_GEN_SALCHLAN.Size = New System.Drawing.Size(335, 20)
        Me.CHK_GEN_SALCHLAN.StyleController = Me.LayoutControl1
        Me.CHK_GEN_SALCHLAN.TabIndex = 24
        '
        'TXT_STAXPERC
        '
        Me.TXT_STAXPERC.EditValue = "5"
        Me.TXT_STAXPERC.EnterMoveNextControl = True
        Me.TXT_STAXPERC.Location = New System.Drawing.Point(552, 337)
        Me.TXT_STAXPERC.Name = "TXT_STAXPERC"
        Me.TXT_STAXPERC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_STAXPERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_STAXPERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_STAXPERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_STAXPERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_STAXPERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_STAXPERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_STAXPERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_STAXPERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_STAXPERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_STAXPERC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_STAXPERC.Properties.DisplayFormat.FormatString = "f"
        Me.TXT_STAXPERC.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_STAXPERC.Properties.EditFormat.FormatString = "f"
        Me.TXT_STAXPERC.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_STAXPERC.Properties.Mask.EditMask = "f"
        Me.TXT_STAXPERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_STAXPERC.Size = New System.Drawing.Size(150, 22)
        Me.TXT_STAXPERC.StyleController = Me.LayoutControl1
        Me.TXT_STAXPERC.TabIndex = 14
        '
        'CHK_ENBL_PURCH_ORDER
        '
        Me.CHK_ENBL_PURCH_ORDER.EnterMoveNextControl = True
        Me.CHK_ENBL_PURCH_ORDER.Location = New System.Drawing.Point(367, 153)
        Me.CHK_ENBL_PURCH_ORDER.Name = "CHK_ENBL_PURCH_ORDER"
        Me.CHK_ENBL_PURCH_ORDER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ENBL_PURCH_ORDER.Properties.Appearance.Options.UseFont = True
        Me.CHK_ENBL_PURCH_ORDER.Properties.Caption = "Enable Purchase Order with Detail Purchase"
        Me.CHK_ENBL_PURCH_ORDER.Size = New System.Drawing.Size(335, 20)
        Me.CHK_ENBL_PURCH_ORDER.StyleController = Me.LayoutControl1
        Me.CHK_ENBL_PURCH_ORDER.TabIndex = 8
        '
        'CMB_PAYSLP_TYPE
        '
        Me.CMB_PAYSLP_TYPE.EnterMoveNextControl = True
        Me.CMB_PAYSLP_TYPE.Location = New System.Drawing.Point(552, 31)
        Me.CMB_PAYSLP_TYPE.Name = "CMB_PAYSLP_TYPE"
        Me.CMB_PAYSLP_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_PAYSLP_TYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_PAYSLP_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_PAYSLP_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_PAYSLP_TYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PAYSLP_TYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_PAYSLP_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PAYSLP_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_PAYSLP_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PAYSLP_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_PAYSLP_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PAYSLP_TYPE.Properties.Items.AddRange(New Object() {"DOUBLE SIDED", "SINGLE SIDED"})
        Me.CMB_PAYSLP_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_PAYSLP_TYPE.Size = New System.Drawing.Size(150, 22)
        Me.CMB_PAYSLP_TYPE.StyleController = Me.LayoutControl1
        Me.CMB_PAYSLP_TYPE.TabIndex = 4
        '
        'CHK_SIGN_RECD_CINFIM
        '
        Me.CHK_SIGN_RECD_CINFIM.EnterMoveNextControl = True
        Me.CHK_SIGN_RECD_CINFIM.Location = New System.Drawing.Point(5, 461)
        Me.CHK_SIGN_RECD_CINFIM.Name = "CHK_SIGN_RECD_CINFIM"
        Me.CHK_SIGN_RECD_CINFIM.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_SIGN_RECD_CINFIM.Properties.Appearance.Options.UseFont = True
        Me.CHK_SIGN_RECD_CINFIM.Properties.Caption = "Enable Sign Received Confirmation in Purchase"
        Me.CHK_SIGN_RECD_CINFIM.Size = New System.Drawing.Size(358, 20)
        Me.CHK_SIGN_RECD_CINFIM.StyleController = Me.LayoutControl1
        Me.CHK_SIGN_RECD_CINFIM.TabIndex = 7
        '
        'TXT_LMT_DAYS
        '
        Me.TXT_LMT_DAYS.EditValue = "0"
        Me.TXT_LMT_DAYS.EnterMoveNextControl = True
        Me.TXT_LMT_DAYS.Location = New System.Drawing.Point(552, 461)
        Me.TXT_LMT_DAYS.Name = "TXT_LMT_DAYS"
        Me.TXT_LMT_DAYS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_LMT_DAYS.Properties.Appearance.Options.UseFont = True
        Me.TXT_LMT_DAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_LMT_DAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_LMT_DAYS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_LMT_DAYS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_LMT_DAYS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_LMT_DAYS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_LMT_DAYS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_LMT_DAYS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_LMT_DAYS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_LMT_DAYS.Properties.DisplayFormat.FormatString = "f"
        Me.TXT_LMT_DAYS.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_LMT_DAYS.Properties.EditFormat.FormatString = "f"
        Me.TXT_LMT_DAYS.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_LMT_DAYS.Properties.Mask.EditMask = "f0"
        Me.TXT_LMT_DAYS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_LMT_DAYS.Size = New System.Drawing.Size(150, 22)
        Me.TXT_LMT_DAYS.StyleController = Me.LayoutControl1
        Me.TXT_LMT_DAYS.TabIndex = 13
        '
        'CHK_CONCT_PSTREG_PAY
        '
        Me.CHK_CONCT_PSTREG_PAY.EnterMoveNextControl = True
        Me.CHK_CONCT_PSTREG_PAY.Location = New System.Drawing.Point(367, 437)
        Me.CHK_CONCT_PSTREG_PAY.Name = "CHK_CONCT_PSTREG_PAY"
        Me.CHK_CONCT_PSTREG_PAY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CONCT_PSTREG_PAY.Properties.Appearance.Options.UseFont = True
        Me.CHK_CONCT_PSTREG_PAY.Properties.Caption = "Connect Post Register with Payment"
        Me.CHK_CONCT_PSTREG_PAY.Size = New System.Drawing.Size(335, 20)
        Me.CHK_CONCT_PSTREG_PAY.StyleController = Me.LayoutControl1
        Me.CHK_CONCT_PSTREG_PAY.TabIndex = 15
        '
        'CHK_SHOW_TAG_PSTREG
        '
        Me.CHK_SHOW_TAG_PSTREG.EnterMoveNextControl = True
        Me.CHK_SHOW_TAG_PSTREG.Location = New System.Drawing.Point(5, 437)
        Me.CHK_SHOW_TAG_PSTREG.Name = "CHK_SHOW_TAG_PSTREG"
        Me.CHK_SHOW_TAG_PSTREG.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_SHOW_TAG_PSTREG.Properties.Appearance.Options.UseFont = True
        Me.CHK_SHOW_TAG_PSTREG.Properties.Caption = "Show Barcode Tag column in Post Register"
        Me.CHK_SHOW_TAG_PSTREG.Size = New System.Drawing.Size(358, 20)
        Me.CHK_SHOW_TAG_PSTREG.StyleController = Me.LayoutControl1
        Me.CHK_SHOW_TAG_PSTREG.TabIndex = 14
        '
        'BTN_SMS_FORMATS
        '
        Me.BTN_SMS_FORMATS.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SMS_FORMATS.Appearance.Options.UseFont = True
        Me.BTN_SMS_FORMATS.Location = New System.Drawing.Point(367, 177)
        Me.BTN_SMS_FORMATS.Name = "BTN_SMS_FORMATS"
        Me.BTN_SMS_FORMATS.Size = New System.Drawing.Size(165, 22)
        Me.BTN_SMS_FORMATS.StyleController = Me.LayoutControl1
        Me.BTN_SMS_FORMATS.TabIndex = 4
        Me.BTN_SMS_FORMATS.Text = "SMS Formats"
        '
        'RB_PAY_SMS
        '
        Me.RB_PAY_SMS.EditValue = True
        Me.RB_PAY_SMS.EnterMoveNextControl = True
        Me.RB_PAY_SMS.Location = New System.Drawing.Point(367, 203)
        Me.RB_PAY_SMS.Name = "RB_PAY_SMS"
        Me.RB_PAY_SMS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RB_PAY_SMS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_PAY_SMS.Properties.Appearance.Options.UseBackColor = True
        Me.RB_PAY_SMS.Properties.Appearance.Options.UseFont = True
        Me.RB_PAY_SMS.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RB_PAY_SMS.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "To Supplier"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "To Customer"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Both")})
        Me.RB_PAY_SMS.Size = New System.Drawing.Size(335, 32)
        Me.RB_PAY_SMS.StyleController = Me.LayoutControl1
        Me.RB_PAY_SMS.TabIndex = 23
        '
        'CHK_FORWD_COMM_DATA
        '
        Me.CHK_FORWD_COMM_DATA.EnterMoveNextControl = True
        Me.CHK_FORWD_COMM_DATA.Location = New System.Drawing.Point(5, 411)
        Me.CHK_FORWD_COMM_DATA.Name = "CHK_FORWD_COMM_DATA"
        Me.CHK_FORWD_COMM_DATA.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_FORWD_COMM_DATA.Properties.Appearance.Options.UseFont = True
        Me.CHK_FORWD_COMM_DATA.Properties.Caption = "Keep Commission Date and Company to next Payment"
        Me.CHK_FORWD_COMM_DATA.Size = New System.Drawing.Size(358, 20)
        Me.CHK_FORWD_COMM_DATA.StyleController = Me.LayoutControl1
        Me.CHK_FORWD_COMM_DATA.TabIndex = 13
        '
        'TXT_LOCAL_CUTOMR_PERC
        '
        Me.TXT_LOCAL_CUTOMR_PERC.EditValue = "0.00"
        Me.TXT_LOCAL_CUTOMR_PERC.EnterMoveNextControl = True
        Me.TXT_LOCAL_CUTOMR_PERC.Location = New System.Drawing.Point(552, 411)
        Me.TXT_LOCAL_CUTOMR_PERC.Name = "TXT_LOCAL_CUTOMR_PERC"
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.DisplayFormat.FormatString = "f"
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.EditFormat.FormatString = "f"
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.Mask.EditMask = "f"
        Me.TXT_LOCAL_CUTOMR_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_LOCAL_CUTOMR_PERC.Size = New System.Drawing.Size(150, 22)
        Me.TXT_LOCAL_CUTOMR_PERC.StyleController = Me.LayoutControl1
        Me.TXT_LOCAL_CUTOMR_PERC.TabIndex = 13
        '
        'CHK_CONECT_RG_RGP_PAY
        '
        Me.CHK_CONECT_RG_RGP_PAY.EnterMoveNextControl = True
        Me.CHK_CONECT_RG_RGP_PAY.Location = New System.Drawing.Point(5, 387)
        Me.CHK_CONECT_RG_RGP_PAY.Name = "CHK_CONECT_RG_RGP_PAY"
        Me.CHK_CONECT_RG_RGP_PAY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CONECT_RG_RGP_PAY.Properties.Appearance.Options.UseFont = True
        Me.CHK_CONECT_RG_RGP_PAY.Properties.Caption = "Connect Purchase Return to RG Paid in Payment"
        Me.CHK_CONECT_RG_RGP_PAY.Size = New System.Drawing.Size(358, 20)
        Me.CHK_CONECT_RG_RGP_PAY.StyleController = Me.LayoutControl1
        Me.CHK_CONECT_RG_RGP_PAY.TabIndex = 12
        '
        'btnOK
        '
        Me.btnOK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Appearance.Options.UseFont = True
        Me.btnOK.Location = New System.Drawing.Point(396, 576)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(146, 22)
        Me.btnOK.StyleController = Me.LayoutControl1
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK [Ctrl+S]"
        '
        'CHK_FCUS_BRK_RECVD
        '
        Me.CHK_FCUS_BRK_RECVD.EnterMoveNextControl = True
        Me.CHK_FCUS_BRK_RECVD.Location = New System.Drawing.Point(367, 387)
        Me.CHK_FCUS_BRK_RECVD.Name = "CHK_FCUS_BRK_RECVD"
        Me.CHK_FCUS_BRK_RECVD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_FCUS_BRK_RECVD.Properties.Appearance.Options.UseFont = True
        Me.CHK_FCUS_BRK_RECVD.Properties.Caption = "Set focus to Save after Brokerage On Amount"
        Me.CHK_FCUS_BRK_RECVD.Size = New System.Drawing.Size(335, 20)
        Me.CHK_FCUS_BRK_RECVD.StyleController = Me.LayoutControl1
        Me.CHK_FCUS_BRK_RECVD.TabIndex = 11
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(546, 576)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(156, 22)
        Me.btnCancel.StyleController = Me.LayoutControl1
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel [Esc]"
        '
        'CHK_PRINT_BTN_DEF
        '
        Me.CHK_PRINT_BTN_DEF.EnterMoveNextControl = True
        Me.CHK_PRINT_BTN_DEF.Location = New System.Drawing.Point(5, 337)
        Me.CHK_PRINT_BTN_DEF.Name = "CHK_PRINT_BTN_DEF"
        Me.CHK_PRINT_BTN_DEF.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_PRINT_BTN_DEF.Properties.Appearance.Options.UseFont = True
        Me.CHK_PRINT_BTN_DEF.Properties.Caption = "Set YES as default Selection in Payment Voucher Print"
        Me.CHK_PRINT_BTN_DEF.Size = New System.Drawing.Size(358, 20)
        Me.CHK_PRINT_BTN_DEF.StyleController = Me.LayoutControl1
        Me.CHK_PRINT_BTN_DEF.TabIndex = 15
        '
        'TXT_DHARA_DAYS
        '
        Me.TXT_DHARA_DAYS.EditValue = "15"
        Me.TXT_DHARA_DAYS.EnterMoveNextControl = True
        Me.TXT_DHARA_DAYS.Location = New System.Drawing.Point(552, 263)
        Me.TXT_DHARA_DAYS.Name = "TXT_DHARA_DAYS"
        Me.TXT_DHARA_DAYS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DHARA_DAYS.Properties.Appearance.Options.UseFont = True
        Me.TXT_DHARA_DAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DHARA_DAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DHARA_DAYS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DHARA_DAYS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DHARA_DAYS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DHARA_DAYS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DHARA_DAYS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DHARA_DAYS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DHARA_DAYS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DHARA_DAYS.Properties.DisplayFormat.FormatString = "f"
        Me.TXT_DHARA_DAYS.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_DHARA_DAYS.Properties.EditFormat.FormatString = "f"
        Me.TXT_DHARA_DAYS.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_DHARA_DAYS.Properties.Mask.EditMask = "f0"
        Me.TXT_DHARA_DAYS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DHARA_DAYS.Size = New System.Drawing.Size(150, 22)
        Me.TXT_DHARA_DAYS.StyleController = Me.LayoutControl1
        Me.TXT_DHARA_DAYS.TabIndex = 12
        '
        'CHK_SMS_PURCHASE
        '
        Me.CHK_SMS_PURCHASE.EnterMoveNextControl = True
        Me.CHK_SMS_PURCHASE.Location = New System.Drawing.Point(5, 177)
        Me.CHK_SMS_PURCHASE.Name = "CHK_SMS_PURCHASE"
        Me.CHK_SMS_PURCHASE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_SMS_PURCHASE.Properties.Appearance.Options.UseFont = True
        Me.CHK_SMS_PURCHASE.Properties.Caption = "Enable SMS Messaging in Purchase Entry"
        Me.CHK_SMS_PURCHASE.Size = New System.Drawing.Size(358, 20)
        Me.CHK_SMS_PURCHASE.StyleController = Me.LayoutControl1
        Me.CHK_SMS_PURCHASE.TabIndex = 21
        '
        'CHK_LRDT
        '
        Me.CHK_LRDT.EnterMoveNextControl = True
        Me.CHK_LRDT.Location = New System.Drawing.Point(5, 103)
        Me.CHK_LRDT.Name = "CHK_LRDT"
        Me.CHK_LRDT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_LRDT.Properties.Appearance.Options.UseFont = True
        Me.CHK_LRDT.Properties.Caption = "Enable LR &Date"
        Me.CHK_LRDT.Size = New System.Drawing.Size(358, 20)
        Me.CHK_LRDT.StyleController = Me.LayoutControl1
        Me.CHK_LRDT.TabIndex = 7
        '
        'CHK_TRANSPO
        '
        Me.CHK_TRANSPO.EnterMoveNextControl = True
        Me.CHK_TRANSPO.Location = New System.Drawing.Point(5, 55)
        Me.CHK_TRANSPO.Name = "CHK_TRANSPO"
        Me.CHK_TRANSPO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_TRANSPO.Properties.Appearance.Options.UseFont = True
        Me.CHK_TRANSPO.Properties.Caption = "Enable &Transporter"
        Me.CHK_TRANSPO.Size = New System.Drawing.Size(358, 20)
        Me.CHK_TRANSPO.StyleController = Me.LayoutControl1
        Me.CHK_TRANSPO.TabIndex = 5
        '
        'CHK_ITEMS
        '
        Me.CHK_ITEMS.EnterMoveNextControl = True
        Me.CHK_ITEMS.Location = New System.Drawing.Point(367, 289)
        Me.CHK_ITEMS.Name = "CHK_ITEMS"
        Me.CHK_ITEMS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ITEMS.Properties.Appearance.Options.UseFont = True
        Me.CHK_ITEMS.Properties.Caption = "Enable &Item Selection"
        Me.CHK_ITEMS.Size = New System.Drawing.Size(335, 20)
        Me.CHK_ITEMS.StyleController = Me.LayoutControl1
        Me.CHK_ITEMS.TabIndex = 14
        '
        'CHK_MULTI_TRMS
        '
        Me.CHK_MULTI_TRMS.EnterMoveNextControl = True
        Me.CHK_MULTI_TRMS.Location = New System.Drawing.Point(5, 363)
        Me.CHK_MULTI_TRMS.Name = "CHK_MULTI_TRMS"
        Me.CHK_MULTI_TRMS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_MULTI_TRMS.Properties.Appearance.Options.UseFont = True
        Me.CHK_MULTI_TRMS.Properties.Caption = "Enable multiple Terms with Supplier with Customer"
        Me.CHK_MULTI_TRMS.Size = New System.Drawing.Size(358, 20)
        Me.CHK_MULTI_TRMS.StyleController = Me.LayoutControl1
        Me.CHK_MULTI_TRMS.TabIndex = 19
        '
        'CHK_PCS
        '
        Me.CHK_PCS.EnterMoveNextControl = True
        Me.CHK_PCS.Location = New System.Drawing.Point(367, 57)
        Me.CHK_PCS.Name = "CHK_PCS"
        Me.CHK_PCS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_PCS.Properties.Appearance.Options.UseFont = True
        Me.CHK_PCS.Properties.Caption = "Show &Pieces Column in Purchase Bill"
        Me.CHK_PCS.Size = New System.Drawing.Size(335, 20)
        Me.CHK_PCS.StyleController = Me.LayoutControl1
        Me.CHK_PCS.TabIndex = 4
        '
        'CHK_REMK
        '
        Me.CHK_REMK.EnterMoveNextControl = True
        Me.CHK_REMK.Location = New System.Drawing.Point(367, 363)
        Me.CHK_REMK.Name = "CHK_REMK"
        Me.CHK_REMK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_REMK.Properties.Appearance.Options.UseFont = True
        Me.CHK_REMK.Properties.Caption = "Enable Re&marks"
        Me.CHK_REMK.Size = New System.Drawing.Size(335, 20)
        Me.CHK_REMK.StyleController = Me.LayoutControl1
        Me.CHK_REMK.TabIndex = 10
        '
        'CHK_SHOW_VHNO_PAY
        '
        Me.CHK_SHOW_VHNO_PAY.EnterMoveNextControl = True
        Me.CHK_SHOW_VHNO_PAY.Location = New System.Drawing.Point(367, 239)
        Me.CHK_SHOW_VHNO_PAY.Name = "CHK_SHOW_VHNO_PAY"
        Me.CHK_SHOW_VHNO_PAY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_SHOW_VHNO_PAY.Properties.Appearance.Options.UseFont = True
        Me.CHK_SHOW_VHNO_PAY.Properties.Caption = "Show Voucher number in Payment"
        Me.CHK_SHOW_VHNO_PAY.Size = New System.Drawing.Size(335, 20)
        Me.CHK_SHOW_VHNO_PAY.StyleController = Me.LayoutControl1
        Me.CHK_SHOW_VHNO_PAY.TabIndex = 17
        '
        'CHK_COMM_POST
        '
        Me.CHK_COMM_POST.EnterMoveNextControl = True
        Me.CHK_COMM_POST.Location = New System.Drawing.Point(5, 313)
        Me.CHK_COMM_POST.Name = "CHK_COMM_POST"
        Me.CHK_COMM_POST.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_COMM_POST.Properties.Appearance.Options.UseFont = True
        Me.CHK_COMM_POST.Properties.Caption = "Enable Commission Posting"
        Me.CHK_COMM_POST.Size = New System.Drawing.Size(358, 20)
        Me.CHK_COMM_POST.StyleController = Me.LayoutControl1
        Me.CHK_COMM_POST.TabIndex = 15
        '
        'CHK_CARY_PAYRMK
        '
        Me.CHK_CARY_PAYRMK.EnterMoveNextControl = True
        Me.CHK_CARY_PAYRMK.Location = New System.Drawing.Point(5, 153)
        Me.CHK_CARY_PAYRMK.Name = "CHK_CARY_PAYRMK"
        Me.CHK_CARY_PAYRMK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CARY_PAYRMK.Properties.Appearance.Options.UseFont = True
        Me.CHK_CARY_PAYRMK.Properties.Caption = "Carry RGB,RGP,Payment Remarks to next payment entry"
        Me.CHK_CARY_PAYRMK.Size = New System.Drawing.Size(358, 20)
        Me.CHK_CARY_PAYRMK.StyleController = Me.LayoutControl1
        Me.CHK_CARY_PAYRMK.TabIndex = 20
        '
        'CHK_DHARA
        '
        Me.CHK_DHARA.EnterMoveNextControl = True
        Me.CHK_DHARA.Location = New System.Drawing.Point(5, 263)
        Me.CHK_DHARA.Name = "CHK_DHARA"
        Me.CHK_DHARA.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_DHARA.Properties.Appearance.Options.UseFont = True
        Me.CHK_DHARA.Properties.Caption = "Enable Side Da&ys"
        Me.CHK_DHARA.Size = New System.Drawing.Size(358, 20)
        Me.CHK_DHARA.StyleController = Me.LayoutControl1
        Me.CHK_DHARA.TabIndex = 11
        '
        'CHK_COM_CUTMER
        '
        Me.CHK_COM_CUTMER.EnterMoveNextControl = True
        Me.CHK_COM_CUTMER.Location = New System.Drawing.Point(367, 129)
        Me.CHK_COM_CUTMER.Name = "CHK_COM_CUTMER"
        Me.CHK_COM_CUTMER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_COM_CUTMER.Properties.Appearance.Options.UseFont = True
        Me.CHK_COM_CUTMER.Properties.Caption = "Enable Company-wise Customer"
        Me.CHK_COM_CUTMER.Size = New System.Drawing.Size(335, 20)
        Me.CHK_COM_CUTMER.StyleController = Me.LayoutControl1
        Me.CHK_COM_CUTMER.TabIndex = 18
        '
        'CHK_DET_PUCH
        '
        Me.CHK_DET_PUCH.EnterMoveNextControl = True
        Me.CHK_DET_PUCH.Location = New System.Drawing.Point(5, 5)
        Me.CHK_DET_PUCH.Name = "CHK_DET_PUCH"
        Me.CHK_DET_PUCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_DET_PUCH.Properties.Appearance.Options.UseFont = True
        Me.CHK_DET_PUCH.Properties.Caption = "Enable P&urchase in Detail"
        Me.CHK_DET_PUCH.Size = New System.Drawing.Size(358, 20)
        Me.CHK_DET_PUCH.StyleController = Me.LayoutControl1
        Me.CHK_DET_PUCH.TabIndex = 0
        '
        'CHK_B2B_PAY
        '
        Me.CHK_B2B_PAY.EnterMoveNextControl = True
        Me.CHK_B2B_PAY.Location = New System.Drawing.Point(5, 129)
        Me.CHK_B2B_PAY.Name = "CHK_B2B_PAY"
        Me.CHK_B2B_PAY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_B2B_PAY.Properties.Appearance.Options.UseFont = True
        Me.CHK_B2B_PAY.Properties.Caption = "Enable Seperate Payment Voucher for each Bill "
        Me.CHK_B2B_PAY.Size = New System.Drawing.Size(358, 20)
        Me.CHK_B2B_PAY.StyleController = Me.LayoutControl1
        Me.CHK_B2B_PAY.TabIndex = 16
        '
        'CHK_DESTI
        '
        Me.CHK_DESTI.EnterMoveNextControl = True
        Me.CHK_DESTI.Location = New System.Drawing.Point(5, 289)
        Me.CHK_DESTI.Name = "CHK_DESTI"
        Me.CHK_DESTI.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_DESTI.Properties.Appearance.Options.UseFont = True
        Me.CHK_DESTI.Properties.Caption = "Enable Destinatio&n"
        Me.CHK_DESTI.Size = New System.Drawing.Size(358, 20)
        Me.CHK_DESTI.StyleController = Me.LayoutControl1
        Me.CHK_DESTI.TabIndex = 8
        '
        'CMB_EPT
        '
        Me.CMB_EPT.EnterMoveNextControl = True
        Me.CMB_EPT.Location = New System.Drawing.Point(552, 5)
        Me.CMB_EPT.Name = "CMB_EPT"
        Me.CMB_EPT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_EPT.Properties.Appearance.Options.UseFont = True
        Me.CMB_EPT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_EPT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_EPT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_EPT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_EPT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_EPT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_EPT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_EPT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_EPT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_EPT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_EPT.Size = New System.Drawing.Size(150, 22)
        Me.CMB_EPT.StyleController = Me.LayoutControl1
        Me.CMB_EPT.TabIndex = 1
        '
        'CHK_QTY
        '
        Me.CHK_QTY.EnterMoveNextControl = True
        Me.CHK_QTY.Location = New System.Drawing.Point(5, 31)
        Me.CHK_QTY.Name = "CHK_QTY"
        Me.CHK_QTY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_QTY.Properties.Appearance.Options.UseFont = True
        Me.CHK_QTY.Properties.Caption = "Show &Quantity Column in Purchase Bill"
        Me.CHK_QTY.Size = New System.Drawing.Size(358, 20)
        Me.CHK_QTY.StyleController = Me.LayoutControl1
        Me.CHK_QTY.TabIndex = 3
        '
        'CHK_LRNO
        '
        Me.CHK_LRNO.EnterMoveNextControl = True
        Me.CHK_LRNO.Location = New System.Drawing.Point(5, 79)
        Me.CHK_LRNO.Name = "CHK_LRNO"
        Me.CHK_LRNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_LRNO.Properties.Appearance.Options.UseFont = True
        Me.CHK_LRNO.Properties.Caption = "Enable &LR Number"
        Me.CHK_LRNO.Size = New System.Drawing.Size(358, 20)
        Me.CHK_LRNO.StyleController = Me.LayoutControl1
        Me.CHK_LRNO.TabIndex = 6
        '
        'CHK_TERMS
        '
        Me.CHK_TERMS.EnterMoveNextControl = True
        Me.CHK_TERMS.Location = New System.Drawing.Point(367, 105)
        Me.CHK_TERMS.Name = "CHK_TERMS"
        Me.CHK_TERMS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_TERMS.Properties.Appearance.Options.UseFont = True
        Me.CHK_TERMS.Properties.Caption = "Enable T&erms"
        Me.CHK_TERMS.Size = New System.Drawing.Size(335, 20)
        Me.CHK_TERMS.StyleController = Me.LayoutControl1
        Me.CHK_TERMS.TabIndex = 9
        '
        'CHK_VHNO
        '
        Me.CHK_VHNO.EnterMoveNextControl = True
        Me.CHK_VHNO.Location = New System.Drawing.Point(5, 239)
        Me.CHK_VHNO.Name = "CHK_VHNO"
        Me.CHK_VHNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_VHNO.Properties.Appearance.Options.UseFont = True
        Me.CHK_VHNO.Properties.Caption = "Show &Voucher Number in Purchase"
        Me.CHK_VHNO.Size = New System.Drawing.Size(358, 20)
        Me.CHK_VHNO.StyleController = Me.LayoutControl1
        Me.CHK_VHNO.TabIndex = 2
        '
        'CHK_CASES
        '
        Me.CHK_CASES.EnterMoveNextControl = True
        Me.CHK_CASES.Location = New System.Drawing.Point(367, 81)
        Me.CHK_CASES.Name = "CHK_CASES"
        Me.CHK_CASES.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CASES.Properties.Appearance.Options.UseFont = True
        Me.CHK_CASES.Properties.Caption = "Enable &Cases"
        Me.CHK_CASES.Size = New System.Drawing.Size(335, 20)
        Me.CHK_CASES.StyleController = Me.LayoutControl1
        Me.CHK_CASES.TabIndex = 13
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem3, Me.LayoutControlItem2, Me.LayoutControlItem22, Me.LayoutControlItem21, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem9, Me.LayoutControlItem13, Me.LayoutControlItem23, Me.LayoutControlItem12, Me.LayoutControlItem19, Me.LayoutControlItem26, Me.LayoutControlItem27, Me.EmptySpaceItem1, Me.LayoutControlItem28, Me.LayoutControlItem30, Me.LayoutControlItem10, Me.LayoutControlItem17, Me.LayoutControlItem11, Me.LayoutControlItem31, Me.LayoutControlItem15, Me.LayoutControlItem14, Me.LayoutControlItem18, Me.LayoutControlItem16, Me.LayoutControlItem25, Me.LayoutControlItem29, Me.EmptySpaceItem2, Me.LayoutControlItem33, Me.LayoutControlItem34, Me.LCTRL_LDAYS, Me.LayoutControlItem35, Me.LayoutControlItem36, Me.LayoutControlItem20, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem32, Me.LayoutControlItem8, Me.LayoutControlItem37, Me.LayoutControlItem24, Me.LayoutControlItem40, Me.LayoutControlItem41, Me.LayoutControlItem39, Me.LayoutControlItem38, Me.LayoutControlItem43, Me.LayoutControlItem44, Me.LayoutControlItem42, Me.EmptySpaceItem3})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(707, 603)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CHK_DET_PUCH
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(362, 26)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CHK_QTY
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.CMB_EPT
        Me.LayoutControlItem2.CustomizationFormText = "Entry Pad:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(362, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(339, 26)
        Me.LayoutControlItem2.Text = "Entry Pad:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(182, 16)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.CHK_LRDT
        Me.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 98)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(362, 26)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.CHK_TRANSPO
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 50)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.CHK_CASES
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(362, 76)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.CHK_B2B_PAY
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 124)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.CHK_CARY_PAYRMK
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 148)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.CHK_DHARA
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 258)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(362, 26)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem23.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem23.Control = Me.TXT_DHARA_DAYS
        Me.LayoutControlItem23.CustomizationFormText = "Dhara Days:"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(362, 258)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(339, 26)
        Me.LayoutControlItem23.Text = "Dhara Days:"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(182, 16)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.CHK_DESTI
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 284)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.CHK_ITEMS
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(362, 284)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.btnCancel
        Me.LayoutControlItem26.CustomizationFormText = "LayoutControlItem26"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(541, 571)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(160, 26)
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.btnOK
        Me.LayoutControlItem27.CustomizationFormText = "LayoutControlItem27"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(391, 571)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(150, 26)
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem27.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 571)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(391, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.CHK_CONECT_RG_RGP_PAY
        Me.LayoutControlItem28.CustomizationFormText = "LayoutControlItem28"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(0, 382)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem28.TextVisible = False
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.Control = Me.CHK_FORWD_COMM_DATA
        Me.LayoutControlItem30.CustomizationFormText = "LayoutControlItem30"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(0, 406)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(362, 26)
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem30.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.CHK_SMS_PAYMENT
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 198)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(362, 36)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.CHK_SMS_PURCHASE
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 172)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(362, 26)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.CHK_VHNO
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 234)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.Control = Me.RB_PAY_SMS
        Me.LayoutControlItem31.CustomizationFormText = "LayoutControlItem31"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(362, 198)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(339, 36)
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem31.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.CHK_SHOW_VHNO_PAY
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(362, 234)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.CHK_COMM_POST
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 308)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.CHK_REMK
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(362, 358)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.CHK_MULTI_TRMS
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 358)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.CHK_FCUS_BRK_RECVD
        Me.LayoutControlItem25.CustomizationFormText = "LayoutControlItem25"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(362, 382)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextVisible = False
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem29.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem29.Control = Me.TXT_LOCAL_CUTOMR_PERC
        Me.LayoutControlItem29.CustomizationFormText = "Local Customer Commission %:"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(362, 406)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(339, 26)
        Me.LayoutControlItem29.Text = "Local Customer Commission %:"
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(182, 16)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(531, 172)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(170, 26)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.Control = Me.CHK_SHOW_TAG_PSTREG
        Me.LayoutControlItem33.CustomizationFormText = "LayoutControlItem33"
        Me.LayoutControlItem33.Location = New System.Drawing.Point(0, 432)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem33.TextVisible = False
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.Control = Me.CHK_CONCT_PSTREG_PAY
        Me.LayoutControlItem34.CustomizationFormText = "LayoutControlItem34"
        Me.LayoutControlItem34.Location = New System.Drawing.Point(362, 432)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem34.TextVisible = False
        '
        'LCTRL_LDAYS
        '
        Me.LCTRL_LDAYS.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LCTRL_LDAYS.AppearanceItemCaption.Options.UseFont = True
        Me.LCTRL_LDAYS.Control = Me.TXT_LMT_DAYS
        Me.LCTRL_LDAYS.CustomizationFormText = "Limit Days:"
        Me.LCTRL_LDAYS.Location = New System.Drawing.Point(362, 456)
        Me.LCTRL_LDAYS.Name = "LCTRL_LDAYS"
        Me.LCTRL_LDAYS.Size = New System.Drawing.Size(339, 26)
        Me.LCTRL_LDAYS.Text = "Limit Days:"
        Me.LCTRL_LDAYS.TextSize = New System.Drawing.Size(182, 16)
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.Control = Me.CHK_SIGN_RECD_CINFIM
        Me.LayoutControlItem35.CustomizationFormText = "LayoutControlItem35"
        Me.LayoutControlItem35.Location = New System.Drawing.Point(0, 456)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(362, 26)
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem35.TextVisible = False
        '
        'LayoutControlItem36
        '
        Me.LayoutControlItem36.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem36.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem36.Control = Me.CMB_PAYSLP_TYPE
        Me.LayoutControlItem36.CustomizationFormText = "Payment Slip Type:"
        Me.LayoutControlItem36.Location = New System.Drawing.Point(362, 26)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(339, 26)
        Me.LayoutControlItem36.Text = "Payment Slip Type:"
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(182, 16)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.CHK_PCS
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(362, 52)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CHK_LRNO
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 74)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.CHK_TERMS
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(362, 100)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.Control = Me.BTN_SMS_FORMATS
        Me.LayoutControlItem32.CustomizationFormText = "LayoutControlItem32"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(362, 172)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(169, 26)
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem32.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.CHK_COM_CUTMER
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(362, 124)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem37
        '
        Me.LayoutControlItem37.Control = Me.CHK_ENBL_PURCH_ORDER
        Me.LayoutControlItem37.CustomizationFormText = "LayoutControlItem37"
        Me.LayoutControlItem37.Location = New System.Drawing.Point(362, 148)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem37.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.CHK_PRINT_BTN_DEF
        Me.LayoutControlItem24.CustomizationFormText = "LayoutControlItem24"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(0, 332)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(362, 26)
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextVisible = False
        '
        'LayoutControlItem40
        '
        Me.LayoutControlItem40.Control = Me.CHK_GEN_SALCHLAN
        Me.LayoutControlItem40.CustomizationFormText = "LayoutControlItem40"
        Me.LayoutControlItem40.Location = New System.Drawing.Point(362, 308)
        Me.LayoutControlItem40.Name = "LayoutControlItem40"
        Me.LayoutControlItem40.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem40.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem40.TextVisible = False
        '
        'LayoutControlItem41
        '
        Me.LayoutControlItem41.Control = Me.CHK_COMM_DEL_ZERO
        Me.LayoutControlItem41.CustomizationFormText = "LayoutControlItem41"
        Me.LayoutControlItem41.Location = New System.Drawing.Point(0, 482)
        Me.LayoutControlItem41.Name = "LayoutControlItem41"
        Me.LayoutControlItem41.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem41.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem41.TextVisible = False
        '
        'LayoutControlItem39
        '
        Me.LayoutControlItem39.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlItem39.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem39.Control = Me.TXT_STAXPERC
        Me.LayoutControlItem39.CustomizationFormText = "Service-tax %:"
        Me.LayoutControlItem39.Location = New System.Drawing.Point(362, 332)
        Me.LayoutControlItem39.Name = "LayoutControlItem39"
        Me.LayoutControlItem39.Size = New System.Drawing.Size(339, 26)
        Me.LayoutControlItem39.Text = "GST %:"
        Me.LayoutControlItem39.TextSize = New System.Drawing.Size(182, 16)
        '
        'LayoutControlItem38
        '
        Me.LayoutControlItem38.Control = Me.CHK_AG_SHOW_GRAMT_GST
        Me.LayoutControlItem38.CustomizationFormText = "LayoutControlItem38"
        Me.LayoutControlItem38.Location = New System.Drawing.Point(0, 506)
        Me.LayoutControlItem38.Name = "LayoutControlItem38"
        Me.LayoutControlItem38.Size = New System.Drawing.Size(362, 24)
        Me.LayoutControlItem38.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem38.TextVisible = False
        '
        'LayoutControlItem43
        '
        Me.LayoutControlItem43.Control = Me.CHK_AG_SHOW_RDDIS
        Me.LayoutControlItem43.CustomizationFormText = "LayoutControlItem43"
        Me.LayoutControlItem43.Location = New System.Drawing.Point(362, 482)
        Me.LayoutControlItem43.MinSize = New System.Drawing.Size(269, 24)
        Me.LayoutControlItem43.Name = "LayoutControlItem43"
        Me.LayoutControlItem43.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem43.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem43.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem43.TextVisible = False
        '
        'LayoutControlItem44
        '
        Me.LayoutControlItem44.Control = Me.CHK_CUST_GRP_PAY
        Me.LayoutControlItem44.Location = New System.Drawing.Point(362, 506)
        Me.LayoutControlItem44.Name = "LayoutControlItem44"
        Me.LayoutControlItem44.Size = New System.Drawing.Size(339, 24)
        Me.LayoutControlItem44.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem44.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 554)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(701, 17)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'CHK_AG_CLEAR_BILL_PAYDEL
        '
        Me.CHK_AG_CLEAR_BILL_PAYDEL.EnterMoveNextControl = True
        Me.CHK_AG_CLEAR_BILL_PAYDEL.Location = New System.Drawing.Point(5, 535)
        Me.CHK_AG_CLEAR_BILL_PAYDEL.Name = "CHK_AG_CLEAR_BILL_PAYDEL"
        Me.CHK_AG_CLEAR_BILL_PAYDEL.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_AG_CLEAR_BILL_PAYDEL.Properties.Appearance.Options.UseFont = True
        Me.CHK_AG_CLEAR_BILL_PAYDEL.Properties.Caption = "Reset && clear the bill when the payment voucher is deleted"
        Me.CHK_AG_CLEAR_BILL_PAYDEL.Size = New System.Drawing.Size(697, 20)
        Me.CHK_AG_CLEAR_BILL_PAYDEL.StyleController = Me.LayoutControl1
        Me.CHK_AG_CLEAR_BILL_PAYDEL.TabIndex = 30
        '
        'LayoutControlItem42
        '
        Me.LayoutControlItem42.Control = Me.CHK_AG_CLEAR_BILL_PAYDEL
        Me.LayoutControlItem42.Location = New System.Drawing.Point(0, 530)
        Me.LayoutControlItem42.Name = "LayoutControlItem42"
        Me.LayoutControlItem42.Size = New System.Drawing.Size(701, 24)
        Me.LayoutControlItem42.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem42.TextVisible = False
        '
        'xtraAgConfig
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(707, 603)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraAgConfig.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraAgConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraConfig"
        CType(Me.CHK_SMS_PAYMENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CHK_CUST_GRP_PAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_AG_SHOW_RDDIS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_AG_SHOW_GRAMT_GST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_COMM_DEL_ZERO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_GEN_SALCHLAN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_STAXPERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ENBL_PURCH_ORDER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PAYSLP_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SIGN_RECD_CINFIM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_LMT_DAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CONCT_PSTREG_PAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_TAG_PSTREG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RB_PAY_SMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FORWD_COMM_DATA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_LOCAL_CUTOMR_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CONECT_RG_RGP_PAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FCUS_BRK_RECVD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PRINT_BTN_DEF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DHARA_DAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SMS_PURCHASE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_LRDT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_TRANSPO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ITEMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MULTI_TRMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_REMK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_VHNO_PAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_COMM_POST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CARY_PAYRMK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_DHARA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_COM_CUTMER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_DET_PUCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_B2B_PAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_DESTI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_EPT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_QTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_LRNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_TERMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_VHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CASES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCTRL_LDAYS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_AG_CLEAR_BILL_PAYDEL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
