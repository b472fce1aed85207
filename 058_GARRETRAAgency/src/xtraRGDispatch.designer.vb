Partial Class xtraRGDispatch
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraRGDispatch))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CHK_PAID_RG = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_TITLE = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_DEL = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_DLR_TRANPORT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_DLR_BNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DLR_LRDT = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_DLR_LRNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRL_LRDT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRL_REMARK = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_REMARK = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_WOFF_EXP = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_RG_RECD_PARTY = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_EXTA_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_EXP_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_RG_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PCS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BAL_RGP = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BAL_PCS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRL_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRL_PCS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRL_ITEMS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRL_BNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRL_TRANSPRT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRL_LRNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_RG_VHER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_VOUCHER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SUPPLIER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CUSTOMER = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleLabelItem1 = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleLabelItem2 = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator2 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem38 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem39 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleLabelItem3 = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.SimpleSeparator3 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLECTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.TABCTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PAID_RG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TITLE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DLR_TRANPORT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DLR_BNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DLR_LRDT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DLR_LRNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRL_LRDT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRL_REMARK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REMARK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_WOFF_EXP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_RG_RECD_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EXTA_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EXP_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RG_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BAL_RGP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BAL_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRL_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRL_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRL_ITEMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRL_BNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRL_TRANSPRT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRL_LRNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RG_VHER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VOUCHER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLECTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TABCTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.FLX)
        Me.LayoutControl1.Controls.Add(Me.CHK_PAID_RG)
        Me.LayoutControl1.Controls.Add(Me.TXT_TITLE)
        Me.LayoutControl1.Controls.Add(Me.BTN_PREVIEW)
        Me.LayoutControl1.Controls.Add(Me.CMB_LAYOUT)
        Me.LayoutControl1.Controls.Add(Me.BTN_DEL)
        Me.LayoutControl1.Controls.Add(Me.CMB_DLR_TRANPORT)
        Me.LayoutControl1.Controls.Add(Me.TXT_DLR_BNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_DLR_LRDT)
        Me.LayoutControl1.Controls.Add(Me.TXT_DLR_LRNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRL_LRDT)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRL_REMARK)
        Me.LayoutControl1.Controls.Add(Me.BTN_PRINT)
        Me.LayoutControl1.Controls.Add(Me.TXT_REMARK)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.CHK_WOFF_EXP)
        Me.LayoutControl1.Controls.Add(Me.CHK_RG_RECD_PARTY)
        Me.LayoutControl1.Controls.Add(Me.TXT_EXTA_AMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_EXP_AMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_RG_AMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_PCS)
        Me.LayoutControl1.Controls.Add(Me.TXT_BAL_RGP)
        Me.LayoutControl1.Controls.Add(Me.TXT_BAL_PCS)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRL_AMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRL_PCS)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRL_ITEMS)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRL_BNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRL_TRANSPRT)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRL_LRNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_RG_VHER)
        Me.LayoutControl1.Controls.Add(Me.TXT_DATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_VOUCHER)
        Me.LayoutControl1.Controls.Add(Me.TXT_SUPPLIER)
        Me.LayoutControl1.Controls.Add(Me.TXT_CUSTOMER)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(457, 189, 250, 350))
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(909, 513)
        Me.LayoutControl1.StyleController = Me.STYLECTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'FLX
        '
        Me.FLX.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "5,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(6, 419)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.Count = 1
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.FLX.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.FLX.ShowCellLabels = True
        Me.FLX.ShowCursor = True
        Me.FLX.ShowErrors = True
        Me.FLX.Size = New System.Drawing.Size(897, 61)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 9
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'CHK_PAID_RG
        '
        Me.CHK_PAID_RG.EnterMoveNextControl = True
        Me.CHK_PAID_RG.Location = New System.Drawing.Point(452, 378)
        Me.CHK_PAID_RG.Name = "CHK_PAID_RG"
        Me.CHK_PAID_RG.Properties.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.CHK_PAID_RG.Properties.Appearance.Options.UseForeColor = True
        Me.CHK_PAID_RG.Properties.Caption = "Pai&d Return Goods"
        Me.CHK_PAID_RG.Size = New System.Drawing.Size(451, 20)
        Me.CHK_PAID_RG.StyleController = Me.LayoutControl1
        Me.CHK_PAID_RG.TabIndex = 27
        Me.CHK_PAID_RG.TabStop = False
        '
        'TXT_TITLE
        '
        Me.TXT_TITLE.EnterMoveNextControl = True
        Me.TXT_TITLE.Location = New System.Drawing.Point(119, 110)
        Me.TXT_TITLE.Name = "TXT_TITLE"
        Me.TXT_TITLE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_TITLE.Properties.MaxLength = 60
        Me.TXT_TITLE.Size = New System.Drawing.Size(333, 22)
        Me.TXT_TITLE.StyleController = Me.LayoutControl1
        Me.TXT_TITLE.TabIndex = 6
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(547, 484)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(114, 23)
        Me.BTN_PREVIEW.StyleController = Me.LayoutControl1
        Me.BTN_PREVIEW.TabIndex = 30
        Me.BTN_PREVIEW.Text = "Preview [Ctrl+W]"
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(569, 110)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(334, 22)
        Me.CMB_LAYOUT.StyleController = Me.LayoutControl1
        Me.CMB_LAYOUT.TabIndex = 7
        '
        'BTN_DEL
        '
        Me.BTN_DEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DEL.Appearance.Options.UseFont = True
        Me.BTN_DEL.Location = New System.Drawing.Point(327, 484)
        Me.BTN_DEL.Name = "BTN_DEL"
        Me.BTN_DEL.Size = New System.Drawing.Size(107, 23)
        Me.BTN_DEL.StyleController = Me.LayoutControl1
        Me.BTN_DEL.TabIndex = 29
        Me.BTN_DEL.TabStop = False
        Me.BTN_DEL.Tag = "0"
        Me.BTN_DEL.Text = "Delete [Ctrl+Del]"
        '
        'CMB_DLR_TRANPORT
        '
        Me.CMB_DLR_TRANPORT.EnterMoveNextControl = True
        Me.CMB_DLR_TRANPORT.Location = New System.Drawing.Point(119, 300)
        Me.CMB_DLR_TRANPORT.Name = "CMB_DLR_TRANPORT"
        Me.CMB_DLR_TRANPORT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DLR_TRANPORT.Size = New System.Drawing.Size(332, 22)
        Me.CMB_DLR_TRANPORT.StyleController = Me.LayoutControl1
        Me.CMB_DLR_TRANPORT.TabIndex = 31
        '
        'TXT_DLR_BNO
        '
        Me.TXT_DLR_BNO.Location = New System.Drawing.Point(119, 274)
        Me.TXT_DLR_BNO.Name = "TXT_DLR_BNO"
        Me.TXT_DLR_BNO.Size = New System.Drawing.Size(83, 22)
        Me.TXT_DLR_BNO.StyleController = Me.LayoutControl1
        Me.TXT_DLR_BNO.TabIndex = 8
        '
        'TXT_DLR_LRDT
        '
        Me.TXT_DLR_LRDT.AllowSpinLoop = False
        Me.TXT_DLR_LRDT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DLR_LRDT.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DLR_LRDT.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DLR_LRDT.Calendar.ShowToday = True
        Me.TXT_DLR_LRDT.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DLR_LRDT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DLR_LRDT.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.CalendarType), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DLR_LRDT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DLR_LRDT.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.CalendarType), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DLR_LRDT.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_DLR_LRDT.Location = New System.Drawing.Point(568, 274)
        Me.TXT_DLR_LRDT.Name = "TXT_DLR_LRDT"
        Me.TXT_DLR_LRDT.Size = New System.Drawing.Size(335, 19)
        Me.TXT_DLR_LRDT.TabIndex = 30
        Me.TXT_DLR_LRDT.Tag = Nothing
        Me.TXT_DLR_LRDT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DLR_LRDT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_DLR_LRNO
        '
        Me.TXT_DLR_LRNO.EnterMoveNextControl = True
        Me.TXT_DLR_LRNO.Location = New System.Drawing.Point(319, 274)
        Me.TXT_DLR_LRNO.Name = "TXT_DLR_LRNO"
        Me.TXT_DLR_LRNO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DLR_LRNO.Properties.MaxLength = 60
        Me.TXT_DLR_LRNO.Size = New System.Drawing.Size(132, 22)
        Me.TXT_DLR_LRNO.StyleController = Me.LayoutControl1
        Me.TXT_DLR_LRNO.TabIndex = 6
        '
        'TXT_PRL_LRDT
        '
        Me.TXT_PRL_LRDT.EnterMoveNextControl = True
        Me.TXT_PRL_LRDT.Location = New System.Drawing.Point(321, 179)
        Me.TXT_PRL_LRDT.Name = "TXT_PRL_LRDT"
        Me.TXT_PRL_LRDT.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_PRL_LRDT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRL_LRDT.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_PRL_LRDT.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PRL_LRDT.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRL_LRDT.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PRL_LRDT.Properties.ReadOnly = True
        Me.TXT_PRL_LRDT.Size = New System.Drawing.Size(131, 22)
        Me.TXT_PRL_LRDT.StyleController = Me.LayoutControl1
        Me.TXT_PRL_LRDT.TabIndex = 8
        Me.TXT_PRL_LRDT.TabStop = False
        '
        'TXT_PRL_REMARK
        '
        Me.TXT_PRL_REMARK.EnterMoveNextControl = True
        Me.TXT_PRL_REMARK.Location = New System.Drawing.Point(119, 231)
        Me.TXT_PRL_REMARK.Name = "TXT_PRL_REMARK"
        Me.TXT_PRL_REMARK.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_PRL_REMARK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRL_REMARK.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_PRL_REMARK.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PRL_REMARK.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRL_REMARK.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PRL_REMARK.Properties.ReadOnly = True
        Me.TXT_PRL_REMARK.Size = New System.Drawing.Size(784, 22)
        Me.TXT_PRL_REMARK.StyleController = Me.LayoutControl1
        Me.TXT_PRL_REMARK.TabIndex = 9
        Me.TXT_PRL_REMARK.TabStop = False
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(665, 484)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.Size = New System.Drawing.Size(114, 23)
        Me.BTN_PRINT.StyleController = Me.LayoutControl1
        Me.BTN_PRINT.TabIndex = 29
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'TXT_REMARK
        '
        Me.TXT_REMARK.EnterMoveNextControl = True
        Me.TXT_REMARK.Location = New System.Drawing.Point(119, 352)
        Me.TXT_REMARK.Name = "TXT_REMARK"
        Me.TXT_REMARK.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_REMARK.Properties.MaxLength = 60
        Me.TXT_REMARK.Size = New System.Drawing.Size(784, 22)
        Me.TXT_REMARK.StyleController = Me.LayoutControl1
        Me.TXT_REMARK.TabIndex = 5
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(438, 484)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(105, 23)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 28
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(783, 484)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(120, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 27
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'CHK_WOFF_EXP
        '
        Me.CHK_WOFF_EXP.EnterMoveNextControl = True
        Me.CHK_WOFF_EXP.Location = New System.Drawing.Point(334, 378)
        Me.CHK_WOFF_EXP.Name = "CHK_WOFF_EXP"
        Me.CHK_WOFF_EXP.Properties.Caption = "&W/Off Expenses"
        Me.CHK_WOFF_EXP.Size = New System.Drawing.Size(114, 20)
        Me.CHK_WOFF_EXP.StyleController = Me.LayoutControl1
        Me.CHK_WOFF_EXP.TabIndex = 26
        Me.CHK_WOFF_EXP.TabStop = False
        '
        'CHK_RG_RECD_PARTY
        '
        Me.CHK_RG_RECD_PARTY.EnterMoveNextControl = True
        Me.CHK_RG_RECD_PARTY.Location = New System.Drawing.Point(6, 378)
        Me.CHK_RG_RECD_PARTY.Name = "CHK_RG_RECD_PARTY"
        Me.CHK_RG_RECD_PARTY.Properties.Caption = "&RG Received by Party (adjust with payment voucher)"
        Me.CHK_RG_RECD_PARTY.Size = New System.Drawing.Size(324, 20)
        Me.CHK_RG_RECD_PARTY.StyleController = Me.LayoutControl1
        Me.CHK_RG_RECD_PARTY.TabIndex = 25
        '
        'TXT_EXTA_AMT
        '
        Me.TXT_EXTA_AMT.EditValue = "0.00"
        Me.TXT_EXTA_AMT.EnterMoveNextControl = True
        Me.TXT_EXTA_AMT.Location = New System.Drawing.Point(757, 326)
        Me.TXT_EXTA_AMT.Name = "TXT_EXTA_AMT"
        Me.TXT_EXTA_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_EXTA_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_EXTA_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_EXTA_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_EXTA_AMT.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_EXTA_AMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_EXTA_AMT.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_EXTA_AMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_EXTA_AMT.Properties.Mask.EditMask = "f2"
        Me.TXT_EXTA_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_EXTA_AMT.Size = New System.Drawing.Size(146, 22)
        Me.TXT_EXTA_AMT.StyleController = Me.LayoutControl1
        Me.TXT_EXTA_AMT.TabIndex = 10
        '
        'TXT_EXP_AMT
        '
        Me.TXT_EXP_AMT.EditValue = "0.00"
        Me.TXT_EXP_AMT.EnterMoveNextControl = True
        Me.TXT_EXP_AMT.Location = New System.Drawing.Point(568, 326)
        Me.TXT_EXP_AMT.Name = "TXT_EXP_AMT"
        Me.TXT_EXP_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_EXP_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_EXP_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_EXP_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_EXP_AMT.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_EXP_AMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_EXP_AMT.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_EXP_AMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_EXP_AMT.Properties.Mask.EditMask = "f2"
        Me.TXT_EXP_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_EXP_AMT.Size = New System.Drawing.Size(72, 22)
        Me.TXT_EXP_AMT.StyleController = Me.LayoutControl1
        Me.TXT_EXP_AMT.TabIndex = 9
        '
        'TXT_RG_AMT
        '
        Me.TXT_RG_AMT.EditValue = "0.00"
        Me.TXT_RG_AMT.EnterMoveNextControl = True
        Me.TXT_RG_AMT.Location = New System.Drawing.Point(317, 326)
        Me.TXT_RG_AMT.Name = "TXT_RG_AMT"
        Me.TXT_RG_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RG_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_RG_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RG_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RG_AMT.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_RG_AMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_RG_AMT.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_RG_AMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_RG_AMT.Properties.Mask.EditMask = "f2"
        Me.TXT_RG_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RG_AMT.Size = New System.Drawing.Size(134, 22)
        Me.TXT_RG_AMT.StyleController = Me.LayoutControl1
        Me.TXT_RG_AMT.TabIndex = 8
        '
        'TXT_PCS
        '
        Me.TXT_PCS.EditValue = "0"
        Me.TXT_PCS.EnterMoveNextControl = True
        Me.TXT_PCS.Location = New System.Drawing.Point(119, 326)
        Me.TXT_PCS.Name = "TXT_PCS"
        Me.TXT_PCS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PCS.Properties.Appearance.Options.UseFont = True
        Me.TXT_PCS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PCS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PCS.Properties.DisplayFormat.FormatString = "0"
        Me.TXT_PCS.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_PCS.Properties.EditFormat.FormatString = "0"
        Me.TXT_PCS.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_PCS.Properties.Mask.EditMask = "f0"
        Me.TXT_PCS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PCS.Size = New System.Drawing.Size(81, 22)
        Me.TXT_PCS.StyleController = Me.LayoutControl1
        Me.TXT_PCS.TabIndex = 7
        '
        'TXT_BAL_RGP
        '
        Me.TXT_BAL_RGP.EditValue = "0.00"
        Me.TXT_BAL_RGP.EnterMoveNextControl = True
        Me.TXT_BAL_RGP.Location = New System.Drawing.Point(757, 300)
        Me.TXT_BAL_RGP.Name = "TXT_BAL_RGP"
        Me.TXT_BAL_RGP.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_BAL_RGP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BAL_RGP.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_BAL_RGP.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_BAL_RGP.Properties.Appearance.Options.UseFont = True
        Me.TXT_BAL_RGP.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_BAL_RGP.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BAL_RGP.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BAL_RGP.Properties.ReadOnly = True
        Me.TXT_BAL_RGP.Size = New System.Drawing.Size(146, 22)
        Me.TXT_BAL_RGP.StyleController = Me.LayoutControl1
        Me.TXT_BAL_RGP.TabIndex = 12
        Me.TXT_BAL_RGP.TabStop = False
        '
        'TXT_BAL_PCS
        '
        Me.TXT_BAL_PCS.EditValue = "0"
        Me.TXT_BAL_PCS.EnterMoveNextControl = True
        Me.TXT_BAL_PCS.Location = New System.Drawing.Point(568, 300)
        Me.TXT_BAL_PCS.Name = "TXT_BAL_PCS"
        Me.TXT_BAL_PCS.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_BAL_PCS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BAL_PCS.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_BAL_PCS.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_BAL_PCS.Properties.Appearance.Options.UseFont = True
        Me.TXT_BAL_PCS.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_BAL_PCS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BAL_PCS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BAL_PCS.Properties.ReadOnly = True
        Me.TXT_BAL_PCS.Size = New System.Drawing.Size(72, 22)
        Me.TXT_BAL_PCS.StyleController = Me.LayoutControl1
        Me.TXT_BAL_PCS.TabIndex = 11
        Me.TXT_BAL_PCS.TabStop = False
        '
        'TXT_PRL_AMT
        '
        Me.TXT_PRL_AMT.EditValue = "0.00"
        Me.TXT_PRL_AMT.EnterMoveNextControl = True
        Me.TXT_PRL_AMT.Location = New System.Drawing.Point(569, 205)
        Me.TXT_PRL_AMT.Name = "TXT_PRL_AMT"
        Me.TXT_PRL_AMT.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_PRL_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRL_AMT.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_PRL_AMT.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PRL_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRL_AMT.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PRL_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PRL_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PRL_AMT.Properties.ReadOnly = True
        Me.TXT_PRL_AMT.Size = New System.Drawing.Size(334, 22)
        Me.TXT_PRL_AMT.StyleController = Me.LayoutControl1
        Me.TXT_PRL_AMT.TabIndex = 12
        Me.TXT_PRL_AMT.TabStop = False
        '
        'TXT_PRL_PCS
        '
        Me.TXT_PRL_PCS.EditValue = "0"
        Me.TXT_PRL_PCS.EnterMoveNextControl = True
        Me.TXT_PRL_PCS.Location = New System.Drawing.Point(119, 205)
        Me.TXT_PRL_PCS.Name = "TXT_PRL_PCS"
        Me.TXT_PRL_PCS.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_PRL_PCS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRL_PCS.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_PRL_PCS.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PRL_PCS.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRL_PCS.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PRL_PCS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PRL_PCS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PRL_PCS.Properties.ReadOnly = True
        Me.TXT_PRL_PCS.Size = New System.Drawing.Size(333, 22)
        Me.TXT_PRL_PCS.StyleController = Me.LayoutControl1
        Me.TXT_PRL_PCS.TabIndex = 10
        Me.TXT_PRL_PCS.TabStop = False
        '
        'TXT_PRL_ITEMS
        '
        Me.TXT_PRL_ITEMS.EnterMoveNextControl = True
        Me.TXT_PRL_ITEMS.Location = New System.Drawing.Point(569, 153)
        Me.TXT_PRL_ITEMS.Name = "TXT_PRL_ITEMS"
        Me.TXT_PRL_ITEMS.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_PRL_ITEMS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRL_ITEMS.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_PRL_ITEMS.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PRL_ITEMS.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRL_ITEMS.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PRL_ITEMS.Properties.ReadOnly = True
        Me.TXT_PRL_ITEMS.Size = New System.Drawing.Size(334, 22)
        Me.TXT_PRL_ITEMS.StyleController = Me.LayoutControl1
        Me.TXT_PRL_ITEMS.TabIndex = 9
        Me.TXT_PRL_ITEMS.TabStop = False
        '
        'TXT_PRL_BNO
        '
        Me.TXT_PRL_BNO.EnterMoveNextControl = True
        Me.TXT_PRL_BNO.Location = New System.Drawing.Point(119, 153)
        Me.TXT_PRL_BNO.Name = "TXT_PRL_BNO"
        Me.TXT_PRL_BNO.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_PRL_BNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRL_BNO.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_PRL_BNO.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PRL_BNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRL_BNO.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PRL_BNO.Properties.ReadOnly = True
        Me.TXT_PRL_BNO.Size = New System.Drawing.Size(333, 22)
        Me.TXT_PRL_BNO.StyleController = Me.LayoutControl1
        Me.TXT_PRL_BNO.TabIndex = 8
        Me.TXT_PRL_BNO.TabStop = False
        '
        'TXT_PRL_TRANSPRT
        '
        Me.TXT_PRL_TRANSPRT.EnterMoveNextControl = True
        Me.TXT_PRL_TRANSPRT.Location = New System.Drawing.Point(569, 179)
        Me.TXT_PRL_TRANSPRT.Name = "TXT_PRL_TRANSPRT"
        Me.TXT_PRL_TRANSPRT.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_PRL_TRANSPRT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRL_TRANSPRT.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_PRL_TRANSPRT.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PRL_TRANSPRT.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRL_TRANSPRT.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PRL_TRANSPRT.Properties.ReadOnly = True
        Me.TXT_PRL_TRANSPRT.Size = New System.Drawing.Size(334, 22)
        Me.TXT_PRL_TRANSPRT.StyleController = Me.LayoutControl1
        Me.TXT_PRL_TRANSPRT.TabIndex = 8
        Me.TXT_PRL_TRANSPRT.TabStop = False
        '
        'TXT_PRL_LRNO
        '
        Me.TXT_PRL_LRNO.EnterMoveNextControl = True
        Me.TXT_PRL_LRNO.Location = New System.Drawing.Point(119, 179)
        Me.TXT_PRL_LRNO.Name = "TXT_PRL_LRNO"
        Me.TXT_PRL_LRNO.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_PRL_LRNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRL_LRNO.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_PRL_LRNO.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PRL_LRNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRL_LRNO.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PRL_LRNO.Properties.ReadOnly = True
        Me.TXT_PRL_LRNO.Size = New System.Drawing.Size(85, 22)
        Me.TXT_PRL_LRNO.StyleController = Me.LayoutControl1
        Me.TXT_PRL_LRNO.TabIndex = 7
        Me.TXT_PRL_LRNO.TabStop = False
        '
        'TXT_RG_VHER
        '
        Me.TXT_RG_VHER.Location = New System.Drawing.Point(119, 6)
        Me.TXT_RG_VHER.Name = "TXT_RG_VHER"
        Me.TXT_RG_VHER.Size = New System.Drawing.Size(784, 22)
        Me.TXT_RG_VHER.StyleController = Me.LayoutControl1
        Me.TXT_RG_VHER.TabIndex = 2
        '
        'TXT_DATE
        '
        Me.TXT_DATE.AllowSpinLoop = False
        Me.TXT_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE.Calendar.ShowToday = True
        Me.TXT_DATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.CalendarType), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.CalendarType), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_DATE.Location = New System.Drawing.Point(569, 84)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Size = New System.Drawing.Size(334, 19)
        Me.TXT_DATE.TabIndex = 5
        Me.TXT_DATE.Tag = Nothing
        Me.TXT_DATE.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_VOUCHER
        '
        Me.TXT_VOUCHER.Location = New System.Drawing.Point(119, 84)
        Me.TXT_VOUCHER.Name = "TXT_VOUCHER"
        Me.TXT_VOUCHER.Size = New System.Drawing.Size(333, 22)
        Me.TXT_VOUCHER.StyleController = Me.LayoutControl1
        Me.TXT_VOUCHER.TabIndex = 4
        Me.TXT_VOUCHER.TabStop = False
        '
        'TXT_SUPPLIER
        '
        Me.TXT_SUPPLIER.Location = New System.Drawing.Point(569, 32)
        Me.TXT_SUPPLIER.Name = "TXT_SUPPLIER"
        Me.TXT_SUPPLIER.Size = New System.Drawing.Size(334, 22)
        Me.TXT_SUPPLIER.StyleController = Me.LayoutControl1
        Me.TXT_SUPPLIER.TabIndex = 3
        '
        'TXT_CUSTOMER
        '
        Me.TXT_CUSTOMER.Location = New System.Drawing.Point(119, 32)
        Me.TXT_CUSTOMER.Name = "TXT_CUSTOMER"
        Me.TXT_CUSTOMER.Size = New System.Drawing.Size(333, 22)
        Me.TXT_CUSTOMER.StyleController = Me.LayoutControl1
        Me.TXT_CUSTOMER.TabIndex = 0
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(119, 58)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.CMB_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMPANY.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.CMB_COMPANY.Properties.Appearance.Options.UseBackColor = True
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Appearance.Options.UseForeColor = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMPANY.Size = New System.Drawing.Size(784, 22)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 1
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem23, Me.LayoutControlItem24, Me.LayoutControlItem26, Me.LayoutControlItem33, Me.LayoutControlItem8, Me.LayoutControlItem7, Me.LayoutControlItem12, Me.LayoutControlItem32, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem6, Me.LayoutControlItem9, Me.EmptySpaceItem1, Me.LayoutControlItem16, Me.LayoutControlItem17, Me.LayoutControlItem20, Me.LayoutControlItem25, Me.LayoutControlItem30, Me.LayoutControlItem31, Me.LayoutControlItem28, Me.LayoutControlItem29, Me.LayoutControlItem14, Me.LayoutControlItem15, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem36, Me.SimpleLabelItem1, Me.SimpleSeparator1, Me.SimpleLabelItem2, Me.LayoutControlItem27, Me.SimpleSeparator2, Me.LayoutControlItem21, Me.LayoutControlItem13, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem38, Me.LayoutControlItem22, Me.LayoutControlItem39, Me.SimpleLabelItem3, Me.SimpleSeparator3, Me.LayoutControlItem5})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(909, 513)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.Blue
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem3.Control = Me.TXT_VOUCHER
        Me.LayoutControlItem3.CustomizationFormText = "Voucher:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(450, 26)
        Me.LayoutControlItem3.Text = "Voucher [Ctrl+E]:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(110, 14)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.TXT_DATE
        Me.LayoutControlItem4.CustomizationFormText = "Date:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(450, 78)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(451, 26)
        Me.LayoutControlItem4.Text = "Date:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.BTN_CLOSE
        Me.LayoutControlItem23.CustomizationFormText = "LayoutControlItem23"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(777, 478)
        Me.LayoutControlItem23.MaxSize = New System.Drawing.Size(124, 27)
        Me.LayoutControlItem23.MinSize = New System.Drawing.Size(124, 27)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(124, 27)
        Me.LayoutControlItem23.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.BTN_SAVE
        Me.LayoutControlItem24.CustomizationFormText = "LayoutControlItem24"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(432, 478)
        Me.LayoutControlItem24.MaxSize = New System.Drawing.Size(109, 27)
        Me.LayoutControlItem24.MinSize = New System.Drawing.Size(109, 27)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(109, 27)
        Me.LayoutControlItem24.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextVisible = False
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.BTN_PRINT
        Me.LayoutControlItem26.CustomizationFormText = "LayoutControlItem26"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(659, 478)
        Me.LayoutControlItem26.MaxSize = New System.Drawing.Size(118, 27)
        Me.LayoutControlItem26.MinSize = New System.Drawing.Size(118, 27)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(118, 27)
        Me.LayoutControlItem26.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem33.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem33.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem33.CustomizationFormText = "Print Layout:"
        Me.LayoutControlItem33.Location = New System.Drawing.Point(450, 104)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(451, 26)
        Me.LayoutControlItem33.Text = "Print Layout:"
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.TXT_PRL_BNO
        Me.LayoutControlItem8.CustomizationFormText = "Bill No.:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 147)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(450, 26)
        Me.LayoutControlItem8.Text = "Bill No.:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.TXT_PRL_TRANSPRT
        Me.LayoutControlItem7.CustomizationFormText = "Transport:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(450, 173)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(451, 26)
        Me.LayoutControlItem7.Text = "Transport:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.TXT_PRL_AMT
        Me.LayoutControlItem12.CustomizationFormText = "Amount:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(450, 199)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(451, 26)
        Me.LayoutControlItem12.Text = "Amount:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.Control = Me.BTN_DEL
        Me.LayoutControlItem32.CustomizationFormText = "LayoutControlItem32"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(321, 478)
        Me.LayoutControlItem32.MaxSize = New System.Drawing.Size(111, 27)
        Me.LayoutControlItem32.MinSize = New System.Drawing.Size(111, 27)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(111, 27)
        Me.LayoutControlItem32.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem32.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.TXT_PRL_PCS
        Me.LayoutControlItem10.CustomizationFormText = "Pieces:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 199)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(450, 26)
        Me.LayoutControlItem10.Text = "Pieces:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.TXT_PRL_LRDT
        Me.LayoutControlItem11.CustomizationFormText = "LR Date:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(202, 173)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(248, 26)
        Me.LayoutControlItem11.Text = "LR Date:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.TXT_PRL_LRNO
        Me.LayoutControlItem6.CustomizationFormText = "LR No.:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 173)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(202, 26)
        Me.LayoutControlItem6.Text = "LR No.:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.TXT_PRL_ITEMS
        Me.LayoutControlItem9.CustomizationFormText = "Item:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(450, 147)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(451, 26)
        Me.LayoutControlItem9.Text = "Item:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(110, 16)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 478)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(321, 27)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.TXT_PCS
        Me.LayoutControlItem16.CustomizationFormText = "Pieces:"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 320)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem16.Text = "Pieces:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.TXT_RG_AMT
        Me.LayoutControlItem17.CustomizationFormText = "Amount:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(198, 320)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(251, 26)
        Me.LayoutControlItem17.Text = "Amount:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.CHK_RG_RECD_PARTY
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(0, 372)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(328, 24)
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem25.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem25.Control = Me.TXT_REMARK
        Me.LayoutControlItem25.CustomizationFormText = "Remark:"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(0, 346)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(901, 26)
        Me.LayoutControlItem25.Text = "Remark:"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem30.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem30.Control = Me.TXT_DLR_BNO
        Me.LayoutControlItem30.CustomizationFormText = "Bill No.:"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(0, 268)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem30.Text = "Bill No.:"
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem31.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem31.Control = Me.CMB_DLR_TRANPORT
        Me.LayoutControlItem31.CustomizationFormText = "Transport:"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(0, 294)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(449, 26)
        Me.LayoutControlItem31.Text = "Transport:"
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem28.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem28.Control = Me.TXT_DLR_LRNO
        Me.LayoutControlItem28.CustomizationFormText = "LR No.:"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(200, 268)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(249, 26)
        Me.LayoutControlItem28.Text = "LR No./Disp. Rmk.:"
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem29.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem29.Control = Me.TXT_DLR_LRDT
        Me.LayoutControlItem29.CustomizationFormText = "LR/Delvry. Date:"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(449, 268)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(452, 26)
        Me.LayoutControlItem29.Text = "LR/Dispatch Date:"
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem14.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem14.Control = Me.TXT_BAL_PCS
        Me.LayoutControlItem14.CustomizationFormText = "Balance Pieces:"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(449, 294)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(189, 26)
        Me.LayoutControlItem14.Text = "Balance Pieces:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem15.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem15.Control = Me.TXT_BAL_RGP
        Me.LayoutControlItem15.CustomizationFormText = "RG Paid:"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(638, 294)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(263, 26)
        Me.LayoutControlItem15.Text = "RG Paid:"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.TXT_EXP_AMT
        Me.LayoutControlItem18.CustomizationFormText = "Expenses:"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(449, 320)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(189, 26)
        Me.LayoutControlItem18.Text = "Expenses:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem19.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem19.Control = Me.TXT_EXTA_AMT
        Me.LayoutControlItem19.CustomizationFormText = "Extra Amount:"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(638, 320)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(263, 26)
        Me.LayoutControlItem19.Text = "Extra Amount:"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem36
        '
        Me.LayoutControlItem36.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem36.CustomizationFormText = "LayoutControlItem36"
        Me.LayoutControlItem36.Location = New System.Drawing.Point(541, 478)
        Me.LayoutControlItem36.MaxSize = New System.Drawing.Size(118, 27)
        Me.LayoutControlItem36.MinSize = New System.Drawing.Size(118, 27)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(118, 27)
        Me.LayoutControlItem36.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem36.TextVisible = False
        '
        'SimpleLabelItem1
        '
        Me.SimpleLabelItem1.AllowHotTrack = False
        Me.SimpleLabelItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleLabelItem1.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.SimpleLabelItem1.AppearanceItemCaption.Options.UseFont = True
        Me.SimpleLabelItem1.AppearanceItemCaption.Options.UseForeColor = True
        Me.SimpleLabelItem1.CustomizationFormText = "RG Parcel Details"
        Me.SimpleLabelItem1.Location = New System.Drawing.Point(0, 130)
        Me.SimpleLabelItem1.Name = "SimpleLabelItem1"
        Me.SimpleLabelItem1.Size = New System.Drawing.Size(116, 17)
        Me.SimpleLabelItem1.Text = "RG Parcel Details"
        Me.SimpleLabelItem1.TextSize = New System.Drawing.Size(110, 13)
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.CustomizationFormText = "SimpleSeparator1"
        Me.SimpleSeparator1.Location = New System.Drawing.Point(116, 130)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(785, 17)
        Me.SimpleSeparator1.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        '
        'SimpleLabelItem2
        '
        Me.SimpleLabelItem2.AllowHotTrack = False
        Me.SimpleLabelItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleLabelItem2.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.SimpleLabelItem2.AppearanceItemCaption.Options.UseFont = True
        Me.SimpleLabelItem2.AppearanceItemCaption.Options.UseForeColor = True
        Me.SimpleLabelItem2.CustomizationFormText = "RG Dispatch Details"
        Me.SimpleLabelItem2.Location = New System.Drawing.Point(0, 251)
        Me.SimpleLabelItem2.Name = "SimpleLabelItem2"
        Me.SimpleLabelItem2.Size = New System.Drawing.Size(116, 17)
        Me.SimpleLabelItem2.Text = "RG Dispatch Details"
        Me.SimpleLabelItem2.TextSize = New System.Drawing.Size(110, 13)
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem27.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem27.Control = Me.TXT_PRL_REMARK
        Me.LayoutControlItem27.CustomizationFormText = "Remark:"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 225)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(901, 26)
        Me.LayoutControlItem27.Text = "Remark:"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(110, 16)
        '
        'SimpleSeparator2
        '
        Me.SimpleSeparator2.AllowHotTrack = False
        Me.SimpleSeparator2.CustomizationFormText = "SimpleSeparator2"
        Me.SimpleSeparator2.Location = New System.Drawing.Point(116, 251)
        Me.SimpleSeparator2.Name = "SimpleSeparator2"
        Me.SimpleSeparator2.Size = New System.Drawing.Size(785, 17)
        Me.SimpleSeparator2.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.CHK_WOFF_EXP
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(328, 372)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(118, 24)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem13.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem13.Control = Me.TXT_TITLE
        Me.LayoutControlItem13.CustomizationFormText = "Title:"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 104)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(450, 26)
        Me.LayoutControlItem13.Text = "Title:"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_CUSTOMER
        Me.LayoutControlItem1.CustomizationFormText = "Customer:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(450, 26)
        Me.LayoutControlItem1.Text = "Customer:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.TXT_SUPPLIER
        Me.LayoutControlItem2.CustomizationFormText = "Supplier:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(450, 26)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(451, 26)
        Me.LayoutControlItem2.Text = "Supplier:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem38
        '
        Me.LayoutControlItem38.Control = Me.CHK_PAID_RG
        Me.LayoutControlItem38.CustomizationFormText = "LayoutControlItem38"
        Me.LayoutControlItem38.Location = New System.Drawing.Point(446, 372)
        Me.LayoutControlItem38.Name = "LayoutControlItem38"
        Me.LayoutControlItem38.Size = New System.Drawing.Size(455, 24)
        Me.LayoutControlItem38.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem38.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem22.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem22.Control = Me.CMB_COMPANY
        Me.LayoutControlItem22.CustomizationFormText = "Company:"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(901, 26)
        Me.LayoutControlItem22.Text = "Company:"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(110, 16)
        '
        'LayoutControlItem39
        '
        Me.LayoutControlItem39.Control = Me.FLX
        Me.LayoutControlItem39.CustomizationFormText = "LayoutControlItem39"
        Me.LayoutControlItem39.Location = New System.Drawing.Point(0, 413)
        Me.LayoutControlItem39.Name = "LayoutControlItem39"
        Me.LayoutControlItem39.Size = New System.Drawing.Size(901, 65)
        Me.LayoutControlItem39.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem39.TextVisible = False
        '
        'SimpleLabelItem3
        '
        Me.SimpleLabelItem3.AllowHotTrack = False
        Me.SimpleLabelItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleLabelItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.SimpleLabelItem3.AppearanceItemCaption.Options.UseFont = True
        Me.SimpleLabelItem3.AppearanceItemCaption.Options.UseForeColor = True
        Me.SimpleLabelItem3.CustomizationFormText = "Adjusted Bills"
        Me.SimpleLabelItem3.Location = New System.Drawing.Point(0, 396)
        Me.SimpleLabelItem3.Name = "SimpleLabelItem3"
        Me.SimpleLabelItem3.Size = New System.Drawing.Size(117, 17)
        Me.SimpleLabelItem3.Text = "Adjusted Bills"
        Me.SimpleLabelItem3.TextSize = New System.Drawing.Size(110, 13)
        '
        'SimpleSeparator3
        '
        Me.SimpleSeparator3.AllowHotTrack = False
        Me.SimpleSeparator3.CustomizationFormText = "SimpleSeparator3"
        Me.SimpleSeparator3.Location = New System.Drawing.Point(117, 396)
        Me.SimpleSeparator3.Name = "SimpleSeparator3"
        Me.SimpleSeparator3.Size = New System.Drawing.Size(784, 17)
        Me.SimpleSeparator3.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.TXT_RG_VHER
        Me.LayoutControlItem5.CustomizationFormText = "RG No.:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(901, 26)
        Me.LayoutControlItem5.Text = "RG Voucher:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(110, 16)
        '
        'STYLECTRL
        '
        Me.STYLECTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.Appearance.Options.UseFont = True
        Me.STYLECTRL.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLECTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLECTRL.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLECTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLECTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLECTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLECTRL.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLECTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLECTRL.AppearanceReadOnly.BackColor = System.Drawing.Color.WhiteSmoke
        Me.STYLECTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLECTRL.AppearanceReadOnly.Options.UseBackColor = True
        Me.STYLECTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'TABCTRL
        '
        Me.TABCTRL.Location = New System.Drawing.Point(4, 4)
        Me.TABCTRL.Name = "TABCTRL"
        Me.TABCTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TABCTRL.Size = New System.Drawing.Size(915, 541)
        Me.TABCTRL.TabIndex = 1
        Me.TABCTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.LayoutControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(909, 513)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl2)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(909, 513)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl2.Controls.Add(Me.SASPREVIEW)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(909, 513)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(773, 485)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(131, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl2
        Me.BTN_BACK.TabIndex = 29
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPREVIEW.Appearance.Options.UseFont = True
        Me.SASPREVIEW.Location = New System.Drawing.Point(5, 5)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(899, 476)
        Me.SASPREVIEW.TabIndex = 4
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem34, Me.LayoutControlItem35, Me.EmptySpaceItem2})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(909, 513)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.Control = Me.SASPREVIEW
        Me.LayoutControlItem34.CustomizationFormText = "LayoutControlItem34"
        Me.LayoutControlItem34.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(903, 480)
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem34.TextVisible = False
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.Control = Me.BTN_BACK
        Me.LayoutControlItem35.CustomizationFormText = "LayoutControlItem35"
        Me.LayoutControlItem35.Location = New System.Drawing.Point(768, 480)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(135, 27)
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem35.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 480)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(768, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.TABCTRL)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.LayoutControlGroup3
        Me.LayoutControl3.Size = New System.Drawing.Size(923, 549)
        Me.LayoutControl3.TabIndex = 2
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem37})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(923, 549)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem37
        '
        Me.LayoutControlItem37.Control = Me.TABCTRL
        Me.LayoutControlItem37.CustomizationFormText = "LayoutControlItem37"
        Me.LayoutControlItem37.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(919, 545)
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem37.TextVisible = False
        '
        'xtraRGDispatch
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(923, 549)
        Me.Controls.Add(Me.LayoutControl3)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraRGDispatch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraDispatch"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PAID_RG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TITLE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DLR_TRANPORT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DLR_BNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DLR_LRDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DLR_LRNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRL_LRDT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRL_REMARK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REMARK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_WOFF_EXP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_RG_RECD_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EXTA_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EXP_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RG_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BAL_RGP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BAL_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRL_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRL_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRL_ITEMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRL_BNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRL_TRANSPRT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRL_LRNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RG_VHER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VOUCHER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLECTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TABCTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
