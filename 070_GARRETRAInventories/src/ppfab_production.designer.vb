Partial Class ppfab_production
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TableColumnDefinition1 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition1 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement1 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TableColumnDefinition2 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition2 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement2 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ppfab_production))
        Me.Tvcol_con_location = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.Tvcol_pro_location = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.BtnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.HLinkSaveConsumptoin = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.BtnRefresh = New DevExpress.XtraEditors.SimpleButton()
        Me.SearchLukup_Consum = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SRCH_CONUMVIEW = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.SearchLukup_Prod = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SRCH_PROVIEW = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnPrint = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.TxtConQty = New DevExpress.XtraEditors.TextEdit()
        Me.TxtProQty = New DevExpress.XtraEditors.TextEdit()
        Me.FlxConsumption = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FlxProduction = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtRemarks = New DevExpress.XtraEditors.TextEdit()
        Me.TxtRefNo = New DevExpress.XtraEditors.TextEdit()
        Me.TxtDate = New DevExpress.XtraEditors.DateEdit()
        Me.TxtVoucher = New DevExpress.XtraEditors.SpinEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.StyleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.TabCtrl = New DevExpress.XtraTab.XtraTabControl()
        Me.Tp_home = New DevExpress.XtraTab.XtraTabPage()
        Me.Tp_Preview = New DevExpress.XtraTab.XtraTabPage()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.SearchLukup_Consum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SRCH_CONUMVIEW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchLukup_Prod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SRCH_PROVIEW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtConQty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtProQty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlxConsumption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlxProduction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtRemarks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtRefNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVoucher.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCtrl.SuspendLayout()
        Me.Tp_home.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tvcol_con_location
        '
        Me.Tvcol_con_location.Caption = "location"
        Me.Tvcol_con_location.Name = "Tvcol_con_location"
        Me.Tvcol_con_location.Visible = True
        Me.Tvcol_con_location.VisibleIndex = 0
        '
        'Tvcol_pro_location
        '
        Me.Tvcol_pro_location.Caption = "location"
        Me.Tvcol_pro_location.Name = "Tvcol_pro_location"
        Me.Tvcol_pro_location.Visible = True
        Me.Tvcol_pro_location.VisibleIndex = 0
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.BtnDelete)
        Me.LayoutControl1.Controls.Add(Me.HLinkSaveConsumptoin)
        Me.LayoutControl1.Controls.Add(Me.BtnRefresh)
        Me.LayoutControl1.Controls.Add(Me.SearchLukup_Consum)
        Me.LayoutControl1.Controls.Add(Me.SearchLukup_Prod)
        Me.LayoutControl1.Controls.Add(Me.BtnSave)
        Me.LayoutControl1.Controls.Add(Me.BtnPrint)
        Me.LayoutControl1.Controls.Add(Me.BtnClose)
        Me.LayoutControl1.Controls.Add(Me.TxtConQty)
        Me.LayoutControl1.Controls.Add(Me.TxtProQty)
        Me.LayoutControl1.Controls.Add(Me.FlxConsumption)
        Me.LayoutControl1.Controls.Add(Me.FlxProduction)
        Me.LayoutControl1.Controls.Add(Me.TxtRemarks)
        Me.LayoutControl1.Controls.Add(Me.TxtRefNo)
        Me.LayoutControl1.Controls.Add(Me.TxtDate)
        Me.LayoutControl1.Controls.Add(Me.TxtVoucher)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1003, 496)
        Me.LayoutControl1.StyleController = Me.StyleCtrl
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'BtnDelete
        '
        Me.BtnDelete.Location = New System.Drawing.Point(384, 467)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnDelete.Size = New System.Drawing.Size(117, 22)
        Me.BtnDelete.StyleController = Me.LayoutControl1
        Me.BtnDelete.TabIndex = 20
        Me.BtnDelete.TabStop = False
        Me.BtnDelete.Text = "Delete [Ctrl+Del]"
        '
        'HLinkSaveConsumptoin
        '
        Me.HLinkSaveConsumptoin.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HLinkSaveConsumptoin.Appearance.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HLinkSaveConsumptoin.Appearance.Options.UseFont = True
        Me.HLinkSaveConsumptoin.Appearance.Options.UseLinkColor = True
        Me.HLinkSaveConsumptoin.Location = New System.Drawing.Point(7, 439)
        Me.HLinkSaveConsumptoin.Name = "HLinkSaveConsumptoin"
        Me.HLinkSaveConsumptoin.Size = New System.Drawing.Size(302, 17)
        Me.HLinkSaveConsumptoin.StyleController = Me.LayoutControl1
        Me.HLinkSaveConsumptoin.TabIndex = 20
        Me.HLinkSaveConsumptoin.Text = "Save Consumption and Move to Production [Esc]"
        '
        'BtnRefresh
        '
        Me.BtnRefresh.Location = New System.Drawing.Point(505, 467)
        Me.BtnRefresh.Name = "BtnRefresh"
        Me.BtnRefresh.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnRefresh.Size = New System.Drawing.Size(118, 22)
        Me.BtnRefresh.StyleController = Me.LayoutControl1
        Me.BtnRefresh.TabIndex = 19
        Me.BtnRefresh.TabStop = False
        Me.BtnRefresh.Text = "Refresh [F5]"
        '
        'SearchLukup_Consum
        '
        Me.SearchLukup_Consum.EnterMoveNextControl = True
        Me.SearchLukup_Consum.Location = New System.Drawing.Point(568, 35)
        Me.SearchLukup_Consum.Name = "SearchLukup_Consum"
        Me.SearchLukup_Consum.Properties.AllowMouseWheel = False
        Me.SearchLukup_Consum.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFit
        Me.SearchLukup_Consum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SearchLukup_Consum.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SearchLukup_Consum.Properties.NullText = ""
        Me.SearchLukup_Consum.Properties.PopupView = Me.SRCH_CONUMVIEW
        Me.SearchLukup_Consum.Properties.ShowClearButton = False
        Me.SearchLukup_Consum.Properties.ShowFooter = False
        Me.SearchLukup_Consum.Properties.UseCtrlScroll = True
        Me.SearchLukup_Consum.Properties.ViewType = DevExpress.XtraEditors.Repository.GridLookUpViewType.TileView
        Me.SearchLukup_Consum.Size = New System.Drawing.Size(428, 24)
        Me.SearchLukup_Consum.StyleController = Me.LayoutControl1
        Me.SearchLukup_Consum.TabIndex = 7
        '
        'SRCH_CONUMVIEW
        '
        Me.SRCH_CONUMVIEW.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.Tvcol_con_location})
        Me.SRCH_CONUMVIEW.Name = "SRCH_CONUMVIEW"
        Me.SRCH_CONUMVIEW.OptionsBehavior.AllowMousePanning = False
        Me.SRCH_CONUMVIEW.OptionsBehavior.AllowSmoothScrolling = True
        Me.SRCH_CONUMVIEW.OptionsBehavior.AutoPopulateColumns = False
        Me.SRCH_CONUMVIEW.OptionsFind.Behavior = DevExpress.XtraEditors.FindPanelBehavior.Filter
        Me.SRCH_CONUMVIEW.OptionsFind.Condition = DevExpress.Data.Filtering.FilterCondition.Contains
        Me.SRCH_CONUMVIEW.OptionsFind.FindFilterColumns = "acname"
        Me.SRCH_CONUMVIEW.OptionsFind.ShowClearButton = False
        Me.SRCH_CONUMVIEW.OptionsFind.ShowCloseButton = False
        Me.SRCH_CONUMVIEW.OptionsTiles.AllowPressAnimation = False
        Me.SRCH_CONUMVIEW.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(12, 8, 12, 8)
        Me.SRCH_CONUMVIEW.OptionsTiles.IndentBetweenGroups = 0
        Me.SRCH_CONUMVIEW.OptionsTiles.IndentBetweenItems = 0
        Me.SRCH_CONUMVIEW.OptionsTiles.ItemSize = New System.Drawing.Size(248, 30)
        Me.SRCH_CONUMVIEW.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.List
        Me.SRCH_CONUMVIEW.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.SRCH_CONUMVIEW.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.SRCH_CONUMVIEW.OptionsTiles.RowCount = 0
        Me.SRCH_CONUMVIEW.TileColumns.Add(TableColumnDefinition1)
        TableRowDefinition1.Length.Value = 19.0R
        Me.SRCH_CONUMVIEW.TileRows.Add(TableRowDefinition1)
        TileViewItemElement1.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement1.Appearance.Normal.ForeColor = System.Drawing.Color.DodgerBlue
        TileViewItemElement1.Appearance.Normal.Options.UseFont = True
        TileViewItemElement1.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement1.Column = Me.Tvcol_con_location
        TileViewItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement1.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement1.Text = "Tvcol_con_location"
        TileViewItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        Me.SRCH_CONUMVIEW.TileTemplate.Add(TileViewItemElement1)
        '
        'SearchLukup_Prod
        '
        Me.SearchLukup_Prod.EnterMoveNextControl = True
        Me.SearchLukup_Prod.Location = New System.Drawing.Point(111, 35)
        Me.SearchLukup_Prod.Name = "SearchLukup_Prod"
        Me.SearchLukup_Prod.Properties.AllowMouseWheel = False
        Me.SearchLukup_Prod.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFit
        Me.SearchLukup_Prod.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SearchLukup_Prod.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SearchLukup_Prod.Properties.NullText = ""
        Me.SearchLukup_Prod.Properties.PopupView = Me.SRCH_PROVIEW
        Me.SearchLukup_Prod.Properties.ShowClearButton = False
        Me.SearchLukup_Prod.Properties.ShowFooter = False
        Me.SearchLukup_Prod.Properties.UseCtrlScroll = True
        Me.SearchLukup_Prod.Properties.ViewType = DevExpress.XtraEditors.Repository.GridLookUpViewType.TileView
        Me.SearchLukup_Prod.Size = New System.Drawing.Size(349, 24)
        Me.SearchLukup_Prod.StyleController = Me.LayoutControl1
        Me.SearchLukup_Prod.TabIndex = 6
        '
        'SRCH_PROVIEW
        '
        Me.SRCH_PROVIEW.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.Tvcol_pro_location})
        Me.SRCH_PROVIEW.Name = "SRCH_PROVIEW"
        Me.SRCH_PROVIEW.OptionsBehavior.AllowMousePanning = False
        Me.SRCH_PROVIEW.OptionsBehavior.AllowSmoothScrolling = True
        Me.SRCH_PROVIEW.OptionsBehavior.AutoPopulateColumns = False
        Me.SRCH_PROVIEW.OptionsFind.Behavior = DevExpress.XtraEditors.FindPanelBehavior.Filter
        Me.SRCH_PROVIEW.OptionsFind.Condition = DevExpress.Data.Filtering.FilterCondition.Contains
        Me.SRCH_PROVIEW.OptionsFind.FindFilterColumns = "acname"
        Me.SRCH_PROVIEW.OptionsFind.ShowClearButton = False
        Me.SRCH_PROVIEW.OptionsFind.ShowCloseButton = False
        Me.SRCH_PROVIEW.OptionsTiles.AllowPressAnimation = False
        Me.SRCH_PROVIEW.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(12, 8, 12, 8)
        Me.SRCH_PROVIEW.OptionsTiles.IndentBetweenGroups = 0
        Me.SRCH_PROVIEW.OptionsTiles.IndentBetweenItems = 0
        Me.SRCH_PROVIEW.OptionsTiles.ItemSize = New System.Drawing.Size(248, 30)
        Me.SRCH_PROVIEW.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.List
        Me.SRCH_PROVIEW.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.SRCH_PROVIEW.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.SRCH_PROVIEW.OptionsTiles.RowCount = 0
        Me.SRCH_PROVIEW.TileColumns.Add(TableColumnDefinition2)
        TableRowDefinition2.Length.Value = 19.0R
        Me.SRCH_PROVIEW.TileRows.Add(TableRowDefinition2)
        TileViewItemElement2.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement2.Appearance.Normal.ForeColor = System.Drawing.Color.DodgerBlue
        TileViewItemElement2.Appearance.Normal.Options.UseFont = True
        TileViewItemElement2.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement2.Column = Me.Tvcol_pro_location
        TileViewItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement2.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement2.Text = "Tvcol_pro_location"
        TileViewItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        Me.SRCH_PROVIEW.TileTemplate.Add(TileViewItemElement2)
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(627, 467)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnSave.Size = New System.Drawing.Size(126, 22)
        Me.BtnSave.StyleController = Me.LayoutControl1
        Me.BtnSave.TabIndex = 18
        Me.BtnSave.Text = "Save [Ctrl+S]"
        '
        'BtnPrint
        '
        Me.BtnPrint.Enabled = False
        Me.BtnPrint.Location = New System.Drawing.Point(757, 467)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnPrint.Size = New System.Drawing.Size(114, 22)
        Me.BtnPrint.StyleController = Me.LayoutControl1
        Me.BtnPrint.TabIndex = 17
        Me.BtnPrint.Text = "Preview [Ctrl+P]"
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(875, 467)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnClose.Size = New System.Drawing.Size(121, 22)
        Me.BtnClose.StyleController = Me.LayoutControl1
        Me.BtnClose.TabIndex = 16
        Me.BtnClose.Text = "Close [F9]"
        '
        'TxtConQty
        '
        Me.TxtConQty.EditValue = "0.000"
        Me.TxtConQty.EnterMoveNextControl = True
        Me.TxtConQty.Location = New System.Drawing.Point(902, 439)
        Me.TxtConQty.Name = "TxtConQty"
        Me.TxtConQty.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConQty.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.Blue
        Me.TxtConQty.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtConQty.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TxtConQty.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.TxtConQty.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TxtConQty.Properties.Mask.EditMask = "f3"
        Me.TxtConQty.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TxtConQty.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtConQty.Properties.ReadOnly = True
        Me.TxtConQty.Size = New System.Drawing.Size(94, 24)
        Me.TxtConQty.StyleController = Me.LayoutControl1
        Me.TxtConQty.TabIndex = 15
        Me.TxtConQty.TabStop = False
        '
        'TxtProQty
        '
        Me.TxtProQty.EditValue = "0.000"
        Me.TxtProQty.EnterMoveNextControl = True
        Me.TxtProQty.Location = New System.Drawing.Point(902, 249)
        Me.TxtProQty.Name = "TxtProQty"
        Me.TxtProQty.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProQty.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.Blue
        Me.TxtProQty.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtProQty.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TxtProQty.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.TxtProQty.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TxtProQty.Properties.Mask.EditMask = "f3"
        Me.TxtProQty.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TxtProQty.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtProQty.Properties.ReadOnly = True
        Me.TxtProQty.Size = New System.Drawing.Size(94, 24)
        Me.TxtProQty.StyleController = Me.LayoutControl1
        Me.TxtProQty.TabIndex = 14
        Me.TxtProQty.TabStop = False
        '
        'FlxConsumption
        '
        Me.FlxConsumption.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FlxConsumption.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FlxConsumption.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FlxConsumption.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.FlxConsumption.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FlxConsumption.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FlxConsumption.Location = New System.Drawing.Point(10, 301)
        Me.FlxConsumption.Name = "FlxConsumption"
        Me.FlxConsumption.Rows.DefaultSize = 19
        Me.FlxConsumption.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FlxConsumption.ShowCellLabels = True
        Me.FlxConsumption.ShowCursor = True
        Me.FlxConsumption.Size = New System.Drawing.Size(983, 131)
        Me.FlxConsumption.TabIndex = 13
        '
        'FlxProduction
        '
        Me.FlxProduction.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FlxProduction.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FlxProduction.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FlxProduction.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.FlxProduction.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FlxProduction.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FlxProduction.Location = New System.Drawing.Point(10, 87)
        Me.FlxProduction.Name = "FlxProduction"
        Me.FlxProduction.Rows.DefaultSize = 19
        Me.FlxProduction.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FlxProduction.ShowCellLabels = True
        Me.FlxProduction.ShowCursor = True
        Me.FlxProduction.Size = New System.Drawing.Size(983, 155)
        Me.FlxProduction.TabIndex = 12
        '
        'TxtRemarks
        '
        Me.TxtRemarks.EnterMoveNextControl = True
        Me.TxtRemarks.Location = New System.Drawing.Point(835, 7)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(161, 24)
        Me.TxtRemarks.StyleController = Me.LayoutControl1
        Me.TxtRemarks.TabIndex = 6
        '
        'TxtRefNo
        '
        Me.TxtRefNo.EnterMoveNextControl = True
        Me.TxtRefNo.Location = New System.Drawing.Point(324, 7)
        Me.TxtRefNo.Name = "TxtRefNo"
        Me.TxtRefNo.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtRefNo.Properties.MaxLength = 10
        Me.TxtRefNo.Size = New System.Drawing.Size(136, 24)
        Me.TxtRefNo.StyleController = Me.LayoutControl1
        Me.TxtRefNo.TabIndex = 5
        Me.TxtRefNo.TabStop = False
        '
        'TxtDate
        '
        Me.TxtDate.EditValue = New Date(2021, 4, 1, 0, 0, 0, 0)
        Me.TxtDate.EnterMoveNextControl = True
        Me.TxtDate.Location = New System.Drawing.Point(568, 7)
        Me.TxtDate.Name = "TxtDate"
        Me.TxtDate.Properties.AllowMouseWheel = False
        Me.TxtDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TxtDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TxtDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TxtDate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtDate.Properties.TodayDate = New Date(2020, 7, 7, 19, 7, 43, 0)
        Me.TxtDate.Size = New System.Drawing.Size(159, 24)
        Me.TxtDate.StyleController = Me.LayoutControl1
        Me.TxtDate.TabIndex = 4
        '
        'TxtVoucher
        '
        Me.TxtVoucher.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TxtVoucher.EnterMoveNextControl = True
        Me.TxtVoucher.Location = New System.Drawing.Point(111, 7)
        Me.TxtVoucher.Name = "TxtVoucher"
        Me.TxtVoucher.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TxtVoucher.Properties.Mask.EditMask = "f0"
        Me.TxtVoucher.Properties.SpinStyle = DevExpress.XtraEditors.Controls.SpinStyles.Vertical
        Me.TxtVoucher.Size = New System.Drawing.Size(105, 24)
        Me.TxtVoucher.StyleController = Me.LayoutControl1
        Me.TxtVoucher.TabIndex = 4
        '
        'Root
        '
        Me.Root.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Root.AppearanceItemCaption.Options.UseFont = True
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem9, Me.EmptySpaceItem2, Me.LayoutControlItem10, Me.EmptySpaceItem3, Me.LayoutControlItem13, Me.LayoutControlItem12, Me.LayoutControlItem11, Me.EmptySpaceItem1, Me.LayoutControlGroup1, Me.LayoutControlGroup2, Me.LayoutControlItem14, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem15, Me.LayoutControlItem16})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.Root.Size = New System.Drawing.Size(1003, 496)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TxtVoucher
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(213, 28)
        Me.LayoutControlItem1.Text = "Document No.:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(101, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TxtDate
        Me.LayoutControlItem2.Location = New System.Drawing.Point(457, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(267, 28)
        Me.LayoutControlItem2.Text = "Date:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(101, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.TxtRefNo
        Me.LayoutControlItem3.Location = New System.Drawing.Point(213, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(244, 28)
        Me.LayoutControlItem3.Text = "Ref. No.:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(101, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.TxtRemarks
        Me.LayoutControlItem4.Location = New System.Drawing.Point(724, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(269, 28)
        Me.LayoutControlItem4.Text = "Remarks:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(101, 17)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.TxtProQty
        Me.LayoutControlItem9.Location = New System.Drawing.Point(791, 242)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(202, 28)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(202, 28)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(202, 28)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.Text = "Total KG:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(101, 17)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 242)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(791, 28)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.TxtConQty
        Me.LayoutControlItem10.Location = New System.Drawing.Point(791, 432)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(202, 28)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(202, 28)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(202, 28)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.Text = "Total KG:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(101, 17)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(306, 432)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(485, 28)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.BtnSave
        Me.LayoutControlItem13.Location = New System.Drawing.Point(620, 460)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.BtnPrint
        Me.LayoutControlItem12.Location = New System.Drawing.Point(750, 460)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(118, 26)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(118, 26)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(118, 26)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.BtnClose
        Me.LayoutControlItem11.Location = New System.Drawing.Point(868, 460)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 460)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(377, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup1.AppearanceGroup.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseForeColor = True
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem8})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 270)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(993, 162)
        Me.LayoutControlGroup1.Text = "CONSUMPTION [PRESS SHIFT+DEL TO DELETE ROW]"
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.FlxConsumption
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(987, 135)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup2.AppearanceGroup.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlGroup2.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup2.AppearanceGroup.Options.UseForeColor = True
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem7})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(993, 186)
        Me.LayoutControlGroup2.Text = "PRODUCTION [PRESS SHIFT+DEL TO DELETE ROW]"
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.FlxProduction
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(0, 159)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(104, 159)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(987, 159)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.SearchLukup_Prod
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(457, 28)
        Me.LayoutControlItem14.Text = "Produced at:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(101, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.SearchLukup_Consum
        Me.LayoutControlItem5.Location = New System.Drawing.Point(457, 28)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(536, 28)
        Me.LayoutControlItem5.Text = "Consumed from:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(101, 17)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BtnRefresh
        Me.LayoutControlItem6.Location = New System.Drawing.Point(498, 460)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(122, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(122, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(122, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.HLinkSaveConsumptoin
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 432)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(306, 28)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.BtnDelete
        Me.LayoutControlItem16.Location = New System.Drawing.Point(377, 460)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(121, 26)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(121, 26)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(121, 26)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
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
        'TabCtrl
        '
        Me.TabCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCtrl.Location = New System.Drawing.Point(0, 0)
        Me.TabCtrl.Name = "TabCtrl"
        Me.TabCtrl.SelectedTabPage = Me.Tp_home
        Me.TabCtrl.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabCtrl.Size = New System.Drawing.Size(1005, 521)
        Me.TabCtrl.TabIndex = 1
        Me.TabCtrl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Tp_home, Me.Tp_Preview})
        '
        'Tp_home
        '
        Me.Tp_home.Controls.Add(Me.LayoutControl1)
        Me.Tp_home.Name = "Tp_home"
        Me.Tp_home.Size = New System.Drawing.Size(1003, 496)
        Me.Tp_home.Text = "HOME"
        '
        'Tp_Preview
        '
        Me.Tp_Preview.Name = "Tp_Preview"
        Me.Tp_Preview.Size = New System.Drawing.Size(1003, 496)
        Me.Tp_Preview.Text = "PREVIEW"
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "GridColumn1"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'ppfab_production
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1005, 521)
        Me.Controls.Add(Me.TabCtrl)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("ppfab_production.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ppfab_production"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ppfab_production"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.SearchLukup_Consum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SRCH_CONUMVIEW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchLukup_Prod.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SRCH_PROVIEW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtConQty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtProQty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlxConsumption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlxProduction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtRemarks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtRefNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVoucher.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCtrl.ResumeLayout(False)
        Me.Tp_home.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
