Partial Class xtrarRconcileGSTR2
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtrarRconcileGSTR2))
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_LOD_FIX = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_MANUAL = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_FIX = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_INC_HANDWORK = New DevExpress.XtraEditors.CheckEdit()
        Me.FLX_GSTR2_TOT = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_LOADJSON = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_GSTR1_TOT = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CMB_DATA = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_MATCH = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_GSTR1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FLX_GSTR2 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_JSON = New DevExpress.XtraEditors.ButtonEdit()
        Me.CMB_MONTH = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LBL_GSTR1_MSG = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LBL_GSTR2_MSG = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LBL_COUNTER = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem6 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.TMR = New System.Windows.Forms.Timer(Me.components)
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CHK_INC_HANDWORK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_GSTR2_TOT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_GSTR1_TOT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DATA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_GSTR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_GSTR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_JSON.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MONTH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LBL_GSTR1_MSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LBL_GSTR2_MSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LBL_COUNTER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'STYLE_CTRL
        '
        Me.STYLE_CTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLE_CTRL.Appearance.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLE_CTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLE_CTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLE_CTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLE_CTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLE_CTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.BTN_LOD_FIX)
        Me.LayoutControl1.Controls.Add(Me.BTN_MANUAL)
        Me.LayoutControl1.Controls.Add(Me.BTN_FIX)
        Me.LayoutControl1.Controls.Add(Me.BTN_PREVIEW)
        Me.LayoutControl1.Controls.Add(Me.CHK_INC_HANDWORK)
        Me.LayoutControl1.Controls.Add(Me.FLX_GSTR2_TOT)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOADJSON)
        Me.LayoutControl1.Controls.Add(Me.FLX_GSTR1_TOT)
        Me.LayoutControl1.Controls.Add(Me.CMB_DATA)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.BTN_MATCH)
        Me.LayoutControl1.Controls.Add(Me.FLX_GSTR1)
        Me.LayoutControl1.Controls.Add(Me.FLX_GSTR2)
        Me.LayoutControl1.Controls.Add(Me.TXT_JSON)
        Me.LayoutControl1.Controls.Add(Me.CMB_MONTH)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(412, 239, 250, 350))
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1030, 447)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'BTN_LOD_FIX
        '
        Me.BTN_LOD_FIX.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOD_FIX.Appearance.Options.UseFont = True
        Me.BTN_LOD_FIX.Location = New System.Drawing.Point(6, 418)
        Me.BTN_LOD_FIX.Name = "BTN_LOD_FIX"
        Me.BTN_LOD_FIX.Size = New System.Drawing.Size(122, 23)
        Me.BTN_LOD_FIX.StyleController = Me.LayoutControl1
        Me.BTN_LOD_FIX.TabIndex = 11
        Me.BTN_LOD_FIX.TabStop = False
        Me.BTN_LOD_FIX.Text = "Load Fixed Data"
        '
        'BTN_MANUAL
        '
        Me.BTN_MANUAL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_MANUAL.Appearance.Options.UseFont = True
        Me.BTN_MANUAL.Location = New System.Drawing.Point(532, 418)
        Me.BTN_MANUAL.Name = "BTN_MANUAL"
        Me.BTN_MANUAL.Size = New System.Drawing.Size(123, 23)
        Me.BTN_MANUAL.StyleController = Me.LayoutControl1
        Me.BTN_MANUAL.TabIndex = 11
        Me.BTN_MANUAL.Text = "Match Manual [F3]"
        '
        'BTN_FIX
        '
        Me.BTN_FIX.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_FIX.Appearance.Options.UseFont = True
        Me.BTN_FIX.Location = New System.Drawing.Point(782, 418)
        Me.BTN_FIX.Name = "BTN_FIX"
        Me.BTN_FIX.Size = New System.Drawing.Size(121, 23)
        Me.BTN_FIX.StyleController = Me.LayoutControl1
        Me.BTN_FIX.TabIndex = 11
        Me.BTN_FIX.Text = "Fix [Ctrl+F7]"
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(659, 418)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(119, 23)
        Me.BTN_PREVIEW.StyleController = Me.LayoutControl1
        Me.BTN_PREVIEW.TabIndex = 10
        Me.BTN_PREVIEW.Text = "Preview [Ctrl+P]"
        '
        'CHK_INC_HANDWORK
        '
        Me.CHK_INC_HANDWORK.EnterMoveNextControl = True
        Me.CHK_INC_HANDWORK.Location = New System.Drawing.Point(506, 6)
        Me.CHK_INC_HANDWORK.Name = "CHK_INC_HANDWORK"
        Me.CHK_INC_HANDWORK.Properties.Caption = "Include Handwork Inward"
        Me.CHK_INC_HANDWORK.Size = New System.Drawing.Size(169, 20)
        Me.CHK_INC_HANDWORK.StyleController = Me.LayoutControl1
        Me.CHK_INC_HANDWORK.TabIndex = 11
        '
        'FLX_GSTR2_TOT
        '
        Me.FLX_GSTR2_TOT.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_GSTR2_TOT.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_GSTR2_TOT.ColumnInfo = "5,1,0,0,0,105,Columns:"
        Me.FLX_GSTR2_TOT.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_GSTR2_TOT.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FLX_GSTR2_TOT.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_GSTR2_TOT.Location = New System.Drawing.Point(6, 183)
        Me.FLX_GSTR2_TOT.Name = "FLX_GSTR2_TOT"
        Me.FLX_GSTR2_TOT.Rows.Count = 1
        Me.FLX_GSTR2_TOT.Rows.DefaultSize = 21
        Me.FLX_GSTR2_TOT.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_GSTR2_TOT.Size = New System.Drawing.Size(1018, 23)
        Me.FLX_GSTR2_TOT.StyleInfo = resources.GetString("FLX_GSTR2_TOT.StyleInfo")
        Me.FLX_GSTR2_TOT.TabIndex = 8
        '
        'BTN_LOADJSON
        '
        Me.BTN_LOADJSON.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOADJSON.Appearance.Options.UseFont = True
        Me.BTN_LOADJSON.Location = New System.Drawing.Point(281, 418)
        Me.BTN_LOADJSON.Name = "BTN_LOADJSON"
        Me.BTN_LOADJSON.Size = New System.Drawing.Size(122, 23)
        Me.BTN_LOADJSON.StyleController = Me.LayoutControl1
        Me.BTN_LOADJSON.TabIndex = 10
        Me.BTN_LOADJSON.Text = "Load Data [F5]"
        '
        'FLX_GSTR1_TOT
        '
        Me.FLX_GSTR1_TOT.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_GSTR1_TOT.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_GSTR1_TOT.ColumnInfo = "5,1,0,0,0,105,Columns:"
        Me.FLX_GSTR1_TOT.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_GSTR1_TOT.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FLX_GSTR1_TOT.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_GSTR1_TOT.Location = New System.Drawing.Point(6, 391)
        Me.FLX_GSTR1_TOT.Name = "FLX_GSTR1_TOT"
        Me.FLX_GSTR1_TOT.Rows.Count = 1
        Me.FLX_GSTR1_TOT.Rows.DefaultSize = 21
        Me.FLX_GSTR1_TOT.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_GSTR1_TOT.Size = New System.Drawing.Size(1018, 23)
        Me.FLX_GSTR1_TOT.StyleInfo = resources.GetString("FLX_GSTR1_TOT.StyleInfo")
        Me.FLX_GSTR1_TOT.TabIndex = 7
        '
        'CMB_DATA
        '
        Me.CMB_DATA.EnterMoveNextControl = True
        Me.CMB_DATA.Location = New System.Drawing.Point(406, 32)
        Me.CMB_DATA.Name = "CMB_DATA"
        Me.CMB_DATA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DATA.Properties.Items.AddRange(New Object() {"B2B", "CDN"})
        Me.CMB_DATA.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_DATA.Size = New System.Drawing.Size(96, 22)
        Me.CMB_DATA.StyleController = Me.LayoutControl1
        Me.CMB_DATA.TabIndex = 8
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(907, 418)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(117, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 10
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_MATCH
        '
        Me.BTN_MATCH.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_MATCH.Appearance.Options.UseFont = True
        Me.BTN_MATCH.Location = New System.Drawing.Point(407, 418)
        Me.BTN_MATCH.Name = "BTN_MATCH"
        Me.BTN_MATCH.Size = New System.Drawing.Size(121, 23)
        Me.BTN_MATCH.StyleController = Me.LayoutControl1
        Me.BTN_MATCH.TabIndex = 9
        Me.BTN_MATCH.Text = "Reconcile [F6]"
        '
        'FLX_GSTR1
        '
        Me.FLX_GSTR1.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_GSTR1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_GSTR1.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_GSTR1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_GSTR1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_GSTR1.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_GSTR1.Location = New System.Drawing.Point(6, 227)
        Me.FLX_GSTR1.Name = "FLX_GSTR1"
        Me.FLX_GSTR1.Rows.DefaultSize = 22
        Me.FLX_GSTR1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_GSTR1.Size = New System.Drawing.Size(1018, 160)
        Me.FLX_GSTR1.StyleInfo = resources.GetString("FLX_GSTR1.StyleInfo")
        Me.FLX_GSTR1.TabIndex = 6
        '
        'FLX_GSTR2
        '
        Me.FLX_GSTR2.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_GSTR2.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_GSTR2.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_GSTR2.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_GSTR2.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_GSTR2.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_GSTR2.Location = New System.Drawing.Point(6, 74)
        Me.FLX_GSTR2.Name = "FLX_GSTR2"
        Me.FLX_GSTR2.Rows.DefaultSize = 22
        Me.FLX_GSTR2.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_GSTR2.Size = New System.Drawing.Size(1018, 105)
        Me.FLX_GSTR2.StyleInfo = resources.GetString("FLX_GSTR2.StyleInfo")
        Me.FLX_GSTR2.TabIndex = 5
        '
        'TXT_JSON
        '
        Me.TXT_JSON.EnterMoveNextControl = True
        Me.TXT_JSON.Location = New System.Drawing.Point(113, 6)
        Me.TXT_JSON.Name = "TXT_JSON"
        Me.TXT_JSON.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TXT_JSON.Properties.ReadOnly = True
        Me.TXT_JSON.Size = New System.Drawing.Size(389, 22)
        Me.TXT_JSON.StyleController = Me.LayoutControl1
        Me.TXT_JSON.TabIndex = 4
        Me.TXT_JSON.TabStop = False
        '
        'CMB_MONTH
        '
        Me.CMB_MONTH.Location = New System.Drawing.Point(113, 32)
        Me.CMB_MONTH.Name = "CMB_MONTH"
        Me.CMB_MONTH.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MONTH.Size = New System.Drawing.Size(182, 22)
        Me.CMB_MONTH.StyleController = Me.LayoutControl1
        Me.CMB_MONTH.TabIndex = 7
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem3, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem4, Me.LayoutControlItem8, Me.LayoutControlItem2, Me.LayoutControlItem5, Me.LBL_GSTR1_MSG, Me.EmptySpaceItem1, Me.LBL_GSTR2_MSG, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.EmptySpaceItem3, Me.LBL_COUNTER, Me.EmptySpaceItem5, Me.LayoutControlItem12, Me.LayoutControlItem11, Me.EmptySpaceItem6, Me.LayoutControlItem17, Me.EmptySpaceItem4})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1030, 447)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TXT_JSON
        Me.LayoutControlItem1.CustomizationFormText = "GSTR-1 JSON file:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(500, 26)
        Me.LayoutControlItem1.Text = "GSTR-1 JSON file:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(104, 16)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.FLX_GSTR1
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 221)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(1022, 164)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_MATCH
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(401, 412)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BTN_CLOSE
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(901, 412)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CMB_MONTH
        Me.LayoutControlItem4.CustomizationFormText = "Month:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(293, 26)
        Me.LayoutControlItem4.Text = "Month:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(104, 16)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.CMB_DATA
        Me.LayoutControlItem8.CustomizationFormText = "Data of:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(293, 26)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(207, 26)
        Me.LayoutControlItem8.Text = "Data of:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(104, 16)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.FLX_GSTR2
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 68)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(1022, 109)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.FLX_GSTR1_TOT
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 385)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(0, 27)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(104, 27)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(1022, 27)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LBL_GSTR1_MSG
        '
        Me.LBL_GSTR1_MSG.AllowHotTrack = False
        Me.LBL_GSTR1_MSG.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_GSTR1_MSG.AppearanceItemCaption.ForeColor = System.Drawing.Color.Blue
        Me.LBL_GSTR1_MSG.AppearanceItemCaption.Options.UseFont = True
        Me.LBL_GSTR1_MSG.AppearanceItemCaption.Options.UseForeColor = True
        Me.LBL_GSTR1_MSG.CustomizationFormText = "EmptySpaceItem2"
        Me.LBL_GSTR1_MSG.Location = New System.Drawing.Point(0, 204)
        Me.LBL_GSTR1_MSG.Name = "LBL_GSTR1_MSG"
        Me.LBL_GSTR1_MSG.Size = New System.Drawing.Size(1022, 17)
        Me.LBL_GSTR1_MSG.TextSize = New System.Drawing.Size(104, 0)
        Me.LBL_GSTR1_MSG.TextVisible = True
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(673, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(180, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LBL_GSTR2_MSG
        '
        Me.LBL_GSTR2_MSG.AllowHotTrack = False
        Me.LBL_GSTR2_MSG.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_GSTR2_MSG.AppearanceItemCaption.ForeColor = System.Drawing.Color.Blue
        Me.LBL_GSTR2_MSG.AppearanceItemCaption.Options.UseFont = True
        Me.LBL_GSTR2_MSG.AppearanceItemCaption.Options.UseForeColor = True
        Me.LBL_GSTR2_MSG.CustomizationFormText = "LBL_MSG"
        Me.LBL_GSTR2_MSG.Location = New System.Drawing.Point(0, 52)
        Me.LBL_GSTR2_MSG.Name = "LBL_GSTR2_MSG"
        Me.LBL_GSTR2_MSG.Size = New System.Drawing.Size(293, 16)
        Me.LBL_GSTR2_MSG.TextSize = New System.Drawing.Size(104, 0)
        Me.LBL_GSTR2_MSG.TextVisible = True
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.BTN_LOADJSON
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(275, 412)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.FLX_GSTR2_TOT
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 177)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(0, 27)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(104, 27)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(1022, 27)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(653, 412)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.BTN_FIX
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(776, 412)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EmptySpaceItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.EmptySpaceItem3.AppearanceItemCaption.Options.UseFont = True
        Me.EmptySpaceItem3.AppearanceItemCaption.Options.UseForeColor = True
        Me.EmptySpaceItem3.CustomizationFormText = "Double Click on GSTR-2 data or Press Ctrl+Enter to Open Voucher"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(293, 52)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(560, 16)
        Me.EmptySpaceItem3.Text = "Double Click on GSTR-2 data or Press Ctrl+Enter to Open Voucher"
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(104, 0)
        Me.EmptySpaceItem3.TextVisible = True
        '
        'LBL_COUNTER
        '
        Me.LBL_COUNTER.AllowHotTrack = False
        Me.LBL_COUNTER.AppearanceItemCaption.Font = New System.Drawing.Font("Times New Roman", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_COUNTER.AppearanceItemCaption.ForeColor = System.Drawing.Color.Blue
        Me.LBL_COUNTER.AppearanceItemCaption.Options.UseFont = True
        Me.LBL_COUNTER.AppearanceItemCaption.Options.UseForeColor = True
        Me.LBL_COUNTER.AppearanceItemCaption.Options.UseTextOptions = True
        Me.LBL_COUNTER.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LBL_COUNTER.CustomizationFormText = "#"
        Me.LBL_COUNTER.Location = New System.Drawing.Point(853, 0)
        Me.LBL_COUNTER.Name = "LBL_COUNTER"
        Me.LBL_COUNTER.Size = New System.Drawing.Size(169, 52)
        Me.LBL_COUNTER.Text = "#"
        Me.LBL_COUNTER.TextSize = New System.Drawing.Size(104, 0)
        Me.LBL_COUNTER.TextVisible = True
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EmptySpaceItem5.AppearanceItemCaption.ForeColor = System.Drawing.Color.Blue
        Me.EmptySpaceItem5.AppearanceItemCaption.Options.UseFont = True
        Me.EmptySpaceItem5.AppearanceItemCaption.Options.UseForeColor = True
        Me.EmptySpaceItem5.AppearanceItemCaption.Options.UseTextOptions = True
        Me.EmptySpaceItem5.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.EmptySpaceItem5.CustomizationFormText = "MATCHES"
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(853, 52)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(169, 16)
        Me.EmptySpaceItem5.Text = "MATCHES"
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(104, 0)
        Me.EmptySpaceItem5.TextVisible = True
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.BTN_MANUAL
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(526, 412)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(127, 27)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(127, 27)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(127, 27)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.CHK_INC_HANDWORK
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(500, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(173, 26)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'EmptySpaceItem6
        '
        Me.EmptySpaceItem6.AllowHotTrack = False
        Me.EmptySpaceItem6.CustomizationFormText = "EmptySpaceItem6"
        Me.EmptySpaceItem6.Location = New System.Drawing.Point(500, 26)
        Me.EmptySpaceItem6.Name = "EmptySpaceItem6"
        Me.EmptySpaceItem6.Size = New System.Drawing.Size(353, 26)
        Me.EmptySpaceItem6.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.BTN_LOD_FIX
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 412)
        Me.LayoutControlItem17.MaxSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem17.MinSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem17.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.CustomizationFormText = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(126, 412)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(149, 27)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'PBAR
        '
        Me.PBAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR.EditValue = "20"
        Me.PBAR.Location = New System.Drawing.Point(0, 0)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.PercentView = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(1036, 6)
        Me.PBAR.TabIndex = 1
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 6)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TAB_CTRL.Size = New System.Drawing.Size(1036, 475)
        Me.TAB_CTRL.TabIndex = 2
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.LayoutControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(1030, 447)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl2)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(1030, 447)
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
        Me.LayoutControl2.Size = New System.Drawing.Size(1030, 447)
        Me.LayoutControl2.StyleController = Me.STYLE_CTRL
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(909, 418)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(115, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl2
        Me.BTN_BACK.TabIndex = 12
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPREVIEW.Appearance.Options.UseFont = True
        Me.SASPREVIEW.Location = New System.Drawing.Point(6, 6)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(1018, 408)
        Me.SASPREVIEW.TabIndex = 4
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem15, Me.LayoutControlItem16, Me.EmptySpaceItem2})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1030, 447)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.SASPREVIEW
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(1022, 412)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.BTN_BACK
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(903, 412)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(119, 27)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(119, 27)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(119, 27)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 412)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(903, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'TMR
        '
        Me.TMR.Interval = 2000
        '
        'xtrarRconcileGSTR2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1036, 481)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Controls.Add(Me.PBAR)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xtrarRconcileGSTR2"
        Me.Text = "xtraGST2JsonCompare"
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CHK_INC_HANDWORK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_GSTR2_TOT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_GSTR1_TOT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DATA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_GSTR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_GSTR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_JSON.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MONTH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LBL_GSTR1_MSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LBL_GSTR2_MSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LBL_COUNTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
