Partial Class XtraStock_Report
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraStock_Report))
        Dim ColumnDefinition5 As DevExpress.XtraLayout.ColumnDefinition = New DevExpress.XtraLayout.ColumnDefinition()
        Dim ColumnDefinition6 As DevExpress.XtraLayout.ColumnDefinition = New DevExpress.XtraLayout.ColumnDefinition()
        Dim RowDefinition5 As DevExpress.XtraLayout.RowDefinition = New DevExpress.XtraLayout.RowDefinition()
        Dim RowDefinition6 As DevExpress.XtraLayout.RowDefinition = New DevExpress.XtraLayout.RowDefinition()
        Dim ColumnDefinition7 As DevExpress.XtraLayout.ColumnDefinition = New DevExpress.XtraLayout.ColumnDefinition()
        Dim ColumnDefinition8 As DevExpress.XtraLayout.ColumnDefinition = New DevExpress.XtraLayout.ColumnDefinition()
        Dim RowDefinition7 As DevExpress.XtraLayout.RowDefinition = New DevExpress.XtraLayout.RowDefinition()
        Dim RowDefinition8 As DevExpress.XtraLayout.RowDefinition = New DevExpress.XtraLayout.RowDefinition()
        Dim PushTransition2 As DevExpress.Utils.Animation.PushTransition = New DevExpress.Utils.Animation.PushTransition()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_REP_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.ChartCtrl_Finish = New DevExpress.XtraCharts.ChartControl()
        Me.ChartCtrl_Mill = New DevExpress.XtraCharts.ChartControl()
        Me.ChartCtrl_Grey = New DevExpress.XtraCharts.ChartControl()
        Me.LNK_SAVEOPNING = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.IMG_COLL = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LNK_REP_SETTING = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.TXT_OP_PCS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_OP_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_OP_QTY = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup7 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup10 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem7 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup6 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_STOCK_ON = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_STOCK_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_REP_LYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_DT_TO = New DevExpress.XtraEditors.DateEdit()
        Me.TXT_DT_FROM = New DevExpress.XtraEditors.DateEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_MAIN = New DevExpress.XtraTab.XtraTabPage()
        Me.PBAR_CTRL = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TP_PREVIEW = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.GARRETRA_PREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CMB_REP_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.ChartCtrl_Finish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartCtrl_Mill, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartCtrl_Grey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_COLL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_OP_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_OP_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_OP_QTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_STOCK_ON.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_STOCK_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_REP_LYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_FROM.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_FROM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.TP_MAIN.SuspendLayout()
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_PREVIEW.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.CMB_REP_TYPE)
        Me.LayoutControl1.Controls.Add(Me.LayoutControl3)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.BTN_PREVIEW)
        Me.LayoutControl1.Controls.Add(Me.CMB_STOCK_ON)
        Me.LayoutControl1.Controls.Add(Me.CMB_STOCK_TYPE)
        Me.LayoutControl1.Controls.Add(Me.CMB_REP_LYOUT)
        Me.LayoutControl1.Controls.Add(Me.TXT_DT_TO)
        Me.LayoutControl1.Controls.Add(Me.TXT_DT_FROM)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(169, 221, 650, 400)
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1209, 706)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Location = New System.Drawing.Point(799, 694)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_LOAD.Size = New System.Drawing.Size(126, 22)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 15
        Me.BTN_LOAD.Text = "Load Report [F5]"
        '
        'CMB_REP_TYPE
        '
        Me.CMB_REP_TYPE.EnterMoveNextControl = True
        Me.CMB_REP_TYPE.Location = New System.Drawing.Point(490, 36)
        Me.CMB_REP_TYPE.Name = "CMB_REP_TYPE"
        Me.CMB_REP_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_REP_TYPE.Properties.Items.AddRange(New Object() {"MONTH-WISE", "DATE-WISE"})
        Me.CMB_REP_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_REP_TYPE.Size = New System.Drawing.Size(174, 24)
        Me.CMB_REP_TYPE.StyleController = Me.LayoutControl1
        Me.CMB_REP_TYPE.TabIndex = 10
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.ChartCtrl_Finish)
        Me.LayoutControl3.Controls.Add(Me.ChartCtrl_Mill)
        Me.LayoutControl3.Controls.Add(Me.ChartCtrl_Grey)
        Me.LayoutControl3.Controls.Add(Me.LNK_SAVEOPNING)
        Me.LayoutControl3.Controls.Add(Me.LNK_REP_SETTING)
        Me.LayoutControl3.Controls.Add(Me.TXT_OP_PCS)
        Me.LayoutControl3.Controls.Add(Me.TXT_OP_AMT)
        Me.LayoutControl3.Controls.Add(Me.TXT_OP_QTY)
        Me.LayoutControl3.Location = New System.Drawing.Point(6, 62)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(790, 187, 650, 400)
        Me.LayoutControl3.Root = Me.LayoutControlGroup2
        Me.LayoutControl3.Size = New System.Drawing.Size(1180, 630)
        Me.LayoutControl3.StyleController = Me.STYLE_CTRL
        Me.LayoutControl3.TabIndex = 14
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'ChartCtrl_Finish
        '
        Me.ChartCtrl_Finish.BackColor = System.Drawing.Color.Transparent
        Me.ChartCtrl_Finish.Legend.Name = "Default Legend"
        Me.ChartCtrl_Finish.Location = New System.Drawing.Point(600, 346)
        Me.ChartCtrl_Finish.Name = "ChartCtrl_Finish"
        Me.ChartCtrl_Finish.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.ChartCtrl_Finish.Size = New System.Drawing.Size(570, 274)
        Me.ChartCtrl_Finish.TabIndex = 9
        Me.ChartCtrl_Finish.TabStop = False
        '
        'ChartCtrl_Mill
        '
        Me.ChartCtrl_Mill.BackColor = System.Drawing.Color.Transparent
        Me.ChartCtrl_Mill.Legend.Name = "Default Legend"
        Me.ChartCtrl_Mill.Location = New System.Drawing.Point(10, 346)
        Me.ChartCtrl_Mill.Name = "ChartCtrl_Mill"
        Me.ChartCtrl_Mill.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.ChartCtrl_Mill.Size = New System.Drawing.Size(570, 274)
        Me.ChartCtrl_Mill.TabIndex = 8
        Me.ChartCtrl_Mill.TabStop = False
        '
        'ChartCtrl_Grey
        '
        Me.ChartCtrl_Grey.BackColor = System.Drawing.Color.Transparent
        Me.ChartCtrl_Grey.Legend.Name = "Default Legend"
        Me.ChartCtrl_Grey.Location = New System.Drawing.Point(600, 31)
        Me.ChartCtrl_Grey.Name = "ChartCtrl_Grey"
        Me.ChartCtrl_Grey.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.ChartCtrl_Grey.Size = New System.Drawing.Size(570, 274)
        Me.ChartCtrl_Grey.TabIndex = 7
        Me.ChartCtrl_Grey.TabStop = False
        '
        'LNK_SAVEOPNING
        '
        Me.LNK_SAVEOPNING.Appearance.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LNK_SAVEOPNING.Appearance.Options.UseLinkColor = True
        Me.LNK_SAVEOPNING.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LNK_SAVEOPNING.ImageOptions.DisabledImageIndex = 0
        Me.LNK_SAVEOPNING.ImageOptions.HoveredImageIndex = 0
        Me.LNK_SAVEOPNING.ImageOptions.ImageIndex = 0
        Me.LNK_SAVEOPNING.ImageOptions.Images = Me.IMG_COLL
        Me.LNK_SAVEOPNING.Location = New System.Drawing.Point(309, 255)
        Me.LNK_SAVEOPNING.Name = "LNK_SAVEOPNING"
        Me.LNK_SAVEOPNING.Size = New System.Drawing.Size(196, 28)
        Me.LNK_SAVEOPNING.StyleController = Me.LayoutControl3
        Me.LNK_SAVEOPNING.TabIndex = 6
        Me.LNK_SAVEOPNING.Text = "Save opening stock [Ctrl+S]"
        '
        'IMG_COLL
        '
        Me.IMG_COLL.ImageSize = New System.Drawing.Size(24, 24)
        Me.IMG_COLL.ImageStream = CType(resources.GetObject("IMG_COLL.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.IMG_COLL.Images.SetKeyName(0, "save.png")
        Me.IMG_COLL.Images.SetKeyName(1, "settings.png")
        '
        'LNK_REP_SETTING
        '
        Me.LNK_REP_SETTING.Appearance.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LNK_REP_SETTING.Appearance.Options.UseLinkColor = True
        Me.LNK_REP_SETTING.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LNK_REP_SETTING.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LNK_REP_SETTING.ImageOptions.DisabledImageIndex = 1
        Me.LNK_REP_SETTING.ImageOptions.HoveredImageIndex = 1
        Me.LNK_REP_SETTING.ImageOptions.ImageIndex = 1
        Me.LNK_REP_SETTING.ImageOptions.Images = Me.IMG_COLL
        Me.LNK_REP_SETTING.Location = New System.Drawing.Point(309, 213)
        Me.LNK_REP_SETTING.Name = "LNK_REP_SETTING"
        Me.LNK_REP_SETTING.Size = New System.Drawing.Size(180, 28)
        Me.LNK_REP_SETTING.StyleController = Me.LayoutControl3
        Me.LNK_REP_SETTING.TabIndex = 6
        Me.LNK_REP_SETTING.Text = "Account settings [Ctrl+T]"
        '
        'TXT_OP_PCS
        '
        Me.TXT_OP_PCS.EditValue = "0"
        Me.TXT_OP_PCS.EnterMoveNextControl = True
        Me.TXT_OP_PCS.Location = New System.Drawing.Point(81, 64)
        Me.TXT_OP_PCS.Name = "TXT_OP_PCS"
        Me.TXT_OP_PCS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_OP_PCS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_OP_PCS.Properties.Mask.EditMask = "f0"
        Me.TXT_OP_PCS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_OP_PCS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_OP_PCS.Size = New System.Drawing.Size(200, 24)
        Me.TXT_OP_PCS.StyleController = Me.LayoutControl3
        Me.TXT_OP_PCS.TabIndex = 4
        '
        'TXT_OP_AMT
        '
        Me.TXT_OP_AMT.EditValue = "0"
        Me.TXT_OP_AMT.EnterMoveNextControl = True
        Me.TXT_OP_AMT.Location = New System.Drawing.Point(81, 120)
        Me.TXT_OP_AMT.Name = "TXT_OP_AMT"
        Me.TXT_OP_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_OP_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_OP_AMT.Properties.Mask.EditMask = "f2"
        Me.TXT_OP_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_OP_AMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_OP_AMT.Size = New System.Drawing.Size(200, 24)
        Me.TXT_OP_AMT.StyleController = Me.LayoutControl3
        Me.TXT_OP_AMT.TabIndex = 5
        '
        'TXT_OP_QTY
        '
        Me.TXT_OP_QTY.EditValue = "0"
        Me.TXT_OP_QTY.EnterMoveNextControl = True
        Me.TXT_OP_QTY.Location = New System.Drawing.Point(81, 92)
        Me.TXT_OP_QTY.Name = "TXT_OP_QTY"
        Me.TXT_OP_QTY.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_OP_QTY.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_OP_QTY.Properties.Mask.EditMask = "f2"
        Me.TXT_OP_QTY.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_OP_QTY.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_OP_QTY.Size = New System.Drawing.Size(200, 24)
        Me.TXT_OP_QTY.StyleController = Me.LayoutControl3
        Me.TXT_OP_QTY.TabIndex = 5
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup3, Me.LayoutControlGroup4, Me.LayoutControlGroup5, Me.LayoutControlGroup6})
        Me.LayoutControlGroup2.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.LayoutControlGroup2.Name = "Root"
        ColumnDefinition5.SizeType = System.Windows.Forms.SizeType.Percent
        ColumnDefinition5.Width = 50.0R
        ColumnDefinition6.SizeType = System.Windows.Forms.SizeType.Percent
        ColumnDefinition6.Width = 50.0R
        Me.LayoutControlGroup2.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {ColumnDefinition5, ColumnDefinition6})
        RowDefinition5.Height = 50.0R
        RowDefinition5.SizeType = System.Windows.Forms.SizeType.Percent
        RowDefinition6.Height = 50.0R
        RowDefinition6.SizeType = System.Windows.Forms.SizeType.Percent
        Me.LayoutControlGroup2.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {RowDefinition5, RowDefinition6})
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1180, 630)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.AllowHtmlStringInCaption = True
        Me.LayoutControlGroup3.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup3.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup3.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup7, Me.LayoutControlGroup10})
        Me.LayoutControlGroup3.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.OptionsCustomization.AllowDrag = DevExpress.XtraLayout.ItemDragDropMode.Disable
        Me.LayoutControlGroup3.OptionsCustomization.AllowDrop = DevExpress.XtraLayout.ItemDragDropMode.Disable
        ColumnDefinition7.SizeType = System.Windows.Forms.SizeType.Percent
        ColumnDefinition7.Width = 50.0R
        ColumnDefinition8.SizeType = System.Windows.Forms.SizeType.Percent
        ColumnDefinition8.Width = 50.0R
        Me.LayoutControlGroup3.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {ColumnDefinition7, ColumnDefinition8})
        RowDefinition7.Height = 50.0R
        RowDefinition7.SizeType = System.Windows.Forms.SizeType.Percent
        RowDefinition8.Height = 50.0R
        RowDefinition8.SizeType = System.Windows.Forms.SizeType.Percent
        Me.LayoutControlGroup3.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {RowDefinition7, RowDefinition8})
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup3.ShowInCustomizationForm = False
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(590, 315)
        Me.LayoutControlGroup3.Text = "<color=0, 0, 255>OPENING STOCK AND REPORT</color> <b>Setting</b>"
        '
        'LayoutControlGroup7
        '
        Me.LayoutControlGroup7.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup7.AppearanceGroup.ForeColor = System.Drawing.Color.Black
        Me.LayoutControlGroup7.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup7.AppearanceGroup.Options.UseForeColor = True
        Me.LayoutControlGroup7.AppearanceGroup.Options.UseTextOptions = True
        Me.LayoutControlGroup7.AppearanceGroup.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LayoutControlGroup7.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.LayoutControlGroup7.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem6, Me.LayoutControlItem15, Me.LayoutControlItem18})
        Me.LayoutControlGroup7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup7.Name = "LayoutControlGroup7"
        Me.LayoutControlGroup7.Size = New System.Drawing.Size(287, 139)
        Me.LayoutControlGroup7.Text = "OPENING STOCK"
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.TXT_OP_PCS
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(263, 28)
        Me.LayoutControlItem6.Text = "Pieces:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(56, 17)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.TXT_OP_QTY
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(263, 28)
        Me.LayoutControlItem15.Text = "Quantity:"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(56, 17)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.TXT_OP_AMT
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(263, 38)
        Me.LayoutControlItem18.Text = "Amount:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(56, 17)
        '
        'LayoutControlGroup10
        '
        Me.LayoutControlGroup10.AppearanceGroup.Options.UseTextOptions = True
        Me.LayoutControlGroup10.AppearanceGroup.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LayoutControlGroup10.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.LayoutControlGroup10.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.EmptySpaceItem2, Me.LayoutControlItem22, Me.LayoutControlItem23, Me.EmptySpaceItem7, Me.EmptySpaceItem1})
        Me.LayoutControlGroup10.Location = New System.Drawing.Point(287, 139)
        Me.LayoutControlGroup10.Name = "LayoutControlGroup10"
        Me.LayoutControlGroup10.OptionsTableLayoutItem.ColumnIndex = 1
        Me.LayoutControlGroup10.OptionsTableLayoutItem.RowIndex = 1
        Me.LayoutControlGroup10.Size = New System.Drawing.Size(287, 139)
        Me.LayoutControlGroup10.Text = "REPORT SETTINGS"
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(263, 10)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.LNK_REP_SETTING
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 10)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(263, 32)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.LNK_SAVEOPNING
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(263, 32)
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'EmptySpaceItem7
        '
        Me.EmptySpaceItem7.AllowHotTrack = False
        Me.EmptySpaceItem7.Location = New System.Drawing.Point(0, 84)
        Me.EmptySpaceItem7.Name = "EmptySpaceItem7"
        Me.EmptySpaceItem7.Size = New System.Drawing.Size(263, 10)
        Me.EmptySpaceItem7.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 42)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(263, 10)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.AllowHtmlStringInCaption = True
        Me.LayoutControlGroup4.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup4.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup4.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem25})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(590, 0)
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.OptionsCustomization.AllowDrag = DevExpress.XtraLayout.ItemDragDropMode.Disable
        Me.LayoutControlGroup4.OptionsCustomization.AllowDrop = DevExpress.XtraLayout.ItemDragDropMode.Disable
        Me.LayoutControlGroup4.OptionsTableLayoutItem.ColumnIndex = 1
        Me.LayoutControlGroup4.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup4.ShowInCustomizationForm = False
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(590, 315)
        Me.LayoutControlGroup4.Text = "<color=0, 0, 255>GREY</color> <b>STOCK</b>"
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.ChartCtrl_Grey
        Me.LayoutControlItem25.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(574, 278)
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextVisible = False
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.AllowHtmlStringInCaption = True
        Me.LayoutControlGroup5.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup5.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup5.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem27})
        Me.LayoutControlGroup5.Location = New System.Drawing.Point(590, 315)
        Me.LayoutControlGroup5.Name = "LayoutControlGroup5"
        Me.LayoutControlGroup5.OptionsCustomization.AllowDrag = DevExpress.XtraLayout.ItemDragDropMode.Disable
        Me.LayoutControlGroup5.OptionsCustomization.AllowDrop = DevExpress.XtraLayout.ItemDragDropMode.Disable
        Me.LayoutControlGroup5.OptionsTableLayoutItem.ColumnIndex = 1
        Me.LayoutControlGroup5.OptionsTableLayoutItem.RowIndex = 1
        Me.LayoutControlGroup5.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup5.ShowInCustomizationForm = False
        Me.LayoutControlGroup5.Size = New System.Drawing.Size(590, 315)
        Me.LayoutControlGroup5.Text = "<color=0, 0, 255>FINISH</color> <b>STOCK</b>"
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.ChartCtrl_Finish
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(574, 278)
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem27.TextVisible = False
        '
        'LayoutControlGroup6
        '
        Me.LayoutControlGroup6.AllowHtmlStringInCaption = True
        Me.LayoutControlGroup6.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup6.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup6.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroup6.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem26})
        Me.LayoutControlGroup6.Location = New System.Drawing.Point(0, 315)
        Me.LayoutControlGroup6.Name = "LayoutControlGroup6"
        Me.LayoutControlGroup6.OptionsCustomization.AllowDrag = DevExpress.XtraLayout.ItemDragDropMode.Disable
        Me.LayoutControlGroup6.OptionsCustomization.AllowDrop = DevExpress.XtraLayout.ItemDragDropMode.Disable
        Me.LayoutControlGroup6.OptionsTableLayoutItem.RowIndex = 1
        Me.LayoutControlGroup6.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup6.ShowInCustomizationForm = False
        Me.LayoutControlGroup6.Size = New System.Drawing.Size(590, 315)
        Me.LayoutControlGroup6.Text = "<color=0, 0, 255>MILL</color> <b>STOCK</b>"
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.ChartCtrl_Mill
        Me.LayoutControlItem26.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(574, 278)
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'STYLE_CTRL
        '
        Me.STYLE_CTRL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLE_CTRL.Appearance.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Location = New System.Drawing.Point(1059, 694)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(125, 22)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 13
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(929, 694)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(126, 22)
        Me.BTN_PREVIEW.StyleController = Me.LayoutControl1
        Me.BTN_PREVIEW.TabIndex = 12
        Me.BTN_PREVIEW.Text = "Preview [F6]"
        '
        'CMB_STOCK_ON
        '
        Me.CMB_STOCK_ON.EnterMoveNextControl = True
        Me.CMB_STOCK_ON.Location = New System.Drawing.Point(100, 36)
        Me.CMB_STOCK_ON.Name = "CMB_STOCK_ON"
        Me.CMB_STOCK_ON.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STOCK_ON.Properties.Items.AddRange(New Object() {"PIECES", "QUANTITY"})
        Me.CMB_STOCK_ON.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_STOCK_ON.Size = New System.Drawing.Size(294, 24)
        Me.CMB_STOCK_ON.StyleController = Me.LayoutControl1
        Me.CMB_STOCK_ON.TabIndex = 9
        '
        'CMB_STOCK_TYPE
        '
        Me.CMB_STOCK_TYPE.EnterMoveNextControl = True
        Me.CMB_STOCK_TYPE.Location = New System.Drawing.Point(490, 8)
        Me.CMB_STOCK_TYPE.Name = "CMB_STOCK_TYPE"
        Me.CMB_STOCK_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STOCK_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_STOCK_TYPE.Size = New System.Drawing.Size(174, 24)
        Me.CMB_STOCK_TYPE.StyleController = Me.LayoutControl1
        Me.CMB_STOCK_TYPE.TabIndex = 8
        '
        'CMB_REP_LYOUT
        '
        Me.CMB_REP_LYOUT.EnterMoveNextControl = True
        Me.CMB_REP_LYOUT.Location = New System.Drawing.Point(760, 36)
        Me.CMB_REP_LYOUT.Name = "CMB_REP_LYOUT"
        Me.CMB_REP_LYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_REP_LYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_REP_LYOUT.Size = New System.Drawing.Size(424, 24)
        Me.CMB_REP_LYOUT.StyleController = Me.LayoutControl1
        Me.CMB_REP_LYOUT.TabIndex = 7
        '
        'TXT_DT_TO
        '
        Me.TXT_DT_TO.EditValue = New Date(2020, 7, 29, 17, 14, 37, 649)
        Me.TXT_DT_TO.EnterMoveNextControl = True
        Me.TXT_DT_TO.Location = New System.Drawing.Point(296, 8)
        Me.TXT_DT_TO.Name = "TXT_DT_TO"
        Me.TXT_DT_TO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DT_TO.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DT_TO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_DT_TO.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DT_TO.Properties.NullDate = New Date(2020, 7, 29, 17, 15, 12, 363)
        Me.TXT_DT_TO.Size = New System.Drawing.Size(98, 24)
        Me.TXT_DT_TO.StyleController = Me.LayoutControl1
        Me.TXT_DT_TO.TabIndex = 5
        '
        'TXT_DT_FROM
        '
        Me.TXT_DT_FROM.EditValue = New Date(2020, 7, 29, 17, 14, 29, 487)
        Me.TXT_DT_FROM.EnterMoveNextControl = True
        Me.TXT_DT_FROM.Location = New System.Drawing.Point(100, 8)
        Me.TXT_DT_FROM.Name = "TXT_DT_FROM"
        Me.TXT_DT_FROM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DT_FROM.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DT_FROM.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_DT_FROM.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DT_FROM.Properties.NullDate = New Date(2020, 7, 29, 17, 15, 12, 363)
        Me.TXT_DT_FROM.Size = New System.Drawing.Size(100, 24)
        Me.TXT_DT_FROM.StyleController = Me.LayoutControl1
        Me.TXT_DT_FROM.TabIndex = 4
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.Location = New System.Drawing.Point(760, 8)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.AllowMouseWheel = False
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMPANY.Size = New System.Drawing.Size(424, 24)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 6
        '
        'Root
        '
        Me.Root.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Root.AppearanceItemCaption.Options.UseFont = True
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem5, Me.LayoutControlItem10, Me.EmptySpaceItem3, Me.LayoutControlItem11, Me.LayoutControlItem13, Me.LayoutControlItem7, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem4, Me.LayoutControlItem14, Me.LayoutControlItem21})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(6, 6, 6, 6)
        Me.Root.Size = New System.Drawing.Size(1192, 724)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CMB_COMPANY
        Me.LayoutControlItem3.Location = New System.Drawing.Point(660, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(520, 28)
        Me.LayoutControlItem3.Text = "Company:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(89, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.CMB_STOCK_ON
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(390, 28)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(390, 28)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(390, 28)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.Text = "Stock on:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(89, 17)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem10.Location = New System.Drawing.Point(921, 686)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 686)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(791, 26)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.BTN_CLOSE
        Me.LayoutControlItem11.Location = New System.Drawing.Point(1051, 686)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(129, 26)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(129, 26)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(129, 26)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.LayoutControl3
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlItem13.Size = New System.Drawing.Size(1180, 630)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.CMB_STOCK_TYPE
        Me.LayoutControlItem7.Location = New System.Drawing.Point(390, 0)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(270, 28)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(270, 28)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(270, 28)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.Text = "Stock Types:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(89, 17)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TXT_DT_FROM
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(196, 28)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(196, 28)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(196, 28)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.Text = "Report From:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(89, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TXT_DT_TO
        Me.LayoutControlItem2.Location = New System.Drawing.Point(196, 0)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(194, 28)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(194, 28)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(194, 28)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.Text = "To:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(89, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CMB_REP_LYOUT
        Me.LayoutControlItem4.Location = New System.Drawing.Point(660, 28)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(520, 28)
        Me.LayoutControlItem4.Text = "Report Layout:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(89, 17)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.CMB_REP_TYPE
        Me.LayoutControlItem14.Location = New System.Drawing.Point(390, 28)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(270, 28)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(270, 28)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(270, 28)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.Text = "Report Type:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(89, 17)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.BTN_LOAD
        Me.LayoutControlItem21.Location = New System.Drawing.Point(791, 686)
        Me.LayoutControlItem21.MaxSize = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem21.MinSize = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem21.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.TP_MAIN
        Me.TAB_CTRL.Size = New System.Drawing.Size(1211, 731)
        Me.TAB_CTRL.TabIndex = 1
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_MAIN, Me.TP_PREVIEW})
        Me.TAB_CTRL.Transition.AllowTransition = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_CTRL.Transition.EasingMode = DevExpress.Data.Utils.EasingMode.EaseInOut
        Me.TAB_CTRL.Transition.TransitionType = PushTransition2
        '
        'TP_MAIN
        '
        Me.TP_MAIN.Controls.Add(Me.PBAR_CTRL)
        Me.TP_MAIN.Controls.Add(Me.LayoutControl1)
        Me.TP_MAIN.Name = "TP_MAIN"
        Me.TP_MAIN.Size = New System.Drawing.Size(1209, 706)
        Me.TP_MAIN.Text = "MAIN"
        '
        'PBAR_CTRL
        '
        Me.PBAR_CTRL.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR_CTRL.EditValue = 60
        Me.PBAR_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.PBAR_CTRL.Name = "PBAR_CTRL"
        Me.PBAR_CTRL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR_CTRL.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR_CTRL.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR_CTRL.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PBAR_CTRL.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR_CTRL.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR_CTRL.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR_CTRL.Properties.Step = 1
        Me.PBAR_CTRL.Size = New System.Drawing.Size(1209, 4)
        Me.PBAR_CTRL.TabIndex = 1
        '
        'TP_PREVIEW
        '
        Me.TP_PREVIEW.Controls.Add(Me.LayoutControl2)
        Me.TP_PREVIEW.Name = "TP_PREVIEW"
        Me.TP_PREVIEW.Size = New System.Drawing.Size(1209, 706)
        Me.TP_PREVIEW.Text = "PREVIEW"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.GARRETRA_PREVIEW)
        Me.LayoutControl2.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup1
        Me.LayoutControl2.Size = New System.Drawing.Size(1209, 706)
        Me.LayoutControl2.StyleController = Me.STYLE_CTRL
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'GARRETRA_PREVIEW
        '
        Me.GARRETRA_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.GARRETRA_PREVIEW.Appearance.Options.UseFont = True
        Me.GARRETRA_PREVIEW.Location = New System.Drawing.Point(8, 8)
        Me.GARRETRA_PREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GARRETRA_PREVIEW.Name = "GARRETRA_PREVIEW"
        Me.GARRETRA_PREVIEW.Size = New System.Drawing.Size(1193, 664)
        Me.GARRETRA_PREVIEW.TabIndex = 14
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Location = New System.Drawing.Point(1076, 676)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_BACK.Size = New System.Drawing.Size(125, 22)
        Me.BTN_BACK.StyleController = Me.LayoutControl2
        Me.BTN_BACK.TabIndex = 13
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.EmptySpaceItem5, Me.LayoutControlItem24})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(6, 6, 6, 6)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1209, 706)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.BTN_BACK
        Me.LayoutControlItem12.Location = New System.Drawing.Point(1068, 668)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(129, 26)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(129, 26)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(129, 26)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(0, 668)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(1068, 26)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.GARRETRA_PREVIEW
        Me.LayoutControlItem24.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(1197, 668)
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextVisible = False
        '
        'XtraStock_Report
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1211, 731)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.IconOptions.Icon = CType(resources.GetObject("XtraStock_Report.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "XtraStock_Report"
        Me.ShowInTaskbar = False
        Me.Text = "XtraStock_Report"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CMB_REP_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.ChartCtrl_Finish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartCtrl_Mill, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartCtrl_Grey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_COLL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_OP_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_OP_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_OP_QTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STOCK_ON.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STOCK_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_REP_LYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_FROM.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_FROM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.TP_MAIN.ResumeLayout(False)
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_PREVIEW.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
