Partial Class xtraCutting
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraCutting))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.TXT_DATE = New DevExpress.XtraEditors.DateEdit()
        Me.TXT_MARGIN_TOTL = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DHARA_TOTL = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PACK_TOTL = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PACKING = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BOX = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DHARA = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CST_INCOM_PCS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CST_MARGIN = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CST_RATE_PCS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CST_RATE_MTRS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SND_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SND_RATE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SND_PCS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_INTEREST = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRO_NAMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRO_DIS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRO_GAMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRO_RATE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_GRY_NAMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_GRY_DIS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_GRY_GAMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CST_BASIC = New DevExpress.XtraEditors.TextEdit()
        Me.FLX_TOTAL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_CST_SLE_RATE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CUT_CHRGS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRO_MTRS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_GRY_RATE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_GRY_MTRS = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_GRY_QUAL = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_WEAVER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CUT_SHRT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRODUCT = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_LOT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_CUT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DESGNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CARDNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_VHNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PARTY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BOOK = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem39 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem42 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem38 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem41 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem40 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem43 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem44 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup6 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.STYLCTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup7 = New DevExpress.XtraLayout.LayoutControlGroup()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.TXT_DATE.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MARGIN_TOTL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DHARA_TOTL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PACK_TOTL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PACKING.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BOX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DHARA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CST_INCOM_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CST_MARGIN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CST_RATE_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CST_RATE_MTRS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SND_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SND_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SND_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_INTEREST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRO_NAMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRO_DIS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRO_GAMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRO_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GRY_NAMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GRY_DIS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GRY_GAMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CST_BASIC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CST_SLE_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUT_CHRGS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRO_MTRS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GRY_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GRY_MTRS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GRY_QUAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_WEAVER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUT_SHRT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRODUCT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LOT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DESGNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CARDNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BOOK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLCTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.TXT_DATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_MARGIN_TOTL)
        Me.LayoutControl1.Controls.Add(Me.TXT_DHARA_TOTL)
        Me.LayoutControl1.Controls.Add(Me.TXT_PACK_TOTL)
        Me.LayoutControl1.Controls.Add(Me.TXT_PACKING)
        Me.LayoutControl1.Controls.Add(Me.TXT_BOX)
        Me.LayoutControl1.Controls.Add(Me.TXT_DHARA)
        Me.LayoutControl1.Controls.Add(Me.TXT_CST_INCOM_PCS)
        Me.LayoutControl1.Controls.Add(Me.TXT_CST_MARGIN)
        Me.LayoutControl1.Controls.Add(Me.TXT_CST_RATE_PCS)
        Me.LayoutControl1.Controls.Add(Me.TXT_CST_RATE_MTRS)
        Me.LayoutControl1.Controls.Add(Me.TXT_SND_AMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_SND_RATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_SND_PCS)
        Me.LayoutControl1.Controls.Add(Me.TXT_INTEREST)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRO_NAMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRO_DIS)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRO_GAMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRO_RATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_GRY_NAMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_GRY_DIS)
        Me.LayoutControl1.Controls.Add(Me.TXT_GRY_GAMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_CST_BASIC)
        Me.LayoutControl1.Controls.Add(Me.FLX_TOTAL)
        Me.LayoutControl1.Controls.Add(Me.TXT_CST_SLE_RATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_CUT_CHRGS)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRO_MTRS)
        Me.LayoutControl1.Controls.Add(Me.TXT_GRY_RATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_GRY_MTRS)
        Me.LayoutControl1.Controls.Add(Me.BTN_PRINT)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.FLX)
        Me.LayoutControl1.Controls.Add(Me.TXT_GRY_QUAL)
        Me.LayoutControl1.Controls.Add(Me.TXT_WEAVER)
        Me.LayoutControl1.Controls.Add(Me.TXT_CUT_SHRT)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRODUCT)
        Me.LayoutControl1.Controls.Add(Me.CMB_LOT)
        Me.LayoutControl1.Controls.Add(Me.TXT_CUT)
        Me.LayoutControl1.Controls.Add(Me.TXT_DESGNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_CARDNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_VHNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_PARTY)
        Me.LayoutControl1.Controls.Add(Me.TXT_BOOK)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(275, 211, 250, 350)
        Me.LayoutControl1.OptionsFocus.EnableAutoTabOrder = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1105, 504)
        Me.LayoutControl1.StyleController = Me.STYLCTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'TXT_DATE
        '
        Me.TXT_DATE.EditValue = New Date(2023, 4, 24, 19, 4, 33, 566)
        Me.TXT_DATE.EnterMoveNextControl = True
        Me.TXT_DATE.Location = New System.Drawing.Point(652, 30)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DATE.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_DATE.Size = New System.Drawing.Size(100, 24)
        Me.TXT_DATE.StyleController = Me.LayoutControl1
        Me.TXT_DATE.TabIndex = 47
        '
        'TXT_MARGIN_TOTL
        '
        Me.TXT_MARGIN_TOTL.EditValue = "0.000"
        Me.TXT_MARGIN_TOTL.EnterMoveNextControl = True
        Me.TXT_MARGIN_TOTL.Location = New System.Drawing.Point(1010, 415)
        Me.TXT_MARGIN_TOTL.Name = "TXT_MARGIN_TOTL"
        Me.TXT_MARGIN_TOTL.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_MARGIN_TOTL.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_MARGIN_TOTL.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_MARGIN_TOTL.Properties.EditFormat.FormatString = "f3"
        Me.TXT_MARGIN_TOTL.Properties.Mask.EditMask = "f2"
        Me.TXT_MARGIN_TOTL.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_MARGIN_TOTL.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_MARGIN_TOTL.Properties.ReadOnly = True
        Me.TXT_MARGIN_TOTL.Size = New System.Drawing.Size(86, 24)
        Me.TXT_MARGIN_TOTL.StyleController = Me.LayoutControl1
        Me.TXT_MARGIN_TOTL.TabIndex = 42
        Me.TXT_MARGIN_TOTL.TabStop = False
        '
        'TXT_DHARA_TOTL
        '
        Me.TXT_DHARA_TOTL.EditValue = "0.000"
        Me.TXT_DHARA_TOTL.EnterMoveNextControl = True
        Me.TXT_DHARA_TOTL.Location = New System.Drawing.Point(1010, 359)
        Me.TXT_DHARA_TOTL.Name = "TXT_DHARA_TOTL"
        Me.TXT_DHARA_TOTL.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DHARA_TOTL.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DHARA_TOTL.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_DHARA_TOTL.Properties.EditFormat.FormatString = "f3"
        Me.TXT_DHARA_TOTL.Properties.Mask.EditMask = "f2"
        Me.TXT_DHARA_TOTL.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DHARA_TOTL.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DHARA_TOTL.Properties.ReadOnly = True
        Me.TXT_DHARA_TOTL.Size = New System.Drawing.Size(86, 24)
        Me.TXT_DHARA_TOTL.StyleController = Me.LayoutControl1
        Me.TXT_DHARA_TOTL.TabIndex = 40
        Me.TXT_DHARA_TOTL.TabStop = False
        '
        'TXT_PACK_TOTL
        '
        Me.TXT_PACK_TOTL.EditValue = "0.000"
        Me.TXT_PACK_TOTL.EnterMoveNextControl = True
        Me.TXT_PACK_TOTL.Location = New System.Drawing.Point(1010, 303)
        Me.TXT_PACK_TOTL.Name = "TXT_PACK_TOTL"
        Me.TXT_PACK_TOTL.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PACK_TOTL.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PACK_TOTL.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_PACK_TOTL.Properties.EditFormat.FormatString = "f3"
        Me.TXT_PACK_TOTL.Properties.Mask.EditMask = "f2"
        Me.TXT_PACK_TOTL.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PACK_TOTL.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PACK_TOTL.Properties.ReadOnly = True
        Me.TXT_PACK_TOTL.Size = New System.Drawing.Size(86, 24)
        Me.TXT_PACK_TOTL.StyleController = Me.LayoutControl1
        Me.TXT_PACK_TOTL.TabIndex = 38
        Me.TXT_PACK_TOTL.TabStop = False
        '
        'TXT_PACKING
        '
        Me.TXT_PACKING.EditValue = "0.000"
        Me.TXT_PACKING.EnterMoveNextControl = True
        Me.TXT_PACKING.Location = New System.Drawing.Point(797, 415)
        Me.TXT_PACKING.Name = "TXT_PACKING"
        Me.TXT_PACKING.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PACKING.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PACKING.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_PACKING.Properties.EditFormat.FormatString = "f3"
        Me.TXT_PACKING.Properties.Mask.EditMask = "f2"
        Me.TXT_PACKING.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PACKING.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PACKING.Size = New System.Drawing.Size(86, 24)
        Me.TXT_PACKING.StyleController = Me.LayoutControl1
        Me.TXT_PACKING.TabIndex = 36
        '
        'TXT_BOX
        '
        Me.TXT_BOX.EditValue = "0"
        Me.TXT_BOX.EnterMoveNextControl = True
        Me.TXT_BOX.Location = New System.Drawing.Point(797, 443)
        Me.TXT_BOX.Name = "TXT_BOX"
        Me.TXT_BOX.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BOX.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BOX.Properties.DisplayFormat.FormatString = "f0"
        Me.TXT_BOX.Properties.EditFormat.FormatString = "f0"
        Me.TXT_BOX.Properties.Mask.EditMask = "f0"
        Me.TXT_BOX.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BOX.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BOX.Size = New System.Drawing.Size(86, 24)
        Me.TXT_BOX.StyleController = Me.LayoutControl1
        Me.TXT_BOX.TabIndex = 37
        '
        'TXT_DHARA
        '
        Me.TXT_DHARA.EditValue = "0.000"
        Me.TXT_DHARA.EnterMoveNextControl = True
        Me.TXT_DHARA.Location = New System.Drawing.Point(1010, 331)
        Me.TXT_DHARA.Name = "TXT_DHARA"
        Me.TXT_DHARA.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DHARA.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DHARA.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_DHARA.Properties.EditFormat.FormatString = "f3"
        Me.TXT_DHARA.Properties.Mask.EditMask = "f2"
        Me.TXT_DHARA.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DHARA.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DHARA.Size = New System.Drawing.Size(86, 24)
        Me.TXT_DHARA.StyleController = Me.LayoutControl1
        Me.TXT_DHARA.TabIndex = 39
        '
        'TXT_CST_INCOM_PCS
        '
        Me.TXT_CST_INCOM_PCS.EditValue = "0.000"
        Me.TXT_CST_INCOM_PCS.EnterMoveNextControl = True
        Me.TXT_CST_INCOM_PCS.Location = New System.Drawing.Point(1010, 443)
        Me.TXT_CST_INCOM_PCS.Name = "TXT_CST_INCOM_PCS"
        Me.TXT_CST_INCOM_PCS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CST_INCOM_PCS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CST_INCOM_PCS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CST_INCOM_PCS.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.Red
        Me.TXT_CST_INCOM_PCS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CST_INCOM_PCS.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TXT_CST_INCOM_PCS.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_CST_INCOM_PCS.Properties.EditFormat.FormatString = "f3"
        Me.TXT_CST_INCOM_PCS.Properties.Mask.EditMask = "f2"
        Me.TXT_CST_INCOM_PCS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CST_INCOM_PCS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CST_INCOM_PCS.Properties.ReadOnly = True
        Me.TXT_CST_INCOM_PCS.Size = New System.Drawing.Size(86, 26)
        Me.TXT_CST_INCOM_PCS.StyleController = Me.LayoutControl1
        Me.TXT_CST_INCOM_PCS.TabIndex = 43
        Me.TXT_CST_INCOM_PCS.TabStop = False
        '
        'TXT_CST_MARGIN
        '
        Me.TXT_CST_MARGIN.EditValue = "0.000"
        Me.TXT_CST_MARGIN.EnterMoveNextControl = True
        Me.TXT_CST_MARGIN.Location = New System.Drawing.Point(1010, 387)
        Me.TXT_CST_MARGIN.Name = "TXT_CST_MARGIN"
        Me.TXT_CST_MARGIN.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CST_MARGIN.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CST_MARGIN.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_CST_MARGIN.Properties.EditFormat.FormatString = "f3"
        Me.TXT_CST_MARGIN.Properties.Mask.EditMask = "f2"
        Me.TXT_CST_MARGIN.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CST_MARGIN.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CST_MARGIN.Size = New System.Drawing.Size(86, 24)
        Me.TXT_CST_MARGIN.StyleController = Me.LayoutControl1
        Me.TXT_CST_MARGIN.TabIndex = 41
        '
        'TXT_CST_RATE_PCS
        '
        Me.TXT_CST_RATE_PCS.EditValue = "0.000"
        Me.TXT_CST_RATE_PCS.EnterMoveNextControl = True
        Me.TXT_CST_RATE_PCS.Location = New System.Drawing.Point(797, 359)
        Me.TXT_CST_RATE_PCS.Name = "TXT_CST_RATE_PCS"
        Me.TXT_CST_RATE_PCS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CST_RATE_PCS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CST_RATE_PCS.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_CST_RATE_PCS.Properties.EditFormat.FormatString = "f3"
        Me.TXT_CST_RATE_PCS.Properties.Mask.EditMask = "f2"
        Me.TXT_CST_RATE_PCS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CST_RATE_PCS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CST_RATE_PCS.Properties.ReadOnly = True
        Me.TXT_CST_RATE_PCS.Size = New System.Drawing.Size(86, 24)
        Me.TXT_CST_RATE_PCS.StyleController = Me.LayoutControl1
        Me.TXT_CST_RATE_PCS.TabIndex = 34
        Me.TXT_CST_RATE_PCS.TabStop = False
        '
        'TXT_CST_RATE_MTRS
        '
        Me.TXT_CST_RATE_MTRS.EditValue = "0.000"
        Me.TXT_CST_RATE_MTRS.EnterMoveNextControl = True
        Me.TXT_CST_RATE_MTRS.Location = New System.Drawing.Point(797, 331)
        Me.TXT_CST_RATE_MTRS.Name = "TXT_CST_RATE_MTRS"
        Me.TXT_CST_RATE_MTRS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CST_RATE_MTRS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CST_RATE_MTRS.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_CST_RATE_MTRS.Properties.EditFormat.FormatString = "f3"
        Me.TXT_CST_RATE_MTRS.Properties.Mask.EditMask = "f2"
        Me.TXT_CST_RATE_MTRS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CST_RATE_MTRS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CST_RATE_MTRS.Properties.ReadOnly = True
        Me.TXT_CST_RATE_MTRS.Size = New System.Drawing.Size(86, 24)
        Me.TXT_CST_RATE_MTRS.StyleController = Me.LayoutControl1
        Me.TXT_CST_RATE_MTRS.TabIndex = 33
        Me.TXT_CST_RATE_MTRS.TabStop = False
        '
        'TXT_SND_AMT
        '
        Me.TXT_SND_AMT.EditValue = "0.000"
        Me.TXT_SND_AMT.EnterMoveNextControl = True
        Me.TXT_SND_AMT.Location = New System.Drawing.Point(579, 359)
        Me.TXT_SND_AMT.Name = "TXT_SND_AMT"
        Me.TXT_SND_AMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_SND_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SND_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SND_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SND_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SND_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SND_AMT.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_SND_AMT.Properties.EditFormat.FormatString = "f3"
        Me.TXT_SND_AMT.Properties.Mask.EditMask = "f2"
        Me.TXT_SND_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SND_AMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_SND_AMT.Properties.ReadOnly = True
        Me.TXT_SND_AMT.Size = New System.Drawing.Size(81, 24)
        Me.TXT_SND_AMT.StyleController = Me.LayoutControl1
        Me.TXT_SND_AMT.TabIndex = 28
        Me.TXT_SND_AMT.TabStop = False
        '
        'TXT_SND_RATE
        '
        Me.TXT_SND_RATE.EditValue = "0.000"
        Me.TXT_SND_RATE.EnterMoveNextControl = True
        Me.TXT_SND_RATE.Location = New System.Drawing.Point(579, 331)
        Me.TXT_SND_RATE.Name = "TXT_SND_RATE"
        Me.TXT_SND_RATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_RATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_SND_RATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SND_RATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SND_RATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_RATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SND_RATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_RATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SND_RATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_RATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SND_RATE.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_SND_RATE.Properties.EditFormat.FormatString = "f3"
        Me.TXT_SND_RATE.Properties.Mask.EditMask = "f2"
        Me.TXT_SND_RATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SND_RATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_SND_RATE.Size = New System.Drawing.Size(81, 24)
        Me.TXT_SND_RATE.StyleController = Me.LayoutControl1
        Me.TXT_SND_RATE.TabIndex = 27
        '
        'TXT_SND_PCS
        '
        Me.TXT_SND_PCS.EditValue = "0"
        Me.TXT_SND_PCS.EnterMoveNextControl = True
        Me.TXT_SND_PCS.Location = New System.Drawing.Point(579, 303)
        Me.TXT_SND_PCS.Name = "TXT_SND_PCS"
        Me.TXT_SND_PCS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_PCS.Properties.Appearance.Options.UseFont = True
        Me.TXT_SND_PCS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SND_PCS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SND_PCS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_PCS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SND_PCS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_PCS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SND_PCS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SND_PCS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SND_PCS.Properties.DisplayFormat.FormatString = "f0"
        Me.TXT_SND_PCS.Properties.EditFormat.FormatString = "f0"
        Me.TXT_SND_PCS.Properties.Mask.EditMask = "f0"
        Me.TXT_SND_PCS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SND_PCS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_SND_PCS.Properties.ReadOnly = True
        Me.TXT_SND_PCS.Size = New System.Drawing.Size(81, 24)
        Me.TXT_SND_PCS.StyleController = Me.LayoutControl1
        Me.TXT_SND_PCS.TabIndex = 26
        Me.TXT_SND_PCS.TabStop = False
        '
        'TXT_INTEREST
        '
        Me.TXT_INTEREST.EditValue = "0.000"
        Me.TXT_INTEREST.EnterMoveNextControl = True
        Me.TXT_INTEREST.Location = New System.Drawing.Point(579, 415)
        Me.TXT_INTEREST.Name = "TXT_INTEREST"
        Me.TXT_INTEREST.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INTEREST.Properties.Appearance.Options.UseFont = True
        Me.TXT_INTEREST.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_INTEREST.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_INTEREST.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INTEREST.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_INTEREST.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INTEREST.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_INTEREST.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INTEREST.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_INTEREST.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_INTEREST.Properties.EditFormat.FormatString = "f3"
        Me.TXT_INTEREST.Properties.Mask.EditMask = "f2"
        Me.TXT_INTEREST.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_INTEREST.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_INTEREST.Size = New System.Drawing.Size(81, 24)
        Me.TXT_INTEREST.StyleController = Me.LayoutControl1
        Me.TXT_INTEREST.TabIndex = 30
        '
        'TXT_PRO_NAMT
        '
        Me.TXT_PRO_NAMT.EditValue = "0.000"
        Me.TXT_PRO_NAMT.EnterMoveNextControl = True
        Me.TXT_PRO_NAMT.Location = New System.Drawing.Point(363, 415)
        Me.TXT_PRO_NAMT.Name = "TXT_PRO_NAMT"
        Me.TXT_PRO_NAMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_NAMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRO_NAMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PRO_NAMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PRO_NAMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_NAMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PRO_NAMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_NAMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PRO_NAMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_NAMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PRO_NAMT.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_PRO_NAMT.Properties.EditFormat.FormatString = "f3"
        Me.TXT_PRO_NAMT.Properties.Mask.EditMask = "f2"
        Me.TXT_PRO_NAMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PRO_NAMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PRO_NAMT.Properties.ReadOnly = True
        Me.TXT_PRO_NAMT.Size = New System.Drawing.Size(79, 24)
        Me.TXT_PRO_NAMT.StyleController = Me.LayoutControl1
        Me.TXT_PRO_NAMT.TabIndex = 25
        Me.TXT_PRO_NAMT.TabStop = False
        '
        'TXT_PRO_DIS
        '
        Me.TXT_PRO_DIS.EditValue = "0.000"
        Me.TXT_PRO_DIS.EnterMoveNextControl = True
        Me.TXT_PRO_DIS.Location = New System.Drawing.Point(363, 387)
        Me.TXT_PRO_DIS.Name = "TXT_PRO_DIS"
        Me.TXT_PRO_DIS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_DIS.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRO_DIS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PRO_DIS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PRO_DIS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_DIS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PRO_DIS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_DIS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PRO_DIS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_DIS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PRO_DIS.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_PRO_DIS.Properties.EditFormat.FormatString = "f3"
        Me.TXT_PRO_DIS.Properties.Mask.EditMask = "f2"
        Me.TXT_PRO_DIS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PRO_DIS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PRO_DIS.Size = New System.Drawing.Size(79, 24)
        Me.TXT_PRO_DIS.StyleController = Me.LayoutControl1
        Me.TXT_PRO_DIS.TabIndex = 24
        '
        'TXT_PRO_GAMT
        '
        Me.TXT_PRO_GAMT.EditValue = "0.000"
        Me.TXT_PRO_GAMT.EnterMoveNextControl = True
        Me.TXT_PRO_GAMT.Location = New System.Drawing.Point(363, 359)
        Me.TXT_PRO_GAMT.Name = "TXT_PRO_GAMT"
        Me.TXT_PRO_GAMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_GAMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRO_GAMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PRO_GAMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PRO_GAMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_GAMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PRO_GAMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_GAMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PRO_GAMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_GAMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PRO_GAMT.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_PRO_GAMT.Properties.EditFormat.FormatString = "f3"
        Me.TXT_PRO_GAMT.Properties.Mask.EditMask = "f2"
        Me.TXT_PRO_GAMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PRO_GAMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PRO_GAMT.Properties.ReadOnly = True
        Me.TXT_PRO_GAMT.Size = New System.Drawing.Size(79, 24)
        Me.TXT_PRO_GAMT.StyleController = Me.LayoutControl1
        Me.TXT_PRO_GAMT.TabIndex = 23
        Me.TXT_PRO_GAMT.TabStop = False
        '
        'TXT_PRO_RATE
        '
        Me.TXT_PRO_RATE.EditValue = "0.000"
        Me.TXT_PRO_RATE.EnterMoveNextControl = True
        Me.TXT_PRO_RATE.Location = New System.Drawing.Point(363, 331)
        Me.TXT_PRO_RATE.Name = "TXT_PRO_RATE"
        Me.TXT_PRO_RATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_RATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRO_RATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PRO_RATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PRO_RATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_RATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PRO_RATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_RATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PRO_RATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_RATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PRO_RATE.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_PRO_RATE.Properties.EditFormat.FormatString = "f3"
        Me.TXT_PRO_RATE.Properties.Mask.EditMask = "f2"
        Me.TXT_PRO_RATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PRO_RATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PRO_RATE.Properties.ReadOnly = True
        Me.TXT_PRO_RATE.Size = New System.Drawing.Size(79, 24)
        Me.TXT_PRO_RATE.StyleController = Me.LayoutControl1
        Me.TXT_PRO_RATE.TabIndex = 22
        Me.TXT_PRO_RATE.TabStop = False
        '
        'TXT_GRY_NAMT
        '
        Me.TXT_GRY_NAMT.EditValue = "0.000"
        Me.TXT_GRY_NAMT.EnterMoveNextControl = True
        Me.TXT_GRY_NAMT.Location = New System.Drawing.Point(132, 415)
        Me.TXT_GRY_NAMT.Name = "TXT_GRY_NAMT"
        Me.TXT_GRY_NAMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_NAMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_GRY_NAMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GRY_NAMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GRY_NAMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_NAMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GRY_NAMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_NAMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GRY_NAMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_NAMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GRY_NAMT.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_GRY_NAMT.Properties.EditFormat.FormatString = "f3"
        Me.TXT_GRY_NAMT.Properties.Mask.EditMask = "f2"
        Me.TXT_GRY_NAMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_GRY_NAMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_GRY_NAMT.Properties.ReadOnly = True
        Me.TXT_GRY_NAMT.Size = New System.Drawing.Size(94, 24)
        Me.TXT_GRY_NAMT.StyleController = Me.LayoutControl1
        Me.TXT_GRY_NAMT.TabIndex = 20
        Me.TXT_GRY_NAMT.TabStop = False
        '
        'TXT_GRY_DIS
        '
        Me.TXT_GRY_DIS.EditValue = "0.000"
        Me.TXT_GRY_DIS.EnterMoveNextControl = True
        Me.TXT_GRY_DIS.Location = New System.Drawing.Point(132, 387)
        Me.TXT_GRY_DIS.Name = "TXT_GRY_DIS"
        Me.TXT_GRY_DIS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_DIS.Properties.Appearance.Options.UseFont = True
        Me.TXT_GRY_DIS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GRY_DIS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GRY_DIS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_DIS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GRY_DIS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_DIS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GRY_DIS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_DIS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GRY_DIS.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_GRY_DIS.Properties.EditFormat.FormatString = "f3"
        Me.TXT_GRY_DIS.Properties.Mask.EditMask = "f2"
        Me.TXT_GRY_DIS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_GRY_DIS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_GRY_DIS.Size = New System.Drawing.Size(94, 24)
        Me.TXT_GRY_DIS.StyleController = Me.LayoutControl1
        Me.TXT_GRY_DIS.TabIndex = 19
        '
        'TXT_GRY_GAMT
        '
        Me.TXT_GRY_GAMT.EditValue = "0.000"
        Me.TXT_GRY_GAMT.EnterMoveNextControl = True
        Me.TXT_GRY_GAMT.Location = New System.Drawing.Point(132, 359)
        Me.TXT_GRY_GAMT.Name = "TXT_GRY_GAMT"
        Me.TXT_GRY_GAMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_GAMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_GRY_GAMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GRY_GAMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GRY_GAMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_GAMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GRY_GAMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_GAMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GRY_GAMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_GAMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GRY_GAMT.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_GRY_GAMT.Properties.EditFormat.FormatString = "f3"
        Me.TXT_GRY_GAMT.Properties.Mask.EditMask = "f2"
        Me.TXT_GRY_GAMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_GRY_GAMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_GRY_GAMT.Properties.ReadOnly = True
        Me.TXT_GRY_GAMT.Size = New System.Drawing.Size(94, 24)
        Me.TXT_GRY_GAMT.StyleController = Me.LayoutControl1
        Me.TXT_GRY_GAMT.TabIndex = 18
        Me.TXT_GRY_GAMT.TabStop = False
        '
        'TXT_CST_BASIC
        '
        Me.TXT_CST_BASIC.EditValue = "0.000"
        Me.TXT_CST_BASIC.EnterMoveNextControl = True
        Me.TXT_CST_BASIC.Location = New System.Drawing.Point(797, 303)
        Me.TXT_CST_BASIC.Name = "TXT_CST_BASIC"
        Me.TXT_CST_BASIC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CST_BASIC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CST_BASIC.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_CST_BASIC.Properties.EditFormat.FormatString = "f3"
        Me.TXT_CST_BASIC.Properties.Mask.EditMask = "f2"
        Me.TXT_CST_BASIC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CST_BASIC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CST_BASIC.Properties.ReadOnly = True
        Me.TXT_CST_BASIC.Size = New System.Drawing.Size(86, 24)
        Me.TXT_CST_BASIC.StyleController = Me.LayoutControl1
        Me.TXT_CST_BASIC.TabIndex = 31
        Me.TXT_CST_BASIC.TabStop = False
        '
        'FLX_TOTAL
        '
        Me.FLX_TOTAL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_TOTAL.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_TOTAL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_TOTAL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_TOTAL.Location = New System.Drawing.Point(4, 248)
        Me.FLX_TOTAL.Name = "FLX_TOTAL"
        Me.FLX_TOTAL.Rows.DefaultSize = 22
        Me.FLX_TOTAL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.FLX_TOTAL.ShowCellLabels = True
        Me.FLX_TOTAL.ShowCursor = True
        Me.FLX_TOTAL.Size = New System.Drawing.Size(1097, 25)
        Me.FLX_TOTAL.StyleInfo = resources.GetString("FLX_TOTAL.StyleInfo")
        Me.FLX_TOTAL.TabIndex = 15
        Me.FLX_TOTAL.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'TXT_CST_SLE_RATE
        '
        Me.TXT_CST_SLE_RATE.EditValue = "0.000"
        Me.TXT_CST_SLE_RATE.EnterMoveNextControl = True
        Me.TXT_CST_SLE_RATE.Location = New System.Drawing.Point(797, 387)
        Me.TXT_CST_SLE_RATE.Name = "TXT_CST_SLE_RATE"
        Me.TXT_CST_SLE_RATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CST_SLE_RATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CST_SLE_RATE.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_CST_SLE_RATE.Properties.EditFormat.FormatString = "f3"
        Me.TXT_CST_SLE_RATE.Properties.Mask.EditMask = "f2"
        Me.TXT_CST_SLE_RATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CST_SLE_RATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CST_SLE_RATE.Properties.ReadOnly = True
        Me.TXT_CST_SLE_RATE.Size = New System.Drawing.Size(86, 24)
        Me.TXT_CST_SLE_RATE.StyleController = Me.LayoutControl1
        Me.TXT_CST_SLE_RATE.TabIndex = 35
        Me.TXT_CST_SLE_RATE.TabStop = False
        '
        'TXT_CUT_CHRGS
        '
        Me.TXT_CUT_CHRGS.EditValue = "0.000"
        Me.TXT_CUT_CHRGS.EnterMoveNextControl = True
        Me.TXT_CUT_CHRGS.Location = New System.Drawing.Point(579, 387)
        Me.TXT_CUT_CHRGS.Name = "TXT_CUT_CHRGS"
        Me.TXT_CUT_CHRGS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CUT_CHRGS.Properties.Appearance.Options.UseFont = True
        Me.TXT_CUT_CHRGS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CUT_CHRGS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CUT_CHRGS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CUT_CHRGS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CUT_CHRGS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CUT_CHRGS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CUT_CHRGS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CUT_CHRGS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CUT_CHRGS.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_CUT_CHRGS.Properties.EditFormat.FormatString = "f3"
        Me.TXT_CUT_CHRGS.Properties.Mask.EditMask = "f2"
        Me.TXT_CUT_CHRGS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CUT_CHRGS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CUT_CHRGS.Size = New System.Drawing.Size(81, 24)
        Me.TXT_CUT_CHRGS.StyleController = Me.LayoutControl1
        Me.TXT_CUT_CHRGS.TabIndex = 29
        '
        'TXT_PRO_MTRS
        '
        Me.TXT_PRO_MTRS.EditValue = "0.000"
        Me.TXT_PRO_MTRS.EnterMoveNextControl = True
        Me.TXT_PRO_MTRS.Location = New System.Drawing.Point(363, 303)
        Me.TXT_PRO_MTRS.Name = "TXT_PRO_MTRS"
        Me.TXT_PRO_MTRS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_MTRS.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRO_MTRS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PRO_MTRS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PRO_MTRS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_MTRS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PRO_MTRS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_MTRS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PRO_MTRS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRO_MTRS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PRO_MTRS.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_PRO_MTRS.Properties.EditFormat.FormatString = "f3"
        Me.TXT_PRO_MTRS.Properties.Mask.EditMask = "f2"
        Me.TXT_PRO_MTRS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PRO_MTRS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PRO_MTRS.Properties.ReadOnly = True
        Me.TXT_PRO_MTRS.Size = New System.Drawing.Size(79, 24)
        Me.TXT_PRO_MTRS.StyleController = Me.LayoutControl1
        Me.TXT_PRO_MTRS.TabIndex = 21
        Me.TXT_PRO_MTRS.TabStop = False
        '
        'TXT_GRY_RATE
        '
        Me.TXT_GRY_RATE.EditValue = "0.000"
        Me.TXT_GRY_RATE.EnterMoveNextControl = True
        Me.TXT_GRY_RATE.Location = New System.Drawing.Point(132, 331)
        Me.TXT_GRY_RATE.Name = "TXT_GRY_RATE"
        Me.TXT_GRY_RATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_RATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_GRY_RATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GRY_RATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GRY_RATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_RATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GRY_RATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_RATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GRY_RATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_RATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GRY_RATE.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_GRY_RATE.Properties.EditFormat.FormatString = "f3"
        Me.TXT_GRY_RATE.Properties.Mask.EditMask = "f2"
        Me.TXT_GRY_RATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_GRY_RATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_GRY_RATE.Size = New System.Drawing.Size(94, 24)
        Me.TXT_GRY_RATE.StyleController = Me.LayoutControl1
        Me.TXT_GRY_RATE.TabIndex = 17
        '
        'TXT_GRY_MTRS
        '
        Me.TXT_GRY_MTRS.EditValue = "0.000"
        Me.TXT_GRY_MTRS.EnterMoveNextControl = True
        Me.TXT_GRY_MTRS.Location = New System.Drawing.Point(132, 303)
        Me.TXT_GRY_MTRS.Name = "TXT_GRY_MTRS"
        Me.TXT_GRY_MTRS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_MTRS.Properties.Appearance.Options.UseFont = True
        Me.TXT_GRY_MTRS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GRY_MTRS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GRY_MTRS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_MTRS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GRY_MTRS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_MTRS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GRY_MTRS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GRY_MTRS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GRY_MTRS.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_GRY_MTRS.Properties.EditFormat.FormatString = "f3"
        Me.TXT_GRY_MTRS.Properties.Mask.EditMask = "f2"
        Me.TXT_GRY_MTRS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_GRY_MTRS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_GRY_MTRS.Properties.ReadOnly = True
        Me.TXT_GRY_MTRS.Size = New System.Drawing.Size(94, 24)
        Me.TXT_GRY_MTRS.StyleController = Me.LayoutControl1
        Me.TXT_GRY_MTRS.TabIndex = 16
        Me.TXT_GRY_MTRS.TabStop = False
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearanceDisabled.Options.UseFont = True
        Me.BTN_PRINT.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearanceHovered.Options.UseFont = True
        Me.BTN_PRINT.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearancePressed.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(857, 478)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_PRINT.Size = New System.Drawing.Size(119, 22)
        Me.BTN_PRINT.StyleController = Me.LayoutControl1
        Me.BTN_PRINT.TabIndex = 45
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_SAVE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearanceHovered.Options.UseFont = True
        Me.BTN_SAVE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearancePressed.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(731, 478)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SAVE.Size = New System.Drawing.Size(122, 22)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 44
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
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
        Me.BTN_CLOSE.Location = New System.Drawing.Point(980, 478)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(121, 22)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 46
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'FLX
        '
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(4, 147)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.ShowCellLabels = True
        Me.FLX.ShowCursor = True
        Me.FLX.Size = New System.Drawing.Size(1097, 97)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 14
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'TXT_GRY_QUAL
        '
        Me.TXT_GRY_QUAL.EnterMoveNextControl = True
        Me.TXT_GRY_QUAL.Location = New System.Drawing.Point(420, 114)
        Me.TXT_GRY_QUAL.Name = "TXT_GRY_QUAL"
        Me.TXT_GRY_QUAL.Properties.ReadOnly = True
        Me.TXT_GRY_QUAL.Size = New System.Drawing.Size(332, 24)
        Me.TXT_GRY_QUAL.StyleController = Me.LayoutControl1
        Me.TXT_GRY_QUAL.TabIndex = 13
        Me.TXT_GRY_QUAL.TabStop = False
        Me.TXT_GRY_QUAL.Tag = "0"
        '
        'TXT_WEAVER
        '
        Me.TXT_WEAVER.EnterMoveNextControl = True
        Me.TXT_WEAVER.Location = New System.Drawing.Point(88, 114)
        Me.TXT_WEAVER.Name = "TXT_WEAVER"
        Me.TXT_WEAVER.Properties.ReadOnly = True
        Me.TXT_WEAVER.Size = New System.Drawing.Size(249, 24)
        Me.TXT_WEAVER.StyleController = Me.LayoutControl1
        Me.TXT_WEAVER.TabIndex = 12
        Me.TXT_WEAVER.TabStop = False
        Me.TXT_WEAVER.Tag = "0"
        '
        'TXT_CUT_SHRT
        '
        Me.TXT_CUT_SHRT.EditValue = "0.000"
        Me.TXT_CUT_SHRT.EnterMoveNextControl = True
        Me.TXT_CUT_SHRT.Location = New System.Drawing.Point(652, 86)
        Me.TXT_CUT_SHRT.Name = "TXT_CUT_SHRT"
        Me.TXT_CUT_SHRT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CUT_SHRT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CUT_SHRT.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_CUT_SHRT.Properties.EditFormat.FormatString = "f3"
        Me.TXT_CUT_SHRT.Properties.Mask.EditMask = "f2"
        Me.TXT_CUT_SHRT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CUT_SHRT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CUT_SHRT.Size = New System.Drawing.Size(100, 24)
        Me.TXT_CUT_SHRT.StyleController = Me.LayoutControl1
        Me.TXT_CUT_SHRT.TabIndex = 11
        '
        'TXT_PRODUCT
        '
        Me.TXT_PRODUCT.Location = New System.Drawing.Point(652, 58)
        Me.TXT_PRODUCT.Name = "TXT_PRODUCT"
        Me.TXT_PRODUCT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PRODUCT.Size = New System.Drawing.Size(444, 24)
        Me.TXT_PRODUCT.StyleController = Me.LayoutControl1
        Me.TXT_PRODUCT.TabIndex = 6
        Me.TXT_PRODUCT.Tag = "0"
        '
        'CMB_LOT
        '
        Me.CMB_LOT.Location = New System.Drawing.Point(88, 86)
        Me.CMB_LOT.Name = "CMB_LOT"
        Me.CMB_LOT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LOT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LOT.Size = New System.Drawing.Size(249, 24)
        Me.CMB_LOT.StyleController = Me.LayoutControl1
        Me.CMB_LOT.TabIndex = 7
        Me.CMB_LOT.Tag = "0"
        '
        'TXT_CUT
        '
        Me.TXT_CUT.EditValue = "0.000"
        Me.TXT_CUT.EnterMoveNextControl = True
        Me.TXT_CUT.Location = New System.Drawing.Point(420, 86)
        Me.TXT_CUT.Name = "TXT_CUT"
        Me.TXT_CUT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CUT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CUT.Properties.DisplayFormat.FormatString = "f3"
        Me.TXT_CUT.Properties.EditFormat.FormatString = "f3"
        Me.TXT_CUT.Properties.Mask.EditMask = "f2"
        Me.TXT_CUT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CUT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CUT.Size = New System.Drawing.Size(149, 24)
        Me.TXT_CUT.StyleController = Me.LayoutControl1
        Me.TXT_CUT.TabIndex = 8
        '
        'TXT_DESGNO
        '
        Me.TXT_DESGNO.EnterMoveNextControl = True
        Me.TXT_DESGNO.Location = New System.Drawing.Point(420, 58)
        Me.TXT_DESGNO.Name = "TXT_DESGNO"
        Me.TXT_DESGNO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DESGNO.Properties.MaxLength = 40
        Me.TXT_DESGNO.Size = New System.Drawing.Size(149, 24)
        Me.TXT_DESGNO.StyleController = Me.LayoutControl1
        Me.TXT_DESGNO.TabIndex = 5
        '
        'TXT_CARDNO
        '
        Me.TXT_CARDNO.EnterMoveNextControl = True
        Me.TXT_CARDNO.Location = New System.Drawing.Point(835, 30)
        Me.TXT_CARDNO.Name = "TXT_CARDNO"
        Me.TXT_CARDNO.Size = New System.Drawing.Size(261, 24)
        Me.TXT_CARDNO.StyleController = Me.LayoutControl1
        Me.TXT_CARDNO.TabIndex = 3
        '
        'TXT_VHNO
        '
        Me.TXT_VHNO.EnterMoveNextControl = True
        Me.TXT_VHNO.Location = New System.Drawing.Point(420, 30)
        Me.TXT_VHNO.Name = "TXT_VHNO"
        Me.TXT_VHNO.Properties.Mask.EditMask = "f0"
        Me.TXT_VHNO.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_VHNO.Size = New System.Drawing.Size(149, 24)
        Me.TXT_VHNO.StyleController = Me.LayoutControl1
        Me.TXT_VHNO.TabIndex = 1
        Me.TXT_VHNO.TabStop = False
        Me.TXT_VHNO.Tag = "0"
        '
        'TXT_PARTY
        '
        Me.TXT_PARTY.Location = New System.Drawing.Point(88, 58)
        Me.TXT_PARTY.Name = "TXT_PARTY"
        Me.TXT_PARTY.Size = New System.Drawing.Size(249, 24)
        Me.TXT_PARTY.StyleController = Me.LayoutControl1
        Me.TXT_PARTY.TabIndex = 4
        Me.TXT_PARTY.Tag = "0"
        '
        'TXT_BOOK
        '
        Me.TXT_BOOK.Location = New System.Drawing.Point(88, 30)
        Me.TXT_BOOK.Name = "TXT_BOOK"
        Me.TXT_BOOK.Properties.ReadOnly = True
        Me.TXT_BOOK.Size = New System.Drawing.Size(249, 24)
        Me.TXT_BOOK.StyleController = Me.LayoutControl1
        Me.TXT_BOOK.TabIndex = 0
        Me.TXT_BOOK.TabStop = False
        Me.TXT_BOOK.Tag = "0"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "Root"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem15, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem20, Me.LayoutControlItem16, Me.LayoutControlGroup3, Me.LayoutControlGroup2, Me.LayoutControlGroup4, Me.LayoutControlGroup5, Me.LayoutControlGroup6, Me.EmptySpaceItem3})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1105, 504)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.FLX
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 143)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(1101, 101)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.BTN_CLOSE
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(976, 474)
        Me.LayoutControlItem18.MaxSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.BTN_SAVE
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(727, 474)
        Me.LayoutControlItem19.MaxSize = New System.Drawing.Size(126, 26)
        Me.LayoutControlItem19.MinSize = New System.Drawing.Size(126, 26)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(126, 26)
        Me.LayoutControlItem19.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.BTN_PRINT
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(853, 474)
        Me.LayoutControlItem20.MaxSize = New System.Drawing.Size(123, 26)
        Me.LayoutControlItem20.MinSize = New System.Drawing.Size(123, 26)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(123, 26)
        Me.LayoutControlItem20.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.FLX_TOTAL
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 244)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(0, 29)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(104, 29)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(1101, 29)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup3.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup3.CustomizationFormText = "E"
        Me.LayoutControlGroup3.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem2, Me.LayoutControlItem7, Me.LayoutControlItem10, Me.LayoutControlItem9, Me.LayoutControlItem8, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.EmptySpaceItem1, Me.EmptySpaceItem4, Me.LayoutControlItem11, Me.LayoutControlItem6})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.CustomSize
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1101, 143)
        Me.LayoutControlGroup3.Text = "Cutting data"
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_BOOK
        Me.LayoutControlItem1.CustomizationFormText = "Book:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(332, 28)
        Me.LayoutControlItem1.Text = "Book:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.TXT_VHNO
        Me.LayoutControlItem4.CustomizationFormText = "Voucher:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(332, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(232, 28)
        Me.LayoutControlItem4.Text = "Voucher:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.TXT_CARDNO
        Me.LayoutControlItem5.CustomizationFormText = "Card No.:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(747, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(344, 28)
        Me.LayoutControlItem5.Text = "Card No.:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.TXT_PARTY
        Me.LayoutControlItem2.CustomizationFormText = "Party:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(332, 28)
        Me.LayoutControlItem2.Text = "Party:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.TXT_DESGNO
        Me.LayoutControlItem7.CustomizationFormText = "Design:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(332, 28)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(232, 28)
        Me.LayoutControlItem7.Text = "Design:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.TXT_PRODUCT
        Me.LayoutControlItem10.CustomizationFormText = "Product:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(564, 28)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(527, 28)
        Me.LayoutControlItem10.Text = "Screen:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.CMB_LOT
        Me.LayoutControlItem9.CustomizationFormText = "LOT:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(332, 28)
        Me.LayoutControlItem9.Text = "LOT:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.TXT_CUT
        Me.LayoutControlItem8.CustomizationFormText = "Cut:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(332, 56)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(232, 28)
        Me.LayoutControlItem8.Text = "Cut:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem13.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem13.Control = Me.TXT_WEAVER
        Me.LayoutControlItem13.CustomizationFormText = "Weaver:"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(332, 28)
        Me.LayoutControlItem13.Text = "Weaver:"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem14.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem14.Control = Me.TXT_GRY_QUAL
        Me.LayoutControlItem14.CustomizationFormText = "Quality:"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(332, 84)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(415, 28)
        Me.LayoutControlItem14.Text = "Quality:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(76, 17)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(747, 84)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(344, 28)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.CustomizationFormText = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(747, 56)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(344, 28)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.TXT_CUT_SHRT
        Me.LayoutControlItem11.CustomizationFormText = "Pack:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(564, 56)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(183, 28)
        Me.LayoutControlItem11.Text = "Cut Short %:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.TXT_DATE
        Me.LayoutControlItem6.Location = New System.Drawing.Point(564, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(183, 28)
        Me.LayoutControlItem6.Text = "Date:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(76, 17)
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup2.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup2.CustomizationFormText = "Costing"
        Me.LayoutControlGroup2.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem28, Me.LayoutControlItem27, Me.LayoutControlItem37, Me.LayoutControlItem39, Me.LayoutControlItem42, Me.LayoutControlItem29, Me.LayoutControlItem38, Me.LayoutControlItem41, Me.LayoutControlItem3, Me.LayoutControlItem40, Me.LayoutControlItem43, Me.LayoutControlItem44})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(665, 273)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(436, 201)
        Me.LayoutControlGroup2.Text = "Costing"
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem28.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem28.Control = Me.TXT_CST_SLE_RATE
        Me.LayoutControlItem28.CustomizationFormText = "LayoutControlItem28"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem28.Text = "Sale rate/pieces:"
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem27.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem27.Control = Me.TXT_CST_RATE_MTRS
        Me.LayoutControlItem27.CustomizationFormText = "Cost Rate/Mtrs.:"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem27.Text = "Cost rate/meter:"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem37
        '
        Me.LayoutControlItem37.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem37.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem37.Control = Me.TXT_CST_RATE_PCS
        Me.LayoutControlItem37.CustomizationFormText = "Cost Rate/Pcs:"
        Me.LayoutControlItem37.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem37.Text = "Cost rate/pieces:"
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem39
        '
        Me.LayoutControlItem39.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem39.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem39.Control = Me.TXT_PACKING
        Me.LayoutControlItem39.CustomizationFormText = "Packing Charges:"
        Me.LayoutControlItem39.Location = New System.Drawing.Point(0, 112)
        Me.LayoutControlItem39.Name = "LayoutControlItem39"
        Me.LayoutControlItem39.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem39.Text = "Packing charges:"
        Me.LayoutControlItem39.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem42
        '
        Me.LayoutControlItem42.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem42.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem42.Control = Me.TXT_BOX
        Me.LayoutControlItem42.CustomizationFormText = "Box/Others:"
        Me.LayoutControlItem42.Location = New System.Drawing.Point(0, 140)
        Me.LayoutControlItem42.Name = "LayoutControlItem42"
        Me.LayoutControlItem42.Size = New System.Drawing.Size(213, 30)
        Me.LayoutControlItem42.Text = "Box/others:"
        Me.LayoutControlItem42.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem29.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem29.Control = Me.TXT_CST_BASIC
        Me.LayoutControlItem29.CustomizationFormText = "Basic Cost:"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem29.Text = "Basic cost:"
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem38
        '
        Me.LayoutControlItem38.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem38.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem38.Control = Me.TXT_CST_MARGIN
        Me.LayoutControlItem38.CustomizationFormText = "Margin %:"
        Me.LayoutControlItem38.Location = New System.Drawing.Point(213, 84)
        Me.LayoutControlItem38.Name = "LayoutControlItem38"
        Me.LayoutControlItem38.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem38.Text = "Margin (%):"
        Me.LayoutControlItem38.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem41
        '
        Me.LayoutControlItem41.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem41.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem41.Control = Me.TXT_DHARA
        Me.LayoutControlItem41.CustomizationFormText = "Dhara [%]:"
        Me.LayoutControlItem41.Location = New System.Drawing.Point(213, 28)
        Me.LayoutControlItem41.Name = "LayoutControlItem41"
        Me.LayoutControlItem41.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem41.Text = "Dhara (%):"
        Me.LayoutControlItem41.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.TXT_CST_INCOM_PCS
        Me.LayoutControlItem3.CustomizationFormText = "Net Income/Pcs:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(213, 140)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(213, 30)
        Me.LayoutControlItem3.Text = "Net income/pieces.:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem40
        '
        Me.LayoutControlItem40.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem40.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem40.Control = Me.TXT_PACK_TOTL
        Me.LayoutControlItem40.CustomizationFormText = "Rate with Packing:"
        Me.LayoutControlItem40.Location = New System.Drawing.Point(213, 0)
        Me.LayoutControlItem40.Name = "LayoutControlItem40"
        Me.LayoutControlItem40.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem40.Text = "Rate with packing:"
        Me.LayoutControlItem40.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem43
        '
        Me.LayoutControlItem43.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem43.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem43.Control = Me.TXT_DHARA_TOTL
        Me.LayoutControlItem43.CustomizationFormText = "Rate with Dhara:"
        Me.LayoutControlItem43.Location = New System.Drawing.Point(213, 56)
        Me.LayoutControlItem43.Name = "LayoutControlItem43"
        Me.LayoutControlItem43.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem43.Text = "Rate with dhara:"
        Me.LayoutControlItem43.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem44
        '
        Me.LayoutControlItem44.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem44.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem44.Control = Me.TXT_MARGIN_TOTL
        Me.LayoutControlItem44.CustomizationFormText = "Rate with Margin:"
        Me.LayoutControlItem44.Location = New System.Drawing.Point(213, 112)
        Me.LayoutControlItem44.Name = "LayoutControlItem44"
        Me.LayoutControlItem44.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem44.Text = "Rate with margin:"
        Me.LayoutControlItem44.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup4.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup4.CustomizationFormText = "Grey"
        Me.LayoutControlGroup4.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem21, Me.LayoutControlItem22, Me.LayoutControlItem17, Me.LayoutControlItem30, Me.LayoutControlItem31})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 273)
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(231, 201)
        Me.LayoutControlGroup4.Text = "Grey"
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem21.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem21.Control = Me.TXT_GRY_MTRS
        Me.LayoutControlItem21.CustomizationFormText = "Grey Amount:"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(221, 28)
        Me.LayoutControlItem21.Text = "Meter:"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem22.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem22.Control = Me.TXT_GRY_RATE
        Me.LayoutControlItem22.CustomizationFormText = "Grey Discount:"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(221, 28)
        Me.LayoutControlItem22.Text = "Rate:"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.TXT_GRY_GAMT
        Me.LayoutControlItem17.CustomizationFormText = "Gross Amt.:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(221, 28)
        Me.LayoutControlItem17.Text = "Gross amount:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem30.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem30.Control = Me.TXT_GRY_DIS
        Me.LayoutControlItem30.CustomizationFormText = "Discount:"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(221, 28)
        Me.LayoutControlItem30.Text = "Discount:"
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem31.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem31.Control = Me.TXT_GRY_NAMT
        Me.LayoutControlItem31.CustomizationFormText = "Net Amount:"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(0, 112)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(221, 58)
        Me.LayoutControlItem31.Text = "Net amount:"
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup5.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup5.CustomizationFormText = "Process"
        Me.LayoutControlGroup5.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem23, Me.LayoutControlItem12, Me.LayoutControlItem24, Me.LayoutControlItem25, Me.LayoutControlItem32})
        Me.LayoutControlGroup5.Location = New System.Drawing.Point(231, 273)
        Me.LayoutControlGroup5.Name = "LayoutControlGroup5"
        Me.LayoutControlGroup5.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup5.Size = New System.Drawing.Size(216, 201)
        Me.LayoutControlGroup5.Text = "Process"
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem23.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem23.Control = Me.TXT_PRO_MTRS
        Me.LayoutControlItem23.CustomizationFormText = "Finish Amount:"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(206, 28)
        Me.LayoutControlItem23.Text = "Meter:"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.TXT_PRO_RATE
        Me.LayoutControlItem12.CustomizationFormText = "Rate:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(206, 28)
        Me.LayoutControlItem12.Text = "Rate:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem24.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem24.Control = Me.TXT_PRO_GAMT
        Me.LayoutControlItem24.CustomizationFormText = "Gross Amt.:"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(206, 28)
        Me.LayoutControlItem24.Text = "Gross amount:"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem25.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem25.Control = Me.TXT_PRO_DIS
        Me.LayoutControlItem25.CustomizationFormText = "Discount:"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(206, 28)
        Me.LayoutControlItem25.Text = "Discount:"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem32.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem32.Control = Me.TXT_PRO_NAMT
        Me.LayoutControlItem32.CustomizationFormText = "Net Amount:"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(0, 112)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(206, 58)
        Me.LayoutControlItem32.Text = "Net amount:"
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlGroup6
        '
        Me.LayoutControlGroup6.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup6.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup6.CustomizationFormText = "LayoutControlGroup6"
        Me.LayoutControlGroup6.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroup6.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem26, Me.LayoutControlItem33, Me.LayoutControlItem34, Me.LayoutControlItem35, Me.LayoutControlItem36})
        Me.LayoutControlGroup6.Location = New System.Drawing.Point(447, 273)
        Me.LayoutControlGroup6.Name = "LayoutControlGroup6"
        Me.LayoutControlGroup6.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup6.Size = New System.Drawing.Size(218, 201)
        Me.LayoutControlGroup6.Text = "Second/Others"
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem26.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem26.Control = Me.TXT_CUT_CHRGS
        Me.LayoutControlItem26.CustomizationFormText = "Cutting Chargs:"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(208, 28)
        Me.LayoutControlItem26.Text = "Cutting charges (+):"
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem33.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem33.Control = Me.TXT_INTEREST
        Me.LayoutControlItem33.CustomizationFormText = "Interest/Others (+):"
        Me.LayoutControlItem33.Location = New System.Drawing.Point(0, 112)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(208, 58)
        Me.LayoutControlItem33.Text = "Interest/others (+):"
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem34.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem34.Control = Me.TXT_SND_PCS
        Me.LayoutControlItem34.CustomizationFormText = "Second:"
        Me.LayoutControlItem34.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(208, 28)
        Me.LayoutControlItem34.Text = "Second pieces:"
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem35.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem35.Control = Me.TXT_SND_RATE
        Me.LayoutControlItem35.CustomizationFormText = "Second Rate:"
        Me.LayoutControlItem35.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(208, 28)
        Me.LayoutControlItem35.Text = "Second rate:"
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(120, 17)
        '
        'LayoutControlItem36
        '
        Me.LayoutControlItem36.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem36.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem36.Control = Me.TXT_SND_AMT
        Me.LayoutControlItem36.CustomizationFormText = "Amount (-):"
        Me.LayoutControlItem36.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(208, 28)
        Me.LayoutControlItem36.Text = "Amount (-):"
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(120, 17)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 474)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(727, 26)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'STYLCTRL
        '
        Me.STYLCTRL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLCTRL.Appearance.Options.UseFont = True
        Me.STYLCTRL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLCTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLCTRL.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLCTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLCTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLCTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLCTRL.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLCTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLCTRL.AppearanceReadOnly.BackColor = System.Drawing.Color.WhiteSmoke
        Me.STYLCTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLCTRL.AppearanceReadOnly.ForeColor = System.Drawing.Color.Black
        Me.STYLCTRL.AppearanceReadOnly.Options.UseBackColor = True
        Me.STYLCTRL.AppearanceReadOnly.Options.UseFont = True
        Me.STYLCTRL.AppearanceReadOnly.Options.UseForeColor = True
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TAB_CTRL.Size = New System.Drawing.Size(1107, 529)
        Me.TAB_CTRL.TabIndex = 1
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.LayoutControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(1105, 504)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl2)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(1105, 504)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup7
        Me.LayoutControl2.Size = New System.Drawing.Size(1105, 504)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'LayoutControlGroup7
        '
        Me.LayoutControlGroup7.CustomizationFormText = "LayoutControlGroup7"
        Me.LayoutControlGroup7.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup7.GroupBordersVisible = False
        Me.LayoutControlGroup7.Name = "LayoutControlGroup7"
        Me.LayoutControlGroup7.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup7.Size = New System.Drawing.Size(1105, 504)
        Me.LayoutControlGroup7.TextVisible = False
        '
        'xtraCutting
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1107, 529)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraCutting.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "xtraCutting"
        Me.ShowInTaskbar = False
        Me.Text = "xtraCutting"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.TXT_DATE.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MARGIN_TOTL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DHARA_TOTL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PACK_TOTL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PACKING.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BOX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DHARA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CST_INCOM_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CST_MARGIN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CST_RATE_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CST_RATE_MTRS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SND_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SND_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SND_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_INTEREST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRO_NAMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRO_DIS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRO_GAMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRO_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GRY_NAMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GRY_DIS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GRY_GAMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CST_BASIC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CST_SLE_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUT_CHRGS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRO_MTRS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GRY_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GRY_MTRS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GRY_QUAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_WEAVER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUT_SHRT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRODUCT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LOT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DESGNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CARDNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BOOK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLCTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
