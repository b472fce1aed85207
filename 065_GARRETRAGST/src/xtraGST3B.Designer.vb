Partial Class xtraGST3B
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraGST3B))
        Dim Pie3DSeriesLabel1 As DevExpress.XtraCharts.Pie3DSeriesLabel = New DevExpress.XtraCharts.Pie3DSeriesLabel()
        Dim Pie3DSeriesView1 As DevExpress.XtraCharts.Pie3DSeriesView = New DevExpress.XtraCharts.Pie3DSeriesView()
        Dim SideBySideBarSeriesLabel1 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Me.BackstageViewTabItem1 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.BVT_DASHBRD = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.BackstageViewTabItem2 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.CMB_FILTER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_DT_TO = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_DT_FROM = New C1.Win.C1Input.C1DateEdit()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_GSTPAYAC = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_GENJV = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_FORM3B = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.TXT_GST_PAY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_GST_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PER_BAL = New DevExpress.XtraEditors.TextEdit()
        Me.FLX_3B_TOT = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FLX_GSTBAL_TOT = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FLX_3B = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FLX_GSTBAL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CHART_IN = New DevExpress.XtraCharts.ChartControl()
        Me.CHART_OUT = New DevExpress.XtraCharts.ChartControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleSeparator2 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_COMP = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleLabelItem2 = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ButtonEdit1 = New DevExpress.XtraEditors.ButtonEdit()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup6 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CHK_SHOW_RATE = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_GSTPAYAC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.TXT_GST_PAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GST_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PER_BAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_3B_TOT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_GSTBAL_TOT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_3B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_GSTBAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHART_IN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Pie3DSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Pie3DSeriesView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHART_OUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackstageViewTabItem1
        '
        Me.BackstageViewTabItem1.Caption = "BackstageViewTabItem1"
        Me.BackstageViewTabItem1.Name = "BackstageViewTabItem1"
        '
        'STYLE_CTRL
        '
        Me.STYLE_CTRL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.Appearance.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceReadOnly.BackColor = System.Drawing.Color.Gainsboro
        Me.STYLE_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceReadOnly.ForeColor = System.Drawing.Color.Black
        Me.STYLE_CTRL.AppearanceReadOnly.Options.UseBackColor = True
        Me.STYLE_CTRL.AppearanceReadOnly.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceReadOnly.Options.UseForeColor = True
        '
        'BVT_DASHBRD
        '
        Me.BVT_DASHBRD.Caption = "GST Dashboard"
        Me.BVT_DASHBRD.Name = "BVT_DASHBRD"
        '
        'BackstageViewTabItem2
        '
        Me.BackstageViewTabItem2.Caption = "BackstageViewTabItem2"
        Me.BackstageViewTabItem2.Name = "BackstageViewTabItem2"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Appearance.Control.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControl1.Appearance.Control.Options.UseFont = True
        Me.LayoutControl1.Controls.Add(Me.CMB_FILTER)
        Me.LayoutControl1.Controls.Add(Me.TXT_DT_TO)
        Me.LayoutControl1.Controls.Add(Me.TXT_DT_FROM)
        Me.LayoutControl1.Controls.Add(Me.CMB_LAYOUT)
        Me.LayoutControl1.Controls.Add(Me.CMB_GSTPAYAC)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.BTN_GENJV)
        Me.LayoutControl1.Controls.Add(Me.BTN_FORM3B)
        Me.LayoutControl1.Controls.Add(Me.LayoutControl2)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMP)
        Me.LayoutControl1.Controls.Add(Me.CHK_SHOW_RATE)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(351, 354, 250, 350))
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1161, 527)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 1
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CMB_FILTER
        '
        Me.CMB_FILTER.EnterMoveNextControl = True
        Me.CMB_FILTER.Location = New System.Drawing.Point(758, 34)
        Me.CMB_FILTER.Name = "CMB_FILTER"
        Me.CMB_FILTER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FILTER.Properties.Items.AddRange(New Object() {"Default", "2B Matched", "2B Unmatched"})
        Me.CMB_FILTER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FILTER.Size = New System.Drawing.Size(79, 24)
        Me.CMB_FILTER.StyleController = Me.LayoutControl1
        Me.CMB_FILTER.TabIndex = 5
        '
        'TXT_DT_TO
        '
        Me.TXT_DT_TO.AllowSpinLoop = False
        Me.TXT_DT_TO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_TO.Calendar.DayNameLength = 1
        Me.TXT_DT_TO.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.DateMedium
        Me.TXT_DT_TO.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.DateMedium
        Me.TXT_DT_TO.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_TO.Location = New System.Drawing.Point(357, 6)
        Me.TXT_DT_TO.Name = "TXT_DT_TO"
        Me.TXT_DT_TO.Size = New System.Drawing.Size(114, 23)
        Me.TXT_DT_TO.TabIndex = 23
        Me.TXT_DT_TO.Tag = Nothing
        Me.TXT_DT_TO.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_TO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_DT_FROM
        '
        Me.TXT_DT_FROM.AllowSpinLoop = False
        Me.TXT_DT_FROM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_FROM.Calendar.DayNameLength = 1
        Me.TXT_DT_FROM.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.DateMedium
        Me.TXT_DT_FROM.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.DateMedium
        Me.TXT_DT_FROM.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_FROM.Location = New System.Drawing.Point(146, 6)
        Me.TXT_DT_FROM.Name = "TXT_DT_FROM"
        Me.TXT_DT_FROM.Size = New System.Drawing.Size(152, 23)
        Me.TXT_DT_FROM.TabIndex = 22
        Me.TXT_DT_FROM.Tag = Nothing
        Me.TXT_DT_FROM.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_FROM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(890, 6)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(265, 24)
        Me.CMB_LAYOUT.StyleController = Me.LayoutControl1
        Me.CMB_LAYOUT.TabIndex = 7
        Me.CMB_LAYOUT.TabStop = False
        '
        'CMB_GSTPAYAC
        '
        Me.CMB_GSTPAYAC.EnterMoveNextControl = True
        Me.CMB_GSTPAYAC.Location = New System.Drawing.Point(146, 34)
        Me.CMB_GSTPAYAC.Name = "CMB_GSTPAYAC"
        Me.CMB_GSTPAYAC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_GSTPAYAC.Size = New System.Drawing.Size(325, 24)
        Me.CMB_GSTPAYAC.StyleController = Me.LayoutControl1
        Me.CMB_GSTPAYAC.TabIndex = 5
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(631, 499)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_LOAD.Size = New System.Drawing.Size(146, 22)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 6
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'BTN_GENJV
        '
        Me.BTN_GENJV.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_GENJV.Appearance.Options.UseFont = True
        Me.BTN_GENJV.Location = New System.Drawing.Point(781, 499)
        Me.BTN_GENJV.Name = "BTN_GENJV"
        Me.BTN_GENJV.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_GENJV.Size = New System.Drawing.Size(128, 22)
        Me.BTN_GENJV.StyleController = Me.LayoutControl1
        Me.BTN_GENJV.TabIndex = 6
        Me.BTN_GENJV.Text = "Generate JV [Ctrl+S]"
        '
        'BTN_FORM3B
        '
        Me.BTN_FORM3B.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_FORM3B.Appearance.Options.UseFont = True
        Me.BTN_FORM3B.Location = New System.Drawing.Point(913, 499)
        Me.BTN_FORM3B.Name = "BTN_FORM3B"
        Me.BTN_FORM3B.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_FORM3B.Size = New System.Drawing.Size(116, 22)
        Me.BTN_FORM3B.StyleController = Me.LayoutControl1
        Me.BTN_FORM3B.TabIndex = 5
        Me.BTN_FORM3B.Text = "3B Preview [F6]"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.TXT_GST_PAY)
        Me.LayoutControl2.Controls.Add(Me.TXT_GST_AMT)
        Me.LayoutControl2.Controls.Add(Me.TXT_PER_BAL)
        Me.LayoutControl2.Controls.Add(Me.FLX_3B_TOT)
        Me.LayoutControl2.Controls.Add(Me.FLX_GSTBAL_TOT)
        Me.LayoutControl2.Controls.Add(Me.FLX_3B)
        Me.LayoutControl2.Controls.Add(Me.FLX_GSTBAL)
        Me.LayoutControl2.Controls.Add(Me.CHART_IN)
        Me.LayoutControl2.Controls.Add(Me.CHART_OUT)
        Me.LayoutControl2.Location = New System.Drawing.Point(5, 61)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(259, 232, 250, 350))
        Me.LayoutControl2.Root = Me.Root
        Me.LayoutControl2.Size = New System.Drawing.Size(1151, 435)
        Me.LayoutControl2.StyleController = Me.STYLE_CTRL
        Me.LayoutControl2.TabIndex = 5
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'TXT_GST_PAY
        '
        Me.TXT_GST_PAY.EditValue = "0.00"
        Me.TXT_GST_PAY.EnterMoveNextControl = True
        Me.TXT_GST_PAY.Location = New System.Drawing.Point(978, 277)
        Me.TXT_GST_PAY.Name = "TXT_GST_PAY"
        Me.TXT_GST_PAY.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GST_PAY.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GST_PAY.Properties.ReadOnly = True
        Me.TXT_GST_PAY.Size = New System.Drawing.Size(165, 24)
        Me.TXT_GST_PAY.StyleController = Me.LayoutControl2
        Me.TXT_GST_PAY.TabIndex = 9
        Me.TXT_GST_PAY.TabStop = False
        '
        'TXT_GST_AMT
        '
        Me.TXT_GST_AMT.EditValue = "0.00"
        Me.TXT_GST_AMT.EnterMoveNextControl = True
        Me.TXT_GST_AMT.Location = New System.Drawing.Point(978, 249)
        Me.TXT_GST_AMT.Name = "TXT_GST_AMT"
        Me.TXT_GST_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GST_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GST_AMT.Properties.ReadOnly = True
        Me.TXT_GST_AMT.Size = New System.Drawing.Size(165, 24)
        Me.TXT_GST_AMT.StyleController = Me.LayoutControl2
        Me.TXT_GST_AMT.TabIndex = 8
        Me.TXT_GST_AMT.TabStop = False
        '
        'TXT_PER_BAL
        '
        Me.TXT_PER_BAL.EditValue = "0.00"
        Me.TXT_PER_BAL.EnterMoveNextControl = True
        Me.TXT_PER_BAL.Location = New System.Drawing.Point(978, 221)
        Me.TXT_PER_BAL.Name = "TXT_PER_BAL"
        Me.TXT_PER_BAL.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PER_BAL.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PER_BAL.Properties.ReadOnly = True
        Me.TXT_PER_BAL.Size = New System.Drawing.Size(165, 24)
        Me.TXT_PER_BAL.StyleController = Me.LayoutControl2
        Me.TXT_PER_BAL.TabIndex = 7
        Me.TXT_PER_BAL.TabStop = False
        '
        'FLX_3B_TOT
        '
        Me.FLX_3B_TOT.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_3B_TOT.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_3B_TOT.ColumnInfo = "4,1,0,0,0,110,Columns:"
        Me.FLX_3B_TOT.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_3B_TOT.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_3B_TOT.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_3B_TOT.Location = New System.Drawing.Point(8, 403)
        Me.FLX_3B_TOT.Name = "FLX_3B_TOT"
        Me.FLX_3B_TOT.Rows.Count = 1
        Me.FLX_3B_TOT.Rows.DefaultSize = 22
        Me.FLX_3B_TOT.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_3B_TOT.Size = New System.Drawing.Size(832, 24)
        Me.FLX_3B_TOT.StyleInfo = resources.GetString("FLX_3B_TOT.StyleInfo")
        Me.FLX_3B_TOT.TabIndex = 6
        '
        'FLX_GSTBAL_TOT
        '
        Me.FLX_GSTBAL_TOT.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_GSTBAL_TOT.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_GSTBAL_TOT.ColumnInfo = "4,1,0,0,0,105,Columns:"
        Me.FLX_GSTBAL_TOT.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_GSTBAL_TOT.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FLX_GSTBAL_TOT.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_GSTBAL_TOT.Location = New System.Drawing.Point(8, 165)
        Me.FLX_GSTBAL_TOT.Name = "FLX_GSTBAL_TOT"
        Me.FLX_GSTBAL_TOT.Rows.Count = 1
        Me.FLX_GSTBAL_TOT.Rows.DefaultSize = 21
        Me.FLX_GSTBAL_TOT.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_GSTBAL_TOT.Size = New System.Drawing.Size(628, 23)
        Me.FLX_GSTBAL_TOT.StyleInfo = resources.GetString("FLX_GSTBAL_TOT.StyleInfo")
        Me.FLX_GSTBAL_TOT.TabIndex = 5
        '
        'FLX_3B
        '
        Me.FLX_3B.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_3B.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_3B.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_3B.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_3B.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_3B.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_3B.Location = New System.Drawing.Point(8, 221)
        Me.FLX_3B.Name = "FLX_3B"
        Me.FLX_3B.Rows.DefaultSize = 22
        Me.FLX_3B.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_3B.Size = New System.Drawing.Size(832, 178)
        Me.FLX_3B.StyleInfo = resources.GetString("FLX_3B.StyleInfo")
        Me.FLX_3B.TabIndex = 5
        '
        'FLX_GSTBAL
        '
        Me.FLX_GSTBAL.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_GSTBAL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_GSTBAL.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_GSTBAL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_GSTBAL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_GSTBAL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_GSTBAL.Location = New System.Drawing.Point(8, 29)
        Me.FLX_GSTBAL.Name = "FLX_GSTBAL"
        Me.FLX_GSTBAL.Rows.DefaultSize = 22
        Me.FLX_GSTBAL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_GSTBAL.Size = New System.Drawing.Size(628, 132)
        Me.FLX_GSTBAL.StyleInfo = resources.GetString("FLX_GSTBAL.StyleInfo")
        Me.FLX_GSTBAL.TabIndex = 4
        '
        'CHART_IN
        '
        Me.CHART_IN.AppearanceNameSerializable = "Nature Colors"
        Me.CHART_IN.Legend.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.[True]
        Me.CHART_IN.Legend.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.CHART_IN.Legend.Name = "Default Legend"
        Me.CHART_IN.Location = New System.Drawing.Point(648, 29)
        Me.CHART_IN.Name = "CHART_IN"
        Me.CHART_IN.Padding.Bottom = 3
        Me.CHART_IN.Padding.Left = 3
        Me.CHART_IN.Padding.Right = 3
        Me.CHART_IN.Padding.Top = 3
        Me.CHART_IN.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Pie3DSeriesLabel1.LineVisibility = DevExpress.Utils.DefaultBoolean.[True]
        Pie3DSeriesLabel1.TextPattern = "{VP:G4}"
        Me.CHART_IN.SeriesTemplate.Label = Pie3DSeriesLabel1
        Me.CHART_IN.SeriesTemplate.View = Pie3DSeriesView1
        Me.CHART_IN.Size = New System.Drawing.Size(240, 159)
        Me.CHART_IN.TabIndex = 5
        Me.CHART_IN.TabStop = False
        '
        'CHART_OUT
        '
        Me.CHART_OUT.AppearanceNameSerializable = "Nature Colors"
        Me.CHART_OUT.Legend.Name = "Default Legend"
        Me.CHART_OUT.Location = New System.Drawing.Point(900, 29)
        Me.CHART_OUT.Name = "CHART_OUT"
        Me.CHART_OUT.Padding.Bottom = 3
        Me.CHART_OUT.Padding.Left = 3
        Me.CHART_OUT.Padding.Right = 3
        Me.CHART_OUT.Padding.Top = 3
        Me.CHART_OUT.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        SideBySideBarSeriesLabel1.LineVisibility = DevExpress.Utils.DefaultBoolean.[True]
        SideBySideBarSeriesLabel1.TextPattern = "{V:G}"
        Me.CHART_OUT.SeriesTemplate.Label = SideBySideBarSeriesLabel1
        Me.CHART_OUT.Size = New System.Drawing.Size(243, 159)
        Me.CHART_OUT.TabIndex = 4
        Me.CHART_OUT.TabStop = False
        '
        'Root
        '
        Me.Root.CustomizationFormText = "Root"
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2, Me.LayoutControlGroup3, Me.LayoutControlGroup4, Me.LayoutControlGroup5})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.Root.Size = New System.Drawing.Size(1151, 435)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup2.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup2.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup2.CustomizationFormText = "INPUT GST"
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(640, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(252, 192)
        Me.LayoutControlGroup2.Text = "INPUT GST"
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CHART_IN
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(244, 163)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup3.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup3.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup3.CustomizationFormText = "OUTPUT GST"
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(892, 0)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(255, 192)
        Me.LayoutControlGroup3.Text = "OUTPUT GST"
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CHART_OUT
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(247, 163)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup4.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup4.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup4.CustomizationFormText = "MONTH BALANCE"
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem9, Me.LayoutControlItem13})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(640, 192)
        Me.LayoutControlGroup4.Text = "MONTH BALANCE"
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.FLX_GSTBAL
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(632, 136)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.FLX_GSTBAL_TOT
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 136)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(0, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(104, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(632, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup5.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup5.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup5.CustomizationFormText = "FORM 3B - DATA"
        Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.LayoutControlItem15, Me.LayoutControlItem16, Me.LayoutControlItem14, Me.LayoutControlItem17, Me.EmptySpaceItem2, Me.SimpleSeparator1, Me.EmptySpaceItem5, Me.SimpleSeparator2})
        Me.LayoutControlGroup5.Location = New System.Drawing.Point(0, 192)
        Me.LayoutControlGroup5.Name = "LayoutControlGroup5"
        Me.LayoutControlGroup5.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup5.Size = New System.Drawing.Size(1147, 239)
        Me.LayoutControlGroup5.Text = "FORM 3B - DATA"
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.FLX_3B
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(836, 182)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.FLX_3B_TOT
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 182)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(0, 28)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(104, 28)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(836, 28)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.TXT_PER_BAL
        Me.LayoutControlItem16.CustomizationFormText = "Previous Balance:"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(837, 0)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(302, 28)
        Me.LayoutControlItem16.Text = "Previous Balance:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(130, 17)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.TXT_GST_AMT
        Me.LayoutControlItem14.CustomizationFormText = "Current GST Amount:"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(837, 28)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(302, 28)
        Me.LayoutControlItem14.Text = "Current GST Amount:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(130, 17)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.TXT_GST_PAY
        Me.LayoutControlItem17.CustomizationFormText = "Current Pay/Credit:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(837, 56)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(302, 28)
        Me.LayoutControlItem17.Text = "Current Pay/Credit:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(130, 17)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EmptySpaceItem2.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.EmptySpaceItem2.AppearanceItemCaption.Options.UseFont = True
        Me.EmptySpaceItem2.AppearanceItemCaption.Options.UseForeColor = True
        Me.EmptySpaceItem2.AppearanceItemCaption.Options.UseTextOptions = True
        Me.EmptySpaceItem2.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.EmptySpaceItem2.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.EmptySpaceItem2.AppearanceItemCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.EmptySpaceItem2.CustomizationFormText = resources.GetString("EmptySpaceItem2.CustomizationFormText")
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(837, 95)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(302, 115)
        Me.EmptySpaceItem2.Text = resources.GetString("EmptySpaceItem2.Text")
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(130, 0)
        Me.EmptySpaceItem2.TextVisible = True
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.CustomizationFormText = "SimpleSeparator1"
        Me.SimpleSeparator1.Location = New System.Drawing.Point(837, 94)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(302, 1)
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.CustomizationFormText = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(837, 84)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(302, 10)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'SimpleSeparator2
        '
        Me.SimpleSeparator2.AllowHotTrack = False
        Me.SimpleSeparator2.CustomizationFormText = "SimpleSeparator2"
        Me.SimpleSeparator2.Location = New System.Drawing.Point(836, 0)
        Me.SimpleSeparator2.Name = "SimpleSeparator2"
        Me.SimpleSeparator2.Size = New System.Drawing.Size(1, 210)
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(1033, 499)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(122, 22)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 4
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'CMB_COMP
        '
        Me.CMB_COMP.EnterMoveNextControl = True
        Me.CMB_COMP.Location = New System.Drawing.Point(615, 6)
        Me.CMB_COMP.Name = "CMB_COMP"
        Me.CMB_COMP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMP.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMP.Size = New System.Drawing.Size(222, 24)
        Me.CMB_COMP.StyleController = Me.LayoutControl1
        Me.CMB_COMP.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.EmptySpaceItem1, Me.LayoutControlItem1, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem7, Me.LayoutControlItem22, Me.LayoutControlItem8, Me.LayoutControlItem20, Me.LayoutControlItem24, Me.SimpleLabelItem2, Me.LayoutControlItem21})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1161, 527)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.BTN_CLOSE
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(1027, 493)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(126, 26)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(126, 26)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(126, 26)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 493)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(625, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.LayoutControl2
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlItem1.Size = New System.Drawing.Size(1153, 437)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.BTN_FORM3B
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(907, 493)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_GENJV
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(775, 493)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.BTN_LOAD
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(625, 493)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(150, 26)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(150, 26)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(150, 26)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.CMB_GSTPAYAC
        Me.LayoutControlItem11.CustomizationFormText = "GST Payable A/C.:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(469, 28)
        Me.LayoutControlItem11.Text = "GST Payable A/C.:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(137, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.TXT_DT_FROM
        Me.LayoutControlItem7.CustomizationFormText = "From Date:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(296, 28)
        Me.LayoutControlItem7.Text = "From Date:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(137, 17)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.TXT_DT_TO
        Me.LayoutControlItem22.CustomizationFormText = "To Date:"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(296, 0)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(173, 28)
        Me.LayoutControlItem22.Text = "To Date:"
        Me.LayoutControlItem22.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(50, 17)
        Me.LayoutControlItem22.TextToControlDistance = 5
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.CMB_COMP
        Me.LayoutControlItem8.CustomizationFormText = "Company:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(469, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(366, 28)
        Me.LayoutControlItem8.Text = "Company:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(137, 17)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem20.CustomizationFormText = "Layout:"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(835, 0)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(318, 28)
        Me.LayoutControlItem20.Text = "Layout:"
        Me.LayoutControlItem20.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(44, 17)
        Me.LayoutControlItem20.TextToControlDistance = 5
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.CHK_SHOW_RATE
        Me.LayoutControlItem24.Location = New System.Drawing.Point(835, 28)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(318, 28)
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextVisible = False
        '
        'SimpleLabelItem2
        '
        Me.SimpleLabelItem2.AllowHotTrack = False
        Me.SimpleLabelItem2.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.SimpleLabelItem2.AppearanceItemCaption.Options.UseForeColor = True
        Me.SimpleLabelItem2.Location = New System.Drawing.Point(469, 28)
        Me.SimpleLabelItem2.Name = "SimpleLabelItem2"
        Me.SimpleLabelItem2.Size = New System.Drawing.Size(143, 28)
        Me.SimpleLabelItem2.TextSize = New System.Drawing.Size(137, 17)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.CMB_FILTER
        Me.LayoutControlItem21.Location = New System.Drawing.Point(612, 28)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(223, 28)
        Me.LayoutControlItem21.Text = "Filter:"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(137, 17)
        '
        'ButtonEdit1
        '
        Me.ButtonEdit1.Location = New System.Drawing.Point(278, 156)
        Me.ButtonEdit1.Name = "ButtonEdit1"
        Me.ButtonEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ButtonEdit1.Size = New System.Drawing.Size(106, 20)
        Me.ButtonEdit1.TabIndex = 0
        '
        'PBAR
        '
        Me.PBAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR.EditValue = "10"
        Me.PBAR.Location = New System.Drawing.Point(0, 0)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(1163, 5)
        Me.PBAR.TabIndex = 2
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 5)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TAB_CTRL.Size = New System.Drawing.Size(1163, 552)
        Me.TAB_CTRL.TabIndex = 3
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.LayoutControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(1161, 527)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl3)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(1161, 527)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl3.Controls.Add(Me.SASPREVIEW)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.LayoutControlGroup6
        Me.LayoutControl3.Size = New System.Drawing.Size(1161, 527)
        Me.LayoutControl3.StyleController = Me.STYLE_CTRL
        Me.LayoutControl3.TabIndex = 0
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(1022, 499)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_BACK.Size = New System.Drawing.Size(133, 22)
        Me.BTN_BACK.StyleController = Me.LayoutControl3
        Me.BTN_BACK.TabIndex = 7
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPREVIEW.Appearance.Options.UseFont = True
        Me.SASPREVIEW.Location = New System.Drawing.Point(6, 6)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(1149, 489)
        Me.SASPREVIEW.TabIndex = 4
        '
        'LayoutControlGroup6
        '
        Me.LayoutControlGroup6.CustomizationFormText = "LayoutControlGroup6"
        Me.LayoutControlGroup6.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup6.GroupBordersVisible = False
        Me.LayoutControlGroup6.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem18, Me.LayoutControlItem19, Me.EmptySpaceItem4})
        Me.LayoutControlGroup6.Name = "LayoutControlGroup6"
        Me.LayoutControlGroup6.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup6.Size = New System.Drawing.Size(1161, 527)
        Me.LayoutControlGroup6.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.SASPREVIEW
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(1153, 493)
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.BTN_BACK
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(1016, 493)
        Me.LayoutControlItem19.MaxSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem19.MinSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem19.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.CustomizationFormText = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(0, 493)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(1016, 26)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'CHK_SHOW_RATE
        '
        Me.CHK_SHOW_RATE.Location = New System.Drawing.Point(841, 34)
        Me.CHK_SHOW_RATE.Name = "CHK_SHOW_RATE"
        Me.CHK_SHOW_RATE.Properties.Caption = "GST percentage-wise"
        Me.CHK_SHOW_RATE.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.CHK_SHOW_RATE.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.CHK_SHOW_RATE.Size = New System.Drawing.Size(314, 22)
        Me.CHK_SHOW_RATE.StyleController = Me.LayoutControl1
        Me.CHK_SHOW_RATE.TabIndex = 30
        '
        'xtraGST3B
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1163, 557)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Controls.Add(Me.PBAR)
        Me.IconOptions.Icon = CType(resources.GetObject("xtraGST3B.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xtraGST3B"
        Me.ShowInTaskbar = False
        Me.Text = "xtraGSTR3B"
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_GSTPAYAC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.TXT_GST_PAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GST_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PER_BAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_3B_TOT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_GSTBAL_TOT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_3B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_GSTBAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Pie3DSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Pie3DSeriesView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHART_IN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHART_OUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
