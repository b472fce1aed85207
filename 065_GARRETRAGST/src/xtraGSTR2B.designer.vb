Partial Class xtraGSTR2B
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraGSTR2B))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.btnDelSavedData = New DevExpress.XtraEditors.SimpleButton()
        Me.TSShowCleared = New DevExpress.XtraEditors.ToggleSwitch()
        Me.TxtDataTo = New DevExpress.XtraEditors.TextEdit()
        Me.TxtDataFrom = New DevExpress.XtraEditors.TextEdit()
        Me.TxtDiff = New DevExpress.XtraEditors.TextEdit()
        Me.GrdCtrlSum = New DevExpress.XtraGrid.GridControl()
        Me.GridViewSum = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BtnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnPreview = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnMatch = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnEdtExcel = New DevExpress.XtraEditors.ButtonEdit()
        Me.CMB_MONTHS = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.StyleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.TabCtrl = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTPHome = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTPView = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.CmbAction = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BtnActionAply = New DevExpress.XtraEditors.SimpleButton()
        Me.HLinkExpGSTIN = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.HLinkExpMonth = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.GrdCtrlView = New DevExpress.XtraGrid.GridControl()
        Me.GridViewView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BtnBack_DataView = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LblMatchHeader = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.XtraTPPrint = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.BtnBack_PrintView = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ImgList = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.TSShowCleared.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDataTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDataFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDiff.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdCtrlSum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewSum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnEdtExcel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MONTHS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCtrl.SuspendLayout()
        Me.XtraTPHome.SuspendLayout()
        Me.XtraTPView.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.CmbAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdCtrlView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblMatchHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTPPrint.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.btnDelSavedData)
        Me.LayoutControl1.Controls.Add(Me.TSShowCleared)
        Me.LayoutControl1.Controls.Add(Me.TxtDataTo)
        Me.LayoutControl1.Controls.Add(Me.TxtDataFrom)
        Me.LayoutControl1.Controls.Add(Me.TxtDiff)
        Me.LayoutControl1.Controls.Add(Me.GrdCtrlSum)
        Me.LayoutControl1.Controls.Add(Me.BtnClose)
        Me.LayoutControl1.Controls.Add(Me.BtnPreview)
        Me.LayoutControl1.Controls.Add(Me.BtnMatch)
        Me.LayoutControl1.Controls.Add(Me.BtnEdtExcel)
        Me.LayoutControl1.Controls.Add(Me.CMB_MONTHS)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1012, 557)
        Me.LayoutControl1.StyleController = Me.StyleCtrl
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'btnDelSavedData
        '
        Me.btnDelSavedData.Location = New System.Drawing.Point(490, 528)
        Me.btnDelSavedData.Name = "btnDelSavedData"
        Me.btnDelSavedData.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnDelSavedData.Size = New System.Drawing.Size(128, 22)
        Me.btnDelSavedData.StyleController = Me.LayoutControl1
        Me.btnDelSavedData.TabIndex = 11
        Me.btnDelSavedData.Text = "Delete Saved Data"
        '
        'TSShowCleared
        '
        Me.TSShowCleared.EnterMoveNextControl = True
        Me.TSShowCleared.Location = New System.Drawing.Point(492, 35)
        Me.TSShowCleared.Name = "TSShowCleared"
        Me.TSShowCleared.Properties.FullFocusRect = True
        Me.TSShowCleared.Properties.OffText = "Off"
        Me.TSShowCleared.Properties.OnText = "On"
        Me.TSShowCleared.Properties.ShowText = False
        Me.TSShowCleared.Size = New System.Drawing.Size(66, 22)
        Me.TSShowCleared.StyleController = Me.LayoutControl1
        Me.TSShowCleared.TabIndex = 17
        '
        'TxtDataTo
        '
        Me.TxtDataTo.EnterMoveNextControl = True
        Me.TxtDataTo.Location = New System.Drawing.Point(893, 35)
        Me.TxtDataTo.Name = "TxtDataTo"
        Me.TxtDataTo.Properties.ReadOnly = True
        Me.TxtDataTo.Size = New System.Drawing.Size(112, 24)
        Me.TxtDataTo.StyleController = Me.LayoutControl1
        Me.TxtDataTo.TabIndex = 16
        Me.TxtDataTo.TabStop = False
        '
        'TxtDataFrom
        '
        Me.TxtDataFrom.EnterMoveNextControl = True
        Me.TxtDataFrom.Location = New System.Drawing.Point(893, 7)
        Me.TxtDataFrom.Name = "TxtDataFrom"
        Me.TxtDataFrom.Properties.ReadOnly = True
        Me.TxtDataFrom.Size = New System.Drawing.Size(112, 24)
        Me.TxtDataFrom.StyleController = Me.LayoutControl1
        Me.TxtDataFrom.TabIndex = 15
        Me.TxtDataFrom.TabStop = False
        '
        'TxtDiff
        '
        Me.TxtDiff.EditValue = "1"
        Me.TxtDiff.EnterMoveNextControl = True
        Me.TxtDiff.Location = New System.Drawing.Point(210, 35)
        Me.TxtDiff.Name = "TxtDiff"
        Me.TxtDiff.Properties.Appearance.Options.UseTextOptions = True
        Me.TxtDiff.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TxtDiff.Properties.Mask.EditMask = "f2"
        Me.TxtDiff.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TxtDiff.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtDiff.Size = New System.Drawing.Size(75, 24)
        Me.TxtDiff.StyleController = Me.LayoutControl1
        Me.TxtDiff.TabIndex = 14
        '
        'GrdCtrlSum
        '
        Me.GrdCtrlSum.Location = New System.Drawing.Point(7, 63)
        Me.GrdCtrlSum.MainView = Me.GridViewSum
        Me.GrdCtrlSum.Name = "GrdCtrlSum"
        Me.GrdCtrlSum.Size = New System.Drawing.Size(998, 461)
        Me.GrdCtrlSum.TabIndex = 13
        Me.GrdCtrlSum.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSum})
        '
        'GridViewSum
        '
        Me.GridViewSum.Appearance.FocusedCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridViewSum.Appearance.FocusedCell.Options.UseFont = True
        Me.GridViewSum.Appearance.FocusedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridViewSum.Appearance.FocusedRow.Options.UseFont = True
        Me.GridViewSum.Appearance.FooterPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridViewSum.Appearance.FooterPanel.Options.UseFont = True
        Me.GridViewSum.Appearance.GroupFooter.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridViewSum.Appearance.GroupFooter.ForeColor = System.Drawing.Color.Blue
        Me.GridViewSum.Appearance.GroupFooter.Options.UseFont = True
        Me.GridViewSum.Appearance.GroupFooter.Options.UseForeColor = True
        Me.GridViewSum.Appearance.GroupPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridViewSum.Appearance.GroupPanel.ForeColor = System.Drawing.Color.Blue
        Me.GridViewSum.Appearance.GroupPanel.Options.UseFont = True
        Me.GridViewSum.Appearance.GroupPanel.Options.UseForeColor = True
        Me.GridViewSum.Appearance.GroupRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridViewSum.Appearance.GroupRow.ForeColor = System.Drawing.Color.Blue
        Me.GridViewSum.Appearance.GroupRow.Options.UseFont = True
        Me.GridViewSum.Appearance.GroupRow.Options.UseForeColor = True
        Me.GridViewSum.Appearance.HeaderPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridViewSum.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.Black
        Me.GridViewSum.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridViewSum.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.GridViewSum.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GridViewSum.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridViewSum.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridViewSum.Appearance.Row.Options.UseFont = True
        Me.GridViewSum.Appearance.SelectedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridViewSum.Appearance.SelectedRow.Options.UseFont = True
        Me.GridViewSum.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridViewSum.GridControl = Me.GrdCtrlSum
        Me.GridViewSum.Name = "GridViewSum"
        Me.GridViewSum.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridViewSum.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridViewSum.OptionsBehavior.ReadOnly = True
        Me.GridViewSum.OptionsCustomization.AllowColumnMoving = False
        Me.GridViewSum.OptionsCustomization.AllowSort = False
        Me.GridViewSum.OptionsView.AllowCellMerge = True
        Me.GridViewSum.OptionsView.ShowFooter = True
        Me.GridViewSum.OptionsView.ShowGroupPanel = False
        Me.GridViewSum.OptionsView.ShowIndicator = False
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(883, 528)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnClose.Size = New System.Drawing.Size(122, 22)
        Me.BtnClose.StyleController = Me.LayoutControl1
        Me.BtnClose.TabIndex = 12
        Me.BtnClose.Text = "Close [F9]"
        '
        'BtnPreview
        '
        Me.BtnPreview.Enabled = False
        Me.BtnPreview.Location = New System.Drawing.Point(758, 528)
        Me.BtnPreview.Name = "BtnPreview"
        Me.BtnPreview.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnPreview.Size = New System.Drawing.Size(121, 22)
        Me.BtnPreview.StyleController = Me.LayoutControl1
        Me.BtnPreview.TabIndex = 11
        Me.BtnPreview.Text = "Preview [Ctrl+P]"
        '
        'BtnMatch
        '
        Me.BtnMatch.Location = New System.Drawing.Point(622, 528)
        Me.BtnMatch.Name = "BtnMatch"
        Me.BtnMatch.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnMatch.Size = New System.Drawing.Size(132, 22)
        Me.BtnMatch.StyleController = Me.LayoutControl1
        Me.BtnMatch.TabIndex = 10
        Me.BtnMatch.Text = "Match [F5]"
        '
        'BtnEdtExcel
        '
        Me.BtnEdtExcel.EnterMoveNextControl = True
        Me.BtnEdtExcel.Location = New System.Drawing.Point(210, 7)
        Me.BtnEdtExcel.Name = "BtnEdtExcel"
        Me.BtnEdtExcel.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.BtnEdtExcel.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.BtnEdtExcel.Size = New System.Drawing.Size(591, 24)
        Me.BtnEdtExcel.StyleController = Me.LayoutControl1
        Me.BtnEdtExcel.TabIndex = 8
        '
        'CMB_MONTHS
        '
        Me.CMB_MONTHS.Location = New System.Drawing.Point(611, 35)
        Me.CMB_MONTHS.Name = "CMB_MONTHS"
        Me.CMB_MONTHS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MONTHS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_MONTHS.Size = New System.Drawing.Size(190, 24)
        Me.CMB_MONTHS.StyleController = Me.LayoutControl1
        Me.CMB_MONTHS.TabIndex = 18
        '
        'Root
        '
        Me.Root.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Root.AppearanceItemCaption.Options.UseFont = True
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.EmptySpaceItem1, Me.LayoutControlItem1, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem2, Me.LayoutControlItem5, Me.LayoutControlItem14, Me.LayoutControlItem4, Me.LayoutControlItem15, Me.LayoutControlItem16, Me.LayoutControlItem17, Me.LayoutControlItem18})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.Root.ShowInCustomizationForm = False
        Me.Root.Size = New System.Drawing.Size(1012, 557)
        Me.Root.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 521)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(483, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.BtnMatch
        Me.LayoutControlItem1.Location = New System.Drawing.Point(615, 521)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BtnPreview
        Me.LayoutControlItem6.Location = New System.Drawing.Point(751, 521)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BtnClose
        Me.LayoutControlItem7.Location = New System.Drawing.Point(876, 521)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(126, 26)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(126, 26)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(126, 26)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.GrdCtrlSum
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(1002, 465)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.BtnEdtExcel
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(798, 28)
        Me.LayoutControlItem5.Text = "GSTR-2B Excel file (*.xlsx):"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(200, 17)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.TxtDiff
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(282, 28)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(282, 28)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(282, 28)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.Text = "GST amount difference (+/-):"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(200, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.TxtDataFrom
        Me.LayoutControlItem4.Location = New System.Drawing.Point(798, 0)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(204, 28)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(204, 28)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(204, 28)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.Text = "2B Data from:"
        Me.LayoutControlItem4.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(83, 17)
        Me.LayoutControlItem4.TextToControlDistance = 5
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.TxtDataTo
        Me.LayoutControlItem15.Location = New System.Drawing.Point(798, 28)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(204, 28)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(204, 28)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(204, 28)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.Text = "2B Data to:    "
        Me.LayoutControlItem15.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(83, 17)
        Me.LayoutControlItem15.TextToControlDistance = 5
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.TSShowCleared
        Me.LayoutControlItem16.Location = New System.Drawing.Point(282, 28)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(273, 28)
        Me.LayoutControlItem16.Text = "Show reconciled documents only"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(200, 17)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.CMB_MONTHS
        Me.LayoutControlItem17.Location = New System.Drawing.Point(555, 28)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(243, 28)
        Me.LayoutControlItem17.Text = "Month:"
        Me.LayoutControlItem17.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(44, 17)
        Me.LayoutControlItem17.TextToControlDistance = 5
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.btnDelSavedData
        Me.LayoutControlItem18.Location = New System.Drawing.Point(483, 521)
        Me.LayoutControlItem18.MaxSize = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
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
        Me.TabCtrl.SelectedTabPage = Me.XtraTPHome
        Me.TabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabCtrl.Size = New System.Drawing.Size(1014, 582)
        Me.TabCtrl.TabIndex = 1
        Me.TabCtrl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTPHome, Me.XtraTPView, Me.XtraTPPrint})
        Me.TabCtrl.Transition.AllowTransition = DevExpress.Utils.DefaultBoolean.[True]
        '
        'XtraTPHome
        '
        Me.XtraTPHome.Controls.Add(Me.LayoutControl1)
        Me.XtraTPHome.Name = "XtraTPHome"
        Me.XtraTPHome.Size = New System.Drawing.Size(1012, 557)
        Me.XtraTPHome.Text = "Home"
        '
        'XtraTPView
        '
        Me.XtraTPView.Controls.Add(Me.LayoutControl3)
        Me.XtraTPView.Name = "XtraTPView"
        Me.XtraTPView.Size = New System.Drawing.Size(1012, 557)
        Me.XtraTPView.Text = "DataView"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.CmbAction)
        Me.LayoutControl3.Controls.Add(Me.BtnActionAply)
        Me.LayoutControl3.Controls.Add(Me.HLinkExpGSTIN)
        Me.LayoutControl3.Controls.Add(Me.HLinkExpMonth)
        Me.LayoutControl3.Controls.Add(Me.GrdCtrlView)
        Me.LayoutControl3.Controls.Add(Me.BtnBack_DataView)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.LayoutControlGroup2
        Me.LayoutControl3.Size = New System.Drawing.Size(1012, 557)
        Me.LayoutControl3.StyleController = Me.StyleCtrl
        Me.LayoutControl3.TabIndex = 0
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'CmbAction
        '
        Me.CmbAction.Location = New System.Drawing.Point(248, 7)
        Me.CmbAction.Name = "CmbAction"
        Me.CmbAction.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbAction.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbAction.Size = New System.Drawing.Size(497, 24)
        Me.CmbAction.StyleController = Me.LayoutControl3
        Me.CmbAction.TabIndex = 19
        '
        'BtnActionAply
        '
        Me.BtnActionAply.Location = New System.Drawing.Point(749, 7)
        Me.BtnActionAply.Name = "BtnActionAply"
        Me.BtnActionAply.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnActionAply.Size = New System.Drawing.Size(124, 24)
        Me.BtnActionAply.StyleController = Me.LayoutControl3
        Me.BtnActionAply.TabIndex = 18
        Me.BtnActionAply.Text = "Apply [Ctrl+S]"
        '
        'HLinkExpGSTIN
        '
        Me.HLinkExpGSTIN.Location = New System.Drawing.Point(106, 7)
        Me.HLinkExpGSTIN.Name = "HLinkExpGSTIN"
        Me.HLinkExpGSTIN.Size = New System.Drawing.Size(91, 17)
        Me.HLinkExpGSTIN.StyleController = Me.LayoutControl3
        Me.HLinkExpGSTIN.TabIndex = 16
        Me.HLinkExpGSTIN.Text = "Collapse GSTIN"
        '
        'HLinkExpMonth
        '
        Me.HLinkExpMonth.Location = New System.Drawing.Point(7, 7)
        Me.HLinkExpMonth.Name = "HLinkExpMonth"
        Me.HLinkExpMonth.Size = New System.Drawing.Size(95, 17)
        Me.HLinkExpMonth.StyleController = Me.LayoutControl3
        Me.HLinkExpMonth.TabIndex = 15
        Me.HLinkExpMonth.Text = "Collapse Month"
        '
        'GrdCtrlView
        '
        Me.GrdCtrlView.Location = New System.Drawing.Point(7, 56)
        Me.GrdCtrlView.MainView = Me.GridViewView
        Me.GrdCtrlView.Name = "GrdCtrlView"
        Me.GrdCtrlView.Size = New System.Drawing.Size(998, 494)
        Me.GrdCtrlView.TabIndex = 14
        Me.GrdCtrlView.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewView})
        '
        'GridViewView
        '
        Me.GridViewView.Appearance.FocusedCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridViewView.Appearance.FocusedCell.Options.UseFont = True
        Me.GridViewView.Appearance.FocusedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridViewView.Appearance.FocusedRow.Options.UseFont = True
        Me.GridViewView.Appearance.FooterPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridViewView.Appearance.FooterPanel.Options.UseFont = True
        Me.GridViewView.Appearance.GroupFooter.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridViewView.Appearance.GroupFooter.ForeColor = System.Drawing.Color.Blue
        Me.GridViewView.Appearance.GroupFooter.Options.UseFont = True
        Me.GridViewView.Appearance.GroupFooter.Options.UseForeColor = True
        Me.GridViewView.Appearance.GroupPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridViewView.Appearance.GroupPanel.ForeColor = System.Drawing.Color.Blue
        Me.GridViewView.Appearance.GroupPanel.Options.UseFont = True
        Me.GridViewView.Appearance.GroupPanel.Options.UseForeColor = True
        Me.GridViewView.Appearance.GroupRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridViewView.Appearance.GroupRow.ForeColor = System.Drawing.Color.Blue
        Me.GridViewView.Appearance.GroupRow.Options.UseFont = True
        Me.GridViewView.Appearance.GroupRow.Options.UseForeColor = True
        Me.GridViewView.Appearance.HeaderPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridViewView.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.Black
        Me.GridViewView.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridViewView.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.GridViewView.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GridViewView.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridViewView.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridViewView.Appearance.Row.Options.UseFont = True
        Me.GridViewView.Appearance.SelectedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridViewView.Appearance.SelectedRow.Options.UseFont = True
        Me.GridViewView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridViewView.GridControl = Me.GrdCtrlView
        Me.GridViewView.Name = "GridViewView"
        Me.GridViewView.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridViewView.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridViewView.OptionsBehavior.ReadOnly = True
        Me.GridViewView.OptionsCustomization.AllowColumnMoving = False
        Me.GridViewView.OptionsCustomization.AllowSort = False
        Me.GridViewView.OptionsView.ShowFooter = True
        Me.GridViewView.OptionsView.ShowGroupPanel = False
        Me.GridViewView.OptionsView.ShowIndicator = False
        '
        'BtnBack_DataView
        '
        Me.BtnBack_DataView.Location = New System.Drawing.Point(877, 7)
        Me.BtnBack_DataView.Name = "BtnBack_DataView"
        Me.BtnBack_DataView.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnBack_DataView.Size = New System.Drawing.Size(128, 22)
        Me.BtnBack_DataView.StyleController = Me.LayoutControl3
        Me.BtnBack_DataView.TabIndex = 12
        Me.BtnBack_DataView.Text = "Back [Esc]"
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem9, Me.LblMatchHeader, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem3, Me.LayoutControlItem10, Me.LayoutControlItem11})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1012, 557)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.GrdCtrlView
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 49)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(1002, 498)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LblMatchHeader
        '
        Me.LblMatchHeader.AllowHotTrack = False
        Me.LblMatchHeader.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMatchHeader.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LblMatchHeader.AppearanceItemCaption.Options.UseFont = True
        Me.LblMatchHeader.AppearanceItemCaption.Options.UseForeColor = True
        Me.LblMatchHeader.AppearanceItemCaption.Options.UseTextOptions = True
        Me.LblMatchHeader.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LblMatchHeader.Location = New System.Drawing.Point(0, 28)
        Me.LblMatchHeader.Name = "LblMatchHeader"
        Me.LblMatchHeader.Size = New System.Drawing.Size(1002, 21)
        Me.LblMatchHeader.TextSize = New System.Drawing.Size(130, 17)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.CmbAction
        Me.LayoutControlItem12.Location = New System.Drawing.Point(194, 0)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(548, 28)
        Me.LayoutControlItem12.Text = "Action:"
        Me.LayoutControlItem12.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(42, 17)
        Me.LayoutControlItem12.TextToControlDistance = 5
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.BtnActionAply
        Me.LayoutControlItem13.Location = New System.Drawing.Point(742, 0)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(128, 28)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(128, 28)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(128, 28)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.BtnBack_DataView
        Me.LayoutControlItem3.Location = New System.Drawing.Point(870, 0)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(132, 28)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.HLinkExpMonth
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(99, 28)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.HLinkExpGSTIN
        Me.LayoutControlItem11.Location = New System.Drawing.Point(99, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(95, 28)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'XtraTPPrint
        '
        Me.XtraTPPrint.Controls.Add(Me.LayoutControl2)
        Me.XtraTPPrint.Name = "XtraTPPrint"
        Me.XtraTPPrint.Size = New System.Drawing.Size(1012, 557)
        Me.XtraTPPrint.Text = "PrintPreview"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.BtnBack_PrintView)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup1
        Me.LayoutControl2.Size = New System.Drawing.Size(1012, 557)
        Me.LayoutControl2.StyleController = Me.StyleCtrl
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'BtnBack_PrintView
        '
        Me.BtnBack_PrintView.Location = New System.Drawing.Point(873, 528)
        Me.BtnBack_PrintView.Name = "BtnBack_PrintView"
        Me.BtnBack_PrintView.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnBack_PrintView.Size = New System.Drawing.Size(132, 22)
        Me.BtnBack_PrintView.StyleController = Me.LayoutControl2
        Me.BtnBack_PrintView.TabIndex = 11
        Me.BtnBack_PrintView.Text = "Back [Esc]"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.EmptySpaceItem2, Me.LayoutControlItem8, Me.EmptySpaceItem3})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1012, 557)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(1002, 521)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BtnBack_PrintView
        Me.LayoutControlItem8.Location = New System.Drawing.Point(866, 521)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 521)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(866, 26)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'ImgList
        '
        Me.ImgList.ImageStream = CType(resources.GetObject("ImgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgList.Images.SetKeyName(0, "save.png")
        Me.ImgList.Images.SetKeyName(1, "Block-icon.png")
        '
        'xtraGSTR2B
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1014, 582)
        Me.Controls.Add(Me.TabCtrl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraGSTR2B.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraGSTR2B"
        Me.Text = "xtraGSTR-2B"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.TSShowCleared.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDataTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDataFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDiff.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdCtrlSum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewSum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnEdtExcel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MONTHS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCtrl.ResumeLayout(False)
        Me.XtraTPHome.ResumeLayout(False)
        Me.XtraTPView.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.CmbAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdCtrlView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblMatchHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTPPrint.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
