<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraAGPaymentList
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraAGPaymentList))
        Me.TABCTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.layoutMainCtrl = New DevExpress.XtraLayout.LayoutControl()
        Me.CMB_DOCBY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_PAYTYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CHK_DDIS_DT = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_COM_PAYMENT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COMM_MODE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_RG_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_TIME_TO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_TIME_FRM = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_FILTER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_DD_ISSUE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_SUB_BROKER = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_VHR_TO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_VHR_FRM = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_SUPP_STATE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_CUST_STATE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_CUST_CITY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_SUPP_CITY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CHK_CUST_GRP_WISE = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_CUSTOMER = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CHK_SUPP_GRP_WISE = New DevExpress.XtraEditors.CheckEdit()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_REP_TITLE = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_SUPPLIER = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_DT_TO = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_DT_FROM = New C1.Win.C1Input.C1DateEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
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
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TABCTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutMainCtrl.SuspendLayout()
        CType(Me.CMB_DOCBY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PAYTYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_DDIS_DT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COM_PAYMENT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMM_MODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_RG_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TIME_TO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TIME_FRM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DD_ISSUE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUB_BROKER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VHR_TO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VHR_FRM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPP_STATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CUST_STATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CUST_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPP_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CUST_GRP_WISE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SUPP_GRP_WISE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REP_TITLE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SuspendLayout()
        '
        'TABCTRL
        '
        Me.TABCTRL.Location = New System.Drawing.Point(3, 3)
        Me.TABCTRL.Name = "TABCTRL"
        Me.TABCTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TABCTRL.Size = New System.Drawing.Size(1042, 443)
        Me.TABCTRL.TabIndex = 0
        Me.TABCTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.layoutMainCtrl)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(1040, 418)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'layoutMainCtrl
        '
        Me.layoutMainCtrl.Controls.Add(Me.CMB_DOCBY)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_PAYTYPE)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_DDIS_DT)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COM_PAYMENT)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COMM_MODE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_RG_TYPE)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_TIME_TO)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_TIME_FRM)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_FILTER)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_DD_ISSUE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_SUB_BROKER)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_VHR_TO)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_VHR_FRM)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_SUPP_STATE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_CUST_STATE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_CUST_CITY)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_SUPP_CITY)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_CUST_GRP_WISE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_CUSTOMER)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_SUPP_GRP_WISE)
        Me.layoutMainCtrl.Controls.Add(Me.BTN_PREVIEW)
        Me.layoutMainCtrl.Controls.Add(Me.BTN_CLOSE)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_REP_TITLE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_LAYOUT)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COMPANY)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_SUPPLIER)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_DT_TO)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_DT_FROM)
        Me.layoutMainCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutMainCtrl.Location = New System.Drawing.Point(0, 0)
        Me.layoutMainCtrl.Name = "layoutMainCtrl"
        Me.layoutMainCtrl.Root = Me.LayoutControlGroup1
        Me.layoutMainCtrl.Size = New System.Drawing.Size(1040, 418)
        Me.layoutMainCtrl.StyleController = Me.STYLECTRL
        Me.layoutMainCtrl.TabIndex = 0
        Me.layoutMainCtrl.Text = "LayoutControl1"
        '
        'CMB_DOCBY
        '
        Me.CMB_DOCBY.EnterMoveNextControl = True
        Me.CMB_DOCBY.Location = New System.Drawing.Point(849, 85)
        Me.CMB_DOCBY.Name = "CMB_DOCBY"
        Me.CMB_DOCBY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DOCBY.Properties.Items.AddRange(New Object() {"NONE", "BALANCE", "ALL"})
        Me.CMB_DOCBY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_DOCBY.Size = New System.Drawing.Size(184, 22)
        Me.CMB_DOCBY.StyleController = Me.layoutMainCtrl
        Me.CMB_DOCBY.TabIndex = 28
        '
        'CMB_PAYTYPE
        '
        Me.CMB_PAYTYPE.EnterMoveNextControl = True
        Me.CMB_PAYTYPE.Location = New System.Drawing.Point(932, 7)
        Me.CMB_PAYTYPE.Name = "CMB_PAYTYPE"
        Me.CMB_PAYTYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PAYTYPE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_PAYTYPE.Properties.Items.AddRange(New Object() {"ALL", "CASH", "CHEQUE", "PENDING"})
        Me.CMB_PAYTYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_PAYTYPE.Size = New System.Drawing.Size(101, 22)
        Me.CMB_PAYTYPE.StyleController = Me.layoutMainCtrl
        Me.CMB_PAYTYPE.TabIndex = 35
        '
        'CHK_DDIS_DT
        '
        Me.CHK_DDIS_DT.EnterMoveNextControl = True
        Me.CHK_DDIS_DT.Location = New System.Drawing.Point(603, 7)
        Me.CHK_DDIS_DT.Name = "CHK_DDIS_DT"
        Me.CHK_DDIS_DT.Properties.Caption = "DD/RG Issue Datewise"
        Me.CHK_DDIS_DT.Size = New System.Drawing.Size(189, 20)
        Me.CHK_DDIS_DT.StyleController = Me.layoutMainCtrl
        Me.CHK_DDIS_DT.TabIndex = 33
        '
        'CMB_COM_PAYMENT
        '
        Me.CMB_COM_PAYMENT.EnterMoveNextControl = True
        Me.CMB_COM_PAYMENT.Location = New System.Drawing.Point(849, 59)
        Me.CMB_COM_PAYMENT.Name = "CMB_COM_PAYMENT"
        Me.CMB_COM_PAYMENT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COM_PAYMENT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_COM_PAYMENT.Properties.Items.AddRange(New Object() {"NONE", "YES", "NO"})
        Me.CMB_COM_PAYMENT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COM_PAYMENT.Size = New System.Drawing.Size(184, 22)
        Me.CMB_COM_PAYMENT.StyleController = Me.layoutMainCtrl
        Me.CMB_COM_PAYMENT.TabIndex = 35
        '
        'CMB_COMM_MODE
        '
        Me.CMB_COMM_MODE.EnterMoveNextControl = True
        Me.CMB_COMM_MODE.Location = New System.Drawing.Point(542, 59)
        Me.CMB_COMM_MODE.Name = "CMB_COMM_MODE"
        Me.CMB_COMM_MODE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMM_MODE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_COMM_MODE.Properties.Items.AddRange(New Object() {"ALL", "MONTHLY", "QUARTERLY", "HALF-YEARLY", "YEARLY"})
        Me.CMB_COMM_MODE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMM_MODE.Size = New System.Drawing.Size(167, 22)
        Me.CMB_COMM_MODE.StyleController = Me.layoutMainCtrl
        Me.CMB_COMM_MODE.TabIndex = 34
        '
        'CMB_RG_TYPE
        '
        Me.CMB_RG_TYPE.EnterMoveNextControl = True
        Me.CMB_RG_TYPE.Location = New System.Drawing.Point(143, 85)
        Me.CMB_RG_TYPE.Name = "CMB_RG_TYPE"
        Me.CMB_RG_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_RG_TYPE.Properties.Items.AddRange(New Object() {"ALL", "OFFICE DELIVERY", "LR"})
        Me.CMB_RG_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_RG_TYPE.Size = New System.Drawing.Size(259, 22)
        Me.CMB_RG_TYPE.StyleController = Me.layoutMainCtrl
        Me.CMB_RG_TYPE.TabIndex = 29
        '
        'TXT_TIME_TO
        '
        Me.TXT_TIME_TO.EditValue = "00:00"
        Me.TXT_TIME_TO.EnterMoveNextControl = True
        Me.TXT_TIME_TO.Location = New System.Drawing.Point(966, 33)
        Me.TXT_TIME_TO.Name = "TXT_TIME_TO"
        Me.TXT_TIME_TO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TIME_TO.Properties.Appearance.Options.UseFont = True
        Me.TXT_TIME_TO.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TIME_TO.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TXT_TIME_TO.Properties.Mask.EditMask = "(0?\d|1\d|2[0-3])\:[0-5]\d"
        Me.TXT_TIME_TO.Properties.Mask.IgnoreMaskBlank = False
        Me.TXT_TIME_TO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TXT_TIME_TO.Size = New System.Drawing.Size(67, 22)
        Me.TXT_TIME_TO.StyleController = Me.layoutMainCtrl
        Me.TXT_TIME_TO.TabIndex = 30
        '
        'TXT_TIME_FRM
        '
        Me.TXT_TIME_FRM.EditValue = "00:00"
        Me.TXT_TIME_FRM.EnterMoveNextControl = True
        Me.TXT_TIME_FRM.Location = New System.Drawing.Point(699, 33)
        Me.TXT_TIME_FRM.Name = "TXT_TIME_FRM"
        Me.TXT_TIME_FRM.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TIME_FRM.Properties.Appearance.Options.UseFont = True
        Me.TXT_TIME_FRM.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TIME_FRM.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TXT_TIME_FRM.Properties.Mask.EditMask = "(0?\d|1\d|2[0-3])\:[0-5]\d"
        Me.TXT_TIME_FRM.Properties.Mask.IgnoreMaskBlank = False
        Me.TXT_TIME_FRM.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TXT_TIME_FRM.Size = New System.Drawing.Size(127, 22)
        Me.TXT_TIME_FRM.StyleController = Me.layoutMainCtrl
        Me.TXT_TIME_FRM.TabIndex = 29
        '
        'CMB_FILTER
        '
        Me.CMB_FILTER.EnterMoveNextControl = True
        Me.CMB_FILTER.Location = New System.Drawing.Point(143, 59)
        Me.CMB_FILTER.Name = "CMB_FILTER"
        Me.CMB_FILTER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FILTER.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_FILTER.Properties.Items.AddRange(New Object() {"PAYMENT ONLY", "PAYMENT & RG PAID", "RG PAID ONLY", "COMMISSION PENDING", "COMMISSION PAID", "EXCESS AMOUNT", "INTEREST", "RG ONLY", "DISCOUNT ONLY", "PAYMENT & DISCOUNT", "RG, DISCOUNT & PAYMENT", "EXCESS RG", "ALL"})
        Me.CMB_FILTER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FILTER.Size = New System.Drawing.Size(259, 22)
        Me.CMB_FILTER.StyleController = Me.layoutMainCtrl
        Me.CMB_FILTER.TabIndex = 28
        '
        'CMB_DD_ISSUE
        '
        Me.CMB_DD_ISSUE.EnterMoveNextControl = True
        Me.CMB_DD_ISSUE.Location = New System.Drawing.Point(542, 85)
        Me.CMB_DD_ISSUE.Name = "CMB_DD_ISSUE"
        Me.CMB_DD_ISSUE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DD_ISSUE.Properties.Items.AddRange(New Object() {"ISSUE PENDING", "ISSUED", "ALL"})
        Me.CMB_DD_ISSUE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_DD_ISSUE.Size = New System.Drawing.Size(167, 22)
        Me.CMB_DD_ISSUE.StyleController = Me.layoutMainCtrl
        Me.CMB_DD_ISSUE.TabIndex = 28
        '
        'CMB_SUB_BROKER
        '
        Me.CMB_SUB_BROKER.EnterMoveNextControl = True
        Me.CMB_SUB_BROKER.Location = New System.Drawing.Point(653, 111)
        Me.CMB_SUB_BROKER.Name = "CMB_SUB_BROKER"
        Me.CMB_SUB_BROKER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SUB_BROKER.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUB_BROKER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUB_BROKER.Size = New System.Drawing.Size(380, 22)
        Me.CMB_SUB_BROKER.StyleController = Me.layoutMainCtrl
        Me.CMB_SUB_BROKER.TabIndex = 27
        '
        'TXT_VHR_TO
        '
        Me.TXT_VHR_TO.EditValue = "0"
        Me.TXT_VHR_TO.EnterMoveNextControl = True
        Me.TXT_VHR_TO.Location = New System.Drawing.Point(400, 33)
        Me.TXT_VHR_TO.Name = "TXT_VHR_TO"
        Me.TXT_VHR_TO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VHR_TO.Properties.Appearance.Options.UseFont = True
        Me.TXT_VHR_TO.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_VHR_TO.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_VHR_TO.Properties.DisplayFormat.FormatString = "f"
        Me.TXT_VHR_TO.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_VHR_TO.Properties.EditFormat.FormatString = "f"
        Me.TXT_VHR_TO.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_VHR_TO.Properties.Mask.EditMask = "f0"
        Me.TXT_VHR_TO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_VHR_TO.Size = New System.Drawing.Size(159, 22)
        Me.TXT_VHR_TO.StyleController = Me.layoutMainCtrl
        Me.TXT_VHR_TO.TabIndex = 27
        '
        'TXT_VHR_FRM
        '
        Me.TXT_VHR_FRM.EditValue = "0"
        Me.TXT_VHR_FRM.EnterMoveNextControl = True
        Me.TXT_VHR_FRM.Location = New System.Drawing.Point(143, 33)
        Me.TXT_VHR_FRM.Name = "TXT_VHR_FRM"
        Me.TXT_VHR_FRM.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VHR_FRM.Properties.Appearance.Options.UseFont = True
        Me.TXT_VHR_FRM.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_VHR_FRM.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_VHR_FRM.Properties.DisplayFormat.FormatString = "f"
        Me.TXT_VHR_FRM.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_VHR_FRM.Properties.EditFormat.FormatString = "f"
        Me.TXT_VHR_FRM.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_VHR_FRM.Properties.Mask.EditMask = "f0"
        Me.TXT_VHR_FRM.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_VHR_FRM.Size = New System.Drawing.Size(117, 22)
        Me.TXT_VHR_FRM.StyleController = Me.layoutMainCtrl
        Me.TXT_VHR_FRM.TabIndex = 26
        '
        'CMB_SUPP_STATE
        '
        Me.CMB_SUPP_STATE.EnterMoveNextControl = True
        Me.CMB_SUPP_STATE.Location = New System.Drawing.Point(652, 189)
        Me.CMB_SUPP_STATE.Name = "CMB_SUPP_STATE"
        Me.CMB_SUPP_STATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUPP_STATE.Size = New System.Drawing.Size(381, 22)
        Me.CMB_SUPP_STATE.StyleController = Me.layoutMainCtrl
        Me.CMB_SUPP_STATE.TabIndex = 29
        '
        'CMB_CUST_STATE
        '
        Me.CMB_CUST_STATE.EnterMoveNextControl = True
        Me.CMB_CUST_STATE.Location = New System.Drawing.Point(143, 189)
        Me.CMB_CUST_STATE.Name = "CMB_CUST_STATE"
        Me.CMB_CUST_STATE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CUST_STATE.Properties.Appearance.Options.UseFont = True
        Me.CMB_CUST_STATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CUST_STATE.Size = New System.Drawing.Size(369, 22)
        Me.CMB_CUST_STATE.StyleController = Me.layoutMainCtrl
        Me.CMB_CUST_STATE.TabIndex = 28
        '
        'CMB_CUST_CITY
        '
        Me.CMB_CUST_CITY.EnterMoveNextControl = True
        Me.CMB_CUST_CITY.Location = New System.Drawing.Point(143, 163)
        Me.CMB_CUST_CITY.Name = "CMB_CUST_CITY"
        Me.CMB_CUST_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CUST_CITY.Properties.Appearance.Options.UseFont = True
        Me.CMB_CUST_CITY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CUST_CITY.Size = New System.Drawing.Size(369, 22)
        Me.CMB_CUST_CITY.StyleController = Me.layoutMainCtrl
        Me.CMB_CUST_CITY.TabIndex = 27
        '
        'CMB_SUPP_CITY
        '
        Me.CMB_SUPP_CITY.EnterMoveNextControl = True
        Me.CMB_SUPP_CITY.Location = New System.Drawing.Point(652, 163)
        Me.CMB_SUPP_CITY.Name = "CMB_SUPP_CITY"
        Me.CMB_SUPP_CITY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUPP_CITY.Size = New System.Drawing.Size(381, 22)
        Me.CMB_SUPP_CITY.StyleController = Me.layoutMainCtrl
        Me.CMB_SUPP_CITY.TabIndex = 26
        '
        'CHK_CUST_GRP_WISE
        '
        Me.CHK_CUST_GRP_WISE.EnterMoveNextControl = True
        Me.CHK_CUST_GRP_WISE.Location = New System.Drawing.Point(406, 137)
        Me.CHK_CUST_GRP_WISE.Name = "CHK_CUST_GRP_WISE"
        Me.CHK_CUST_GRP_WISE.Properties.Caption = "Groupwise"
        Me.CHK_CUST_GRP_WISE.Size = New System.Drawing.Size(106, 20)
        Me.CHK_CUST_GRP_WISE.StyleController = Me.layoutMainCtrl
        Me.CHK_CUST_GRP_WISE.TabIndex = 32
        '
        'CMB_CUSTOMER
        '
        Me.CMB_CUSTOMER.EnterMoveNextControl = True
        Me.CMB_CUSTOMER.Location = New System.Drawing.Point(143, 137)
        Me.CMB_CUSTOMER.Name = "CMB_CUSTOMER"
        Me.CMB_CUSTOMER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CUSTOMER.Properties.Appearance.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CUSTOMER.Size = New System.Drawing.Size(259, 22)
        Me.CMB_CUSTOMER.StyleController = Me.layoutMainCtrl
        Me.CMB_CUSTOMER.TabIndex = 26
        '
        'CHK_SUPP_GRP_WISE
        '
        Me.CHK_SUPP_GRP_WISE.EnterMoveNextControl = True
        Me.CHK_SUPP_GRP_WISE.Location = New System.Drawing.Point(950, 137)
        Me.CHK_SUPP_GRP_WISE.Name = "CHK_SUPP_GRP_WISE"
        Me.CHK_SUPP_GRP_WISE.Properties.Caption = "Groupwise"
        Me.CHK_SUPP_GRP_WISE.Size = New System.Drawing.Size(83, 20)
        Me.CHK_SUPP_GRP_WISE.StyleController = Me.layoutMainCtrl
        Me.CHK_SUPP_GRP_WISE.TabIndex = 31
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(706, 388)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(162, 23)
        Me.BTN_PREVIEW.StyleController = Me.layoutMainCtrl
        Me.BTN_PREVIEW.TabIndex = 30
        Me.BTN_PREVIEW.Text = "Preview [F5]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(872, 388)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(161, 23)
        Me.BTN_CLOSE.StyleController = Me.layoutMainCtrl
        Me.BTN_CLOSE.TabIndex = 29
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'TXT_REP_TITLE
        '
        Me.TXT_REP_TITLE.EnterMoveNextControl = True
        Me.TXT_REP_TITLE.Location = New System.Drawing.Point(143, 215)
        Me.TXT_REP_TITLE.Name = "TXT_REP_TITLE"
        Me.TXT_REP_TITLE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REP_TITLE.Properties.Appearance.Options.UseFont = True
        Me.TXT_REP_TITLE.Size = New System.Drawing.Size(369, 22)
        Me.TXT_REP_TITLE.StyleController = Me.layoutMainCtrl
        Me.TXT_REP_TITLE.TabIndex = 28
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(652, 215)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(381, 22)
        Me.CMB_LAYOUT.StyleController = Me.layoutMainCtrl
        Me.CMB_LAYOUT.TabIndex = 27
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(143, 111)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Size = New System.Drawing.Size(370, 22)
        Me.CMB_COMPANY.StyleController = Me.layoutMainCtrl
        Me.CMB_COMPANY.TabIndex = 26
        '
        'CMB_SUPPLIER
        '
        Me.CMB_SUPPLIER.EnterMoveNextControl = True
        Me.CMB_SUPPLIER.Location = New System.Drawing.Point(652, 137)
        Me.CMB_SUPPLIER.Name = "CMB_SUPPLIER"
        Me.CMB_SUPPLIER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUPPLIER.Size = New System.Drawing.Size(294, 22)
        Me.CMB_SUPPLIER.StyleController = Me.layoutMainCtrl
        Me.CMB_SUPPLIER.TabIndex = 25
        '
        'TXT_DT_TO
        '
        Me.TXT_DT_TO.AllowSpinLoop = False
        Me.TXT_DT_TO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_TO.Calendar.DayNameLength = 1
        Me.TXT_DT_TO.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_TO.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_TO.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_TO.Location = New System.Drawing.Point(430, 7)
        Me.TXT_DT_TO.Name = "TXT_DT_TO"
        Me.TXT_DT_TO.Size = New System.Drawing.Size(169, 19)
        Me.TXT_DT_TO.TabIndex = 22
        Me.TXT_DT_TO.Tag = Nothing
        Me.TXT_DT_TO.Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_DT_TO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_DT_FROM
        '
        Me.TXT_DT_FROM.AllowSpinLoop = False
        Me.TXT_DT_FROM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_FROM.Calendar.DayNameLength = 1
        Me.TXT_DT_FROM.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_FROM.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_FROM.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_FROM.Location = New System.Drawing.Point(143, 7)
        Me.TXT_DT_FROM.Name = "TXT_DT_FROM"
        Me.TXT_DT_FROM.Size = New System.Drawing.Size(147, 19)
        Me.TXT_DT_FROM.TabIndex = 21
        Me.TXT_DT_FROM.Tag = Nothing
        Me.TXT_DT_FROM.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_FROM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.EmptySpaceItem1, Me.LayoutControlItem13, Me.EmptySpaceItem2, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem9, Me.LayoutControlItem8, Me.LayoutControlItem6, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem15, Me.LayoutControlItem17, Me.LayoutControlItem18, Me.LayoutControlItem16, Me.LayoutControlItem19, Me.LayoutControlItem22, Me.LayoutControlItem24, Me.LayoutControlItem27, Me.LayoutControlItem28, Me.LayoutControlItem26, Me.LayoutControlItem23, Me.LayoutControlItem7, Me.LayoutControlItem20, Me.LayoutControlItem21, Me.LayoutControlItem25, Me.LayoutControlItem29, Me.LayoutControlItem30, Me.LayoutControlItem31})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1040, 418)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.BTN_CLOSE
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(865, 381)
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
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 234)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(1030, 147)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(699, 381)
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
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 381)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(699, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_DT_FROM
        Me.LayoutControlItem1.CustomizationFormText = "Date From:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(287, 26)
        Me.LayoutControlItem1.Text = "Entry Date from:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.TXT_DT_TO
        Me.LayoutControlItem2.CustomizationFormText = "To:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(287, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(309, 26)
        Me.LayoutControlItem2.Text = "Date To:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.TXT_REP_TITLE
        Me.LayoutControlItem9.CustomizationFormText = "Title:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 208)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(509, 26)
        Me.LayoutControlItem9.Text = "Title:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem8.CustomizationFormText = "Layout:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(509, 208)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(521, 26)
        Me.LayoutControlItem8.Text = "Layout:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.CMB_COMPANY
        Me.LayoutControlItem6.CustomizationFormText = "Company:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 104)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(510, 26)
        Me.LayoutControlItem6.Text = "Company:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.CMB_CUSTOMER
        Me.LayoutControlItem3.CustomizationFormText = "Customer:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 130)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(399, 26)
        Me.LayoutControlItem3.Text = "Customer:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CHK_CUST_GRP_WISE
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(399, 130)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(110, 26)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.CMB_SUPPLIER
        Me.LayoutControlItem5.CustomizationFormText = "Supplier:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(509, 130)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(434, 26)
        Me.LayoutControlItem5.Text = "Supplier:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.CHK_SUPP_GRP_WISE
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(943, 130)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(87, 26)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.CMB_CUST_CITY
        Me.LayoutControlItem17.CustomizationFormText = "Customer City:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 156)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(509, 26)
        Me.LayoutControlItem17.Text = "Customer City:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.CMB_CUST_STATE
        Me.LayoutControlItem18.CustomizationFormText = "Customer State:"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 182)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(509, 26)
        Me.LayoutControlItem18.Text = "Customer State:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.CMB_SUPP_CITY
        Me.LayoutControlItem16.CustomizationFormText = "Supplier City:"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(509, 156)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(521, 26)
        Me.LayoutControlItem16.Text = "Supplier City:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem19.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem19.Control = Me.CMB_SUPP_STATE
        Me.LayoutControlItem19.CustomizationFormText = "Supplier State:"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(509, 182)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(521, 26)
        Me.LayoutControlItem19.Text = "Supplier State:"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem22.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem22.Control = Me.CMB_SUB_BROKER
        Me.LayoutControlItem22.CustomizationFormText = "Sub-Broker:"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(510, 104)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(520, 26)
        Me.LayoutControlItem22.Text = "Sub-Broker/Sales Man:"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem24.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem24.Control = Me.CMB_FILTER
        Me.LayoutControlItem24.CustomizationFormText = "LayoutControlItem24"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(399, 26)
        Me.LayoutControlItem24.Text = "Filter:"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem27.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem27.Control = Me.CMB_COMM_MODE
        Me.LayoutControlItem27.CustomizationFormText = "Comm. Mode:"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(399, 52)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(307, 26)
        Me.LayoutControlItem27.Text = "Comm. Mode:"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem28.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem28.Control = Me.CMB_COM_PAYMENT
        Me.LayoutControlItem28.CustomizationFormText = "Comm. while payment:"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(706, 52)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(324, 26)
        Me.LayoutControlItem28.Text = "Comm. while payment:"
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem26.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem26.Control = Me.CMB_RG_TYPE
        Me.LayoutControlItem26.CustomizationFormText = "RG Type:"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(399, 26)
        Me.LayoutControlItem26.Text = "RG Type:"
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem23.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem23.Control = Me.CMB_DD_ISSUE
        Me.LayoutControlItem23.CustomizationFormText = "DD Issue:"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(399, 78)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(307, 26)
        Me.LayoutControlItem23.Text = "DD or RG Issue:"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.TXT_VHR_FRM
        Me.LayoutControlItem7.CustomizationFormText = "Voucher from:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(257, 26)
        Me.LayoutControlItem7.Text = "Voucher from:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem20.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem20.Control = Me.TXT_VHR_TO
        Me.LayoutControlItem20.CustomizationFormText = "To:"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(257, 26)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(299, 26)
        Me.LayoutControlItem20.Text = "Voucher To:"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem21.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem21.Control = Me.TXT_TIME_FRM
        Me.LayoutControlItem21.CustomizationFormText = "Time:"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(556, 26)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(267, 26)
        Me.LayoutControlItem21.Text = "Time from:"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem25.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem25.Control = Me.TXT_TIME_TO
        Me.LayoutControlItem25.CustomizationFormText = "LayoutControlItem25"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(823, 26)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(207, 26)
        Me.LayoutControlItem25.Text = "Time To:"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.Control = Me.CHK_DDIS_DT
        Me.LayoutControlItem29.CustomizationFormText = "LayoutControlItem29"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(596, 0)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(193, 26)
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextVisible = False
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlItem30.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem30.Control = Me.CMB_PAYTYPE
        Me.LayoutControlItem30.CustomizationFormText = "Pay Type:"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(789, 0)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(241, 26)
        Me.LayoutControlItem30.Text = "Pay Type:"
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(133, 16)
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem31.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem31.Control = Me.CMB_DOCBY
        Me.LayoutControlItem31.CustomizationFormText = "Document By:"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(706, 78)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(324, 26)
        Me.LayoutControlItem31.Text = "Document By:"
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(133, 16)
        '
        'STYLECTRL
        '
        Me.STYLECTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.Appearance.Options.UseFont = True
        Me.STYLECTRL.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLECTRL.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLECTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLECTRL.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLECTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl3)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(1040, 418)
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
        Me.LayoutControl3.Size = New System.Drawing.Size(1040, 418)
        Me.LayoutControl3.TabIndex = 0
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(876, 392)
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
        Me.SASPREVIEW.Size = New System.Drawing.Size(1034, 385)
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
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1040, 418)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.SASPREVIEW
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(1038, 389)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.BTN_BACK
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(873, 389)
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
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 389)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(873, 27)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.TABCTRL)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(1048, 449)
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
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1048, 449)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.TABCTRL
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(1046, 447)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'xtraAGPaymentList
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1048, 449)
        Me.Controls.Add(Me.LayoutControl2)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraAGPaymentList.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xtraAGPaymentList"
        Me.Text = "AG Payment List"
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TABCTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutMainCtrl.ResumeLayout(False)
        CType(Me.CMB_DOCBY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PAYTYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_DDIS_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COM_PAYMENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMM_MODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_RG_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TIME_TO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TIME_FRM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DD_ISSUE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUB_BROKER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VHR_TO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VHR_FRM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPP_STATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CUST_STATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CUST_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPP_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CUST_GRP_WISE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SUPP_GRP_WISE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REP_TITLE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TABCTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents layoutMainCtrl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents STYLECTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents TXT_DT_FROM As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DT_TO As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_SUPPLIER As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_LAYOUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_REP_TITLE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl3 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SASPREVIEW As GARRETRA.Printer.GARRETRAPreviewCtrl
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_PREVIEW As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CHK_SUPP_GRP_WISE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_CUST_GRP_WISE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CMB_CUSTOMER As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_CUST_CITY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_SUPP_CITY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_SUPP_STATE As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_CUST_STATE As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_VHR_FRM As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_VHR_TO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_SUB_BROKER As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_DD_ISSUE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_FILTER As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_TIME_FRM As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_TIME_TO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_RG_TYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COMM_MODE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COM_PAYMENT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_DDIS_DT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_PAYTYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_DOCBY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
End Class
