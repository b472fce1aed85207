<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraTrialBalance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraTrialBalance))
        Me.TBCTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.flxtot = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flxtrbal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_MORE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_LOD_LEDGR = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_WH_OPENG = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_TO_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_ACGROUP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_FRM_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        CType(Me.TBCTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TBCTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.flxtot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxtrbal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_WH_OPENG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TO_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_ACGROUP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FRM_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TBCTRL
        '
        Me.TBCTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TBCTRL.Location = New System.Drawing.Point(0, 0)
        Me.TBCTRL.Name = "TBCTRL"
        Me.TBCTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TBCTRL.Size = New System.Drawing.Size(950, 436)
        Me.TBCTRL.TabIndex = 0
        Me.TBCTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.LayoutControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(944, 408)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.flxtot)
        Me.LayoutControl1.Controls.Add(Me.flxtrbal)
        Me.LayoutControl1.Controls.Add(Me.BTN_MORE)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOD_LEDGR)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.BTN_PREVIEW)
        Me.LayoutControl1.Controls.Add(Me.CHK_WH_OPENG)
        Me.LayoutControl1.Controls.Add(Me.TXT_TO_DATE)
        Me.LayoutControl1.Controls.Add(Me.LabelControl1)
        Me.LayoutControl1.Controls.Add(Me.CMB_ACGROUP)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Controls.Add(Me.CMB_TYPE)
        Me.LayoutControl1.Controls.Add(Me.TXT_FRM_DATE)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(422, 230, 250, 350)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(944, 408)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'flxtot
        '
        Me.flxtot.AllowEditing = False
        Me.flxtot.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flxtot.BackColor = System.Drawing.Color.DarkBlue
        Me.flxtot.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxtot.ColumnInfo = "0,0,0,0,0,95,Columns:"
        Me.flxtot.Enabled = False
        Me.flxtot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flxtot.ForeColor = System.Drawing.Color.White
        Me.flxtot.Location = New System.Drawing.Point(6, 353)
        Me.flxtot.Name = "flxtot"
        Me.flxtot.Rows.DefaultSize = 19
        Me.flxtot.ShowCellLabels = True
        Me.flxtot.ShowCursor = True
        Me.flxtot.Size = New System.Drawing.Size(932, 22)
        Me.flxtot.StyleInfo = resources.GetString("flxtot.StyleInfo")
        Me.flxtot.TabIndex = 20
        Me.flxtot.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flxtrbal
        '
        Me.flxtrbal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxtrbal.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flxtrbal.AutoSearchDelay = 2.0R
        Me.flxtrbal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flxtrbal.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flxtrbal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flxtrbal.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxtrbal.Location = New System.Drawing.Point(6, 77)
        Me.flxtrbal.Name = "flxtrbal"
        Me.flxtrbal.Rows.DefaultSize = 19
        Me.flxtrbal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxtrbal.ShowCellLabels = True
        Me.flxtrbal.ShowCursor = True
        Me.flxtrbal.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flxtrbal.Size = New System.Drawing.Size(932, 272)
        Me.flxtrbal.StyleInfo = resources.GetString("flxtrbal.StyleInfo")
        Me.flxtrbal.TabIndex = 16
        '
        'BTN_MORE
        '
        Me.BTN_MORE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_MORE.Appearance.Options.UseFont = True
        Me.BTN_MORE.Location = New System.Drawing.Point(649, 379)
        Me.BTN_MORE.Name = "BTN_MORE"
        Me.BTN_MORE.Size = New System.Drawing.Size(147, 23)
        Me.BTN_MORE.StyleController = Me.LayoutControl1
        Me.BTN_MORE.TabIndex = 18
        Me.BTN_MORE.Text = "More [F3]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(800, 379)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(138, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 19
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_LOD_LEDGR
        '
        Me.BTN_LOD_LEDGR.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOD_LEDGR.Appearance.Options.UseFont = True
        Me.BTN_LOD_LEDGR.Location = New System.Drawing.Point(501, 379)
        Me.BTN_LOD_LEDGR.Name = "BTN_LOD_LEDGR"
        Me.BTN_LOD_LEDGR.Size = New System.Drawing.Size(144, 23)
        Me.BTN_LOD_LEDGR.StyleController = Me.LayoutControl1
        Me.BTN_LOD_LEDGR.TabIndex = 18
        Me.BTN_LOD_LEDGR.Text = "Load Ledger [Ctrl+F5]"
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(199, 379)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(150, 23)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 17
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(353, 379)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(144, 23)
        Me.BTN_PREVIEW.StyleController = Me.LayoutControl1
        Me.BTN_PREVIEW.TabIndex = 16
        Me.BTN_PREVIEW.Text = "Preview [Ctrl+P]"
        '
        'CHK_WH_OPENG
        '
        Me.CHK_WH_OPENG.EditValue = True
        Me.CHK_WH_OPENG.Location = New System.Drawing.Point(629, 25)
        Me.CHK_WH_OPENG.Name = "CHK_WH_OPENG"
        Me.CHK_WH_OPENG.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_WH_OPENG.Properties.Appearance.Options.UseFont = True
        Me.CHK_WH_OPENG.Properties.Caption = "Show with Opening Balance"
        Me.CHK_WH_OPENG.Size = New System.Drawing.Size(205, 21)
        Me.CHK_WH_OPENG.StyleController = Me.LayoutControl1
        Me.CHK_WH_OPENG.TabIndex = 15
        '
        'TXT_TO_DATE
        '
        Me.TXT_TO_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_TO_DATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TO_DATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TO_DATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TO_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_TO_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_TO_DATE.DropDownFormAlign = CType(2, C1.Win.C1Input.DropDownFormAlignmentEnum)
        Me.TXT_TO_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_TO_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_TO_DATE.Location = New System.Drawing.Point(512, 25)
        Me.TXT_TO_DATE.MaxLength = 10
        Me.TXT_TO_DATE.Name = "TXT_TO_DATE"
        Me.TXT_TO_DATE.Size = New System.Drawing.Size(113, 21)
        Me.TXT_TO_DATE.TabIndex = 10
        Me.TXT_TO_DATE.Tag = Nothing
        Me.TXT_TO_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl1.Location = New System.Drawing.Point(6, 6)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(284, 13)
        Me.LabelControl1.StyleController = Me.LayoutControl1
        Me.LabelControl1.TabIndex = 14
        Me.LabelControl1.Text = "Ctrl+S/O/D to Type Selection | F3 to More Options"
        '
        'CMB_ACGROUP
        '
        Me.CMB_ACGROUP.EnterMoveNextControl = True
        Me.CMB_ACGROUP.Location = New System.Drawing.Point(512, 51)
        Me.CMB_ACGROUP.Name = "CMB_ACGROUP"
        Me.CMB_ACGROUP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_ACGROUP.Properties.Appearance.Options.UseFont = True
        Me.CMB_ACGROUP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGROUP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_ACGROUP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGROUP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_ACGROUP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGROUP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_ACGROUP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGROUP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_ACGROUP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_ACGROUP.Size = New System.Drawing.Size(426, 22)
        Me.CMB_ACGROUP.StyleController = Me.LayoutControl1
        Me.CMB_ACGROUP.TabIndex = 13
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(97, 51)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Size = New System.Drawing.Size(320, 22)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 12
        '
        'CMB_TYPE
        '
        Me.CMB_TYPE.EnterMoveNextControl = True
        Me.CMB_TYPE.Location = New System.Drawing.Point(97, 25)
        Me.CMB_TYPE.Name = "CMB_TYPE"
        Me.CMB_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_TYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_TYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_TYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_TYPE.Properties.Items.AddRange(New Object() {"STANDARD", "OPENING BALANCE ONLY", "DETAIL"})
        Me.CMB_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_TYPE.Size = New System.Drawing.Size(160, 22)
        Me.CMB_TYPE.StyleController = Me.LayoutControl1
        Me.CMB_TYPE.TabIndex = 11
        '
        'TXT_FRM_DATE
        '
        Me.TXT_FRM_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_FRM_DATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_FRM_DATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FRM_DATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FRM_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FRM_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FRM_DATE.DropDownFormAlign = CType(2, C1.Win.C1Input.DropDownFormAlignmentEnum)
        Me.TXT_FRM_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FRM_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FRM_DATE.Location = New System.Drawing.Point(352, 25)
        Me.TXT_FRM_DATE.MaxLength = 10
        Me.TXT_FRM_DATE.Name = "TXT_FRM_DATE"
        Me.TXT_FRM_DATE.Size = New System.Drawing.Size(65, 21)
        Me.TXT_FRM_DATE.TabIndex = 9
        Me.TXT_FRM_DATE.Tag = Nothing
        Me.TXT_FRM_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem1, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem2, Me.EmptySpaceItem1, Me.SimpleSeparator1, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem9, Me.LayoutControlItem12, Me.EmptySpaceItem2, Me.LayoutControlItem13, Me.LayoutControlItem14})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(944, 408)
        Me.LayoutControlGroup1.Text = "Root"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.CMB_TYPE
        Me.LayoutControlItem3.CustomizationFormText = "Type:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 19)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(255, 26)
        Me.LayoutControlItem3.Text = "Type:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(88, 16)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_FRM_DATE
        Me.LayoutControlItem1.CustomizationFormText = "From Date:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(255, 19)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(160, 26)
        Me.LayoutControlItem1.Text = "From Date:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(88, 16)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.CMB_COMPANY
        Me.LayoutControlItem4.CustomizationFormText = "Company:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 45)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(415, 26)
        Me.LayoutControlItem4.Text = "Company:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(88, 16)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.CMB_ACGROUP
        Me.LayoutControlItem5.CustomizationFormText = "Account Group:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(415, 45)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(521, 26)
        Me.LayoutControlItem5.Text = "Account Group:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(88, 16)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.LabelControl1
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(936, 17)
        Me.LayoutControlItem6.Text = "LayoutControlItem6"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextToControlDistance = 0
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.TXT_TO_DATE
        Me.LayoutControlItem2.CustomizationFormText = "To:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(415, 19)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(208, 26)
        Me.LayoutControlItem2.Text = "To:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(88, 16)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(832, 19)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(104, 26)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.CustomizationFormText = "SimpleSeparator1"
        Me.SimpleSeparator1.Location = New System.Drawing.Point(0, 17)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(936, 2)
        Me.SimpleSeparator1.Text = "SimpleSeparator1"
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.CHK_WH_OPENG
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(623, 19)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(209, 26)
        Me.LayoutControlItem7.Text = "LayoutControlItem7"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextToControlDistance = 0
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(347, 373)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.Text = "LayoutControlItem8"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextToControlDistance = 0
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.BTN_LOD_LEDGR
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(495, 373)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.Text = "LayoutControlItem10"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextToControlDistance = 0
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.BTN_CLOSE
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(794, 373)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(142, 27)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(142, 27)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(142, 27)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.Text = "LayoutControlItem11"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextToControlDistance = 0
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.BTN_LOAD
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(193, 373)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(154, 27)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(154, 27)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(154, 27)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.Text = "LayoutControlItem9"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextToControlDistance = 0
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.BTN_MORE
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(643, 373)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(151, 27)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(151, 27)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(151, 27)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.Text = "LayoutControlItem12"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextToControlDistance = 0
        Me.LayoutControlItem12.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 373)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(193, 27)
        Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.flxtrbal
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 71)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(936, 276)
        Me.LayoutControlItem13.Text = "LayoutControlItem13"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextToControlDistance = 0
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.flxtot
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 347)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(0, 26)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(104, 26)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(936, 26)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.Text = "LayoutControlItem14"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextToControlDistance = 0
        Me.LayoutControlItem14.TextVisible = False
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(944, 408)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'xtraTrialBalance
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(950, 436)
        Me.Controls.Add(Me.TBCTRL)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "xtraTrialBalance"
        Me.ShowInTaskbar = False
        Me.Text = "xtraTrialBalance"
        CType(Me.TBCTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TBCTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.flxtot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxtrbal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_WH_OPENG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TO_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_ACGROUP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FRM_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TBCTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TXT_FRM_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_TYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_ACGROUP As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_TO_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents CHK_WH_OPENG As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_PREVIEW As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_LOD_LEDGR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_MORE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents flxtrbal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents flxtot As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
End Class
