Partial Class xtraGSTR1
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraGSTR1))
        Dim SlideFadeTransition1 As DevExpress.Utils.Animation.SlideFadeTransition = New DevExpress.Utils.Animation.SlideFadeTransition()
        Me.PBAR_CTRL = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_LOCK_DATA = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_EXP_GSTR1 = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SUMARY = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_HSNSUM = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_MONTHS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TXT_MSG = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_MAIN = New DevExpress.XtraTab.XtraTabPage()
        Me.TP_SUM = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.chk_ATaxRate = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_HSNSUM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MONTHS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.TP_MAIN.SuspendLayout()
        Me.TP_SUM.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_ATaxRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PBAR_CTRL
        '
        Me.PBAR_CTRL.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR_CTRL.EditValue = "50"
        Me.PBAR_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.PBAR_CTRL.Name = "PBAR_CTRL"
        Me.PBAR_CTRL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR_CTRL.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR_CTRL.Properties.EndColor = System.Drawing.Color.Crimson
        Me.PBAR_CTRL.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBAR_CTRL.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR_CTRL.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR_CTRL.Properties.StartColor = System.Drawing.Color.Crimson
        Me.PBAR_CTRL.Properties.Step = 1
        Me.PBAR_CTRL.Size = New System.Drawing.Size(862, 4)
        Me.PBAR_CTRL.TabIndex = 4
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.BTN_LOCK_DATA)
        Me.LayoutControl1.Controls.Add(Me.FLX)
        Me.LayoutControl1.Controls.Add(Me.BTN_EXP_GSTR1)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.BTN_SUMARY)
        Me.LayoutControl1.Controls.Add(Me.CMB_HSNSUM)
        Me.LayoutControl1.Controls.Add(Me.CMB_MONTHS)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Controls.Add(Me.chk_ATaxRate)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(860, 523)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 3
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'BTN_LOCK_DATA
        '
        Me.BTN_LOCK_DATA.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOCK_DATA.Appearance.Options.UseFont = True
        Me.BTN_LOCK_DATA.Location = New System.Drawing.Point(598, 493)
        Me.BTN_LOCK_DATA.Name = "BTN_LOCK_DATA"
        Me.BTN_LOCK_DATA.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_LOCK_DATA.Size = New System.Drawing.Size(132, 23)
        Me.BTN_LOCK_DATA.StyleController = Me.LayoutControl1
        Me.BTN_LOCK_DATA.TabIndex = 38
        Me.BTN_LOCK_DATA.Text = "Lock Data [Ctrl+L]"
        '
        'FLX
        '
        Me.FLX.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(7, 82)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 20
        Me.FLX.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ShowScrollTips
        Me.FLX.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.FLX.ShowCellLabels = True
        Me.FLX.ShowCursor = True
        Me.FLX.Size = New System.Drawing.Size(846, 407)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 6
        '
        'BTN_EXP_GSTR1
        '
        Me.BTN_EXP_GSTR1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_EXP_GSTR1.Appearance.Options.UseFont = True
        Me.BTN_EXP_GSTR1.Location = New System.Drawing.Point(352, 493)
        Me.BTN_EXP_GSTR1.Name = "BTN_EXP_GSTR1"
        Me.BTN_EXP_GSTR1.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_EXP_GSTR1.Size = New System.Drawing.Size(122, 23)
        Me.BTN_EXP_GSTR1.StyleController = Me.LayoutControl1
        Me.BTN_EXP_GSTR1.TabIndex = 34
        Me.BTN_EXP_GSTR1.Text = "Export GSTR-1 [F6]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(734, 493)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(119, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 34
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SUMARY
        '
        Me.BTN_SUMARY.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SUMARY.Appearance.Options.UseFont = True
        Me.BTN_SUMARY.Location = New System.Drawing.Point(478, 493)
        Me.BTN_SUMARY.Name = "BTN_SUMARY"
        Me.BTN_SUMARY.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SUMARY.Size = New System.Drawing.Size(116, 23)
        Me.BTN_SUMARY.StyleController = Me.LayoutControl1
        Me.BTN_SUMARY.TabIndex = 33
        Me.BTN_SUMARY.Text = "Summary [F5]"
        '
        'CMB_HSNSUM
        '
        Me.CMB_HSNSUM.Location = New System.Drawing.Point(124, 35)
        Me.CMB_HSNSUM.Name = "CMB_HSNSUM"
        Me.CMB_HSNSUM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_HSNSUM.Properties.Items.AddRange(New Object() {"PIECES", "QTY", "UNIT-WISE", "UQC"})
        Me.CMB_HSNSUM.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_HSNSUM.Size = New System.Drawing.Size(229, 24)
        Me.CMB_HSNSUM.StyleController = Me.LayoutControl1
        Me.CMB_HSNSUM.TabIndex = 31
        '
        'CMB_MONTHS
        '
        Me.CMB_MONTHS.EnterMoveNextControl = True
        Me.CMB_MONTHS.Location = New System.Drawing.Point(124, 7)
        Me.CMB_MONTHS.Name = "CMB_MONTHS"
        Me.CMB_MONTHS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MONTHS.Size = New System.Drawing.Size(229, 24)
        Me.CMB_MONTHS.StyleController = Me.LayoutControl1
        Me.CMB_MONTHS.TabIndex = 28
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(474, 7)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_COMPANY.Size = New System.Drawing.Size(379, 24)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 27
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem11, Me.LayoutControlItem10, Me.LayoutControlItem13, Me.EmptySpaceItem2, Me.LayoutControlItem9, Me.TXT_MSG, Me.LayoutControlItem4, Me.EmptySpaceItem1, Me.LayoutControlItem7, Me.LayoutControlItem3})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(860, 523)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CMB_MONTHS
        Me.LayoutControlItem1.CustomizationFormText = "Month:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(350, 28)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(350, 28)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(350, 28)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.Text = "Month:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(114, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.CMB_COMPANY
        Me.LayoutControlItem2.CustomizationFormText = "Company:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(350, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(500, 28)
        Me.LayoutControlItem2.Text = "Company:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(114, 17)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.CMB_HSNSUM
        Me.LayoutControlItem11.CustomizationFormText = "HSN Summary On:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(350, 28)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(350, 28)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(350, 28)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.Text = "HSN Summary On:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(114, 17)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.BTN_SUMARY
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(471, 486)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(120, 27)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(120, 27)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(120, 27)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.BTN_CLOSE
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(727, 486)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 486)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(345, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.BTN_EXP_GSTR1
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(345, 486)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'TXT_MSG
        '
        Me.TXT_MSG.AllowHotTrack = False
        Me.TXT_MSG.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MSG.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.TXT_MSG.AppearanceItemCaption.Options.UseFont = True
        Me.TXT_MSG.AppearanceItemCaption.Options.UseForeColor = True
        Me.TXT_MSG.CustomizationFormText = "EmptySpaceItem4"
        Me.TXT_MSG.Location = New System.Drawing.Point(634, 28)
        Me.TXT_MSG.Name = "TXT_MSG"
        Me.TXT_MSG.Size = New System.Drawing.Size(216, 28)
        Me.TXT_MSG.TextSize = New System.Drawing.Size(114, 0)
        Me.TXT_MSG.TextVisible = True
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.FLX
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 75)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(850, 411)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.EmptySpaceItem1.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.EmptySpaceItem1.AppearanceItemCaption.Options.UseFont = True
        Me.EmptySpaceItem1.AppearanceItemCaption.Options.UseForeColor = True
        Me.EmptySpaceItem1.CustomizationFormText = "Error List"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 56)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(850, 19)
        Me.EmptySpaceItem1.Text = "Error List"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(114, 0)
        Me.EmptySpaceItem1.TextVisible = True
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.chk_ATaxRate
        Me.LayoutControlItem7.Location = New System.Drawing.Point(350, 28)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(284, 28)
        Me.LayoutControlItem7.Text = "Export applicable % of tax rate as &blank"
        Me.LayoutControlItem7.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextToControlDistance = 0
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.BTN_LOCK_DATA
        Me.LayoutControlItem3.Location = New System.Drawing.Point(591, 486)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(136, 27)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(136, 27)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(136, 27)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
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
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 4)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.TP_MAIN
        Me.TAB_CTRL.Size = New System.Drawing.Size(862, 548)
        Me.TAB_CTRL.TabIndex = 5
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_MAIN, Me.TP_SUM})
        Me.TAB_CTRL.Transition.EasingMode = DevExpress.Data.Utils.EasingMode.EaseOut
        Me.TAB_CTRL.Transition.TransitionType = SlideFadeTransition1
        '
        'TP_MAIN
        '
        Me.TP_MAIN.Controls.Add(Me.LayoutControl1)
        Me.TP_MAIN.Name = "TP_MAIN"
        Me.TP_MAIN.Size = New System.Drawing.Size(860, 523)
        Me.TP_MAIN.Text = "Main"
        '
        'TP_SUM
        '
        Me.TP_SUM.Controls.Add(Me.LayoutControl2)
        Me.TP_SUM.Name = "TP_SUM"
        Me.TP_SUM.Size = New System.Drawing.Size(860, 523)
        Me.TP_SUM.Text = "Summary"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl2.Controls.Add(Me.SASPREVIEW)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(860, 523)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(744, 494)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(110, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl2
        Me.BTN_BACK.TabIndex = 34
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SASPREVIEW.Appearance.Options.UseFont = True
        Me.SASPREVIEW.Location = New System.Drawing.Point(6, 6)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(848, 484)
        Me.SASPREVIEW.TabIndex = 4
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem6, Me.EmptySpaceItem3})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(860, 523)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.SASPREVIEW
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(852, 488)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_BACK
        Me.LayoutControlItem6.Location = New System.Drawing.Point(738, 488)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(114, 27)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(114, 27)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(114, 27)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 488)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(738, 27)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'chk_ATaxRate
        '
        Me.chk_ATaxRate.Location = New System.Drawing.Point(357, 35)
        Me.chk_ATaxRate.Name = "chk_ATaxRate"
        Me.chk_ATaxRate.Properties.Caption = "Export applicable % of tax rate as &blank"
        Me.chk_ATaxRate.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chk_ATaxRate.Size = New System.Drawing.Size(280, 22)
        Me.chk_ATaxRate.StyleController = Me.LayoutControl1
        Me.chk_ATaxRate.TabIndex = 37
        '
        'xtraGSTR1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(862, 552)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Controls.Add(Me.PBAR_CTRL)
        Me.IconOptions.Icon = CType(resources.GetObject("xtraGSTR1.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xtraGSTR1"
        Me.ShowInTaskbar = False
        Me.Text = "xtraGSTR1"
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_HSNSUM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MONTHS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.TP_MAIN.ResumeLayout(False)
        Me.TP_SUM.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_ATaxRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
