Partial Class XtraE_Invoice_Online
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraE_Invoice_Online))
        Me.TXT_DT_FROM = New C1.Win.C1Input.C1DateEdit()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.cmbCopies = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TSPRINT = New DevExpress.XtraEditors.ToggleSwitch()
        Me.BTN_UPDATE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTNEDT_IMPXL = New DevExpress.XtraEditors.ButtonEdit()
        Me.BtnValidate = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.TXT_MAX_HIT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_NOS_HIT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_GEN_STATUS = New DevExpress.XtraEditors.LabelControl()
        Me.PIC_PROGRS = New System.Windows.Forms.PictureBox()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_GENERATE = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_MENUS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CMB_FILTER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_DT_TO = New C1.Win.C1Input.C1DateEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.cmbCopies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TSPRINT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BTNEDT_IMPXL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_MAX_HIT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_NOS_HIT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_PROGRS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MENUS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TXT_DT_FROM
        '
        Me.TXT_DT_FROM.AllowSpinLoop = False
        Me.TXT_DT_FROM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_FROM.Calendar.DayNameLength = 1
        Me.TXT_DT_FROM.Calendar.DayNamesFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_FROM.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_FROM.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_FROM.Location = New System.Drawing.Point(122, 6)
        Me.TXT_DT_FROM.Name = "TXT_DT_FROM"
        Me.TXT_DT_FROM.Size = New System.Drawing.Size(136, 23)
        Me.TXT_DT_FROM.TabIndex = 0
        Me.TXT_DT_FROM.Tag = Nothing
        Me.TXT_DT_FROM.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_FROM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.cmbCopies)
        Me.LayoutControl1.Controls.Add(Me.CMB_LAYOUT)
        Me.LayoutControl1.Controls.Add(Me.TSPRINT)
        Me.LayoutControl1.Controls.Add(Me.BTN_UPDATE)
        Me.LayoutControl1.Controls.Add(Me.BTNEDT_IMPXL)
        Me.LayoutControl1.Controls.Add(Me.BtnValidate)
        Me.LayoutControl1.Controls.Add(Me.PanelControl1)
        Me.LayoutControl1.Controls.Add(Me.LabelControl2)
        Me.LayoutControl1.Controls.Add(Me.BTN_GENERATE)
        Me.LayoutControl1.Controls.Add(Me.CMB_MENUS)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.FLX)
        Me.LayoutControl1.Controls.Add(Me.CMB_FILTER)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Controls.Add(Me.TXT_DT_TO)
        Me.LayoutControl1.Controls.Add(Me.TXT_DT_FROM)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 4)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1153, 462)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 23
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'cmbCopies
        '
        Me.cmbCopies.EnterMoveNextControl = True
        Me.cmbCopies.Location = New System.Drawing.Point(633, 91)
        Me.cmbCopies.Name = "cmbCopies"
        Me.cmbCopies.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCopies.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cmbCopies.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCopies.Size = New System.Drawing.Size(197, 24)
        Me.cmbCopies.StyleController = Me.LayoutControl1
        Me.cmbCopies.TabIndex = 26
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(122, 91)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(392, 24)
        Me.CMB_LAYOUT.StyleController = Me.LayoutControl1
        Me.CMB_LAYOUT.TabIndex = 25
        '
        'TSPRINT
        '
        Me.TSPRINT.EnterMoveNextControl = True
        Me.TSPRINT.Location = New System.Drawing.Point(122, 58)
        Me.TSPRINT.Name = "TSPRINT"
        Me.TSPRINT.Properties.FullFocusRect = True
        Me.TSPRINT.Properties.OffText = "NO"
        Me.TSPRINT.Properties.OnText = "YES"
        Me.TSPRINT.Properties.ShowText = False
        Me.TSPRINT.Size = New System.Drawing.Size(392, 22)
        Me.TSPRINT.StyleController = Me.LayoutControl1
        Me.TSPRINT.TabIndex = 32
        '
        'BTN_UPDATE
        '
        Me.BTN_UPDATE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_UPDATE.Appearance.Options.UseFont = True
        Me.BTN_UPDATE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_UPDATE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_UPDATE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_UPDATE.AppearanceHovered.Options.UseFont = True
        Me.BTN_UPDATE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_UPDATE.AppearancePressed.Options.UseFont = True
        Me.BTN_UPDATE.Location = New System.Drawing.Point(475, 432)
        Me.BTN_UPDATE.Name = "BTN_UPDATE"
        Me.BTN_UPDATE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_UPDATE.Size = New System.Drawing.Size(134, 24)
        Me.BTN_UPDATE.StyleController = Me.LayoutControl1
        Me.BTN_UPDATE.TabIndex = 25
        Me.BTN_UPDATE.Text = "Update IRN [Ctrl+S]"
        '
        'BTNEDT_IMPXL
        '
        Me.BTNEDT_IMPXL.Location = New System.Drawing.Point(122, 432)
        Me.BTNEDT_IMPXL.Name = "BTNEDT_IMPXL"
        Me.BTNEDT_IMPXL.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.BTNEDT_IMPXL.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.BTNEDT_IMPXL.Size = New System.Drawing.Size(349, 24)
        Me.BTNEDT_IMPXL.StyleController = Me.LayoutControl1
        Me.BTNEDT_IMPXL.TabIndex = 31
        '
        'BtnValidate
        '
        Me.BtnValidate.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnValidate.Appearance.Options.UseFont = True
        Me.BtnValidate.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnValidate.AppearanceDisabled.Options.UseFont = True
        Me.BtnValidate.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnValidate.AppearanceHovered.Options.UseFont = True
        Me.BtnValidate.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnValidate.AppearancePressed.Options.UseFont = True
        Me.BtnValidate.Location = New System.Drawing.Point(759, 432)
        Me.BtnValidate.Name = "BtnValidate"
        Me.BtnValidate.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnValidate.Size = New System.Drawing.Size(128, 24)
        Me.BtnValidate.StyleController = Me.LayoutControl1
        Me.BtnValidate.TabIndex = 26
        Me.BtnValidate.Text = "Validate [F6]"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.TXT_MAX_HIT)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.TXT_NOS_HIT)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LBL_GEN_STATUS)
        Me.PanelControl1.Controls.Add(Me.PIC_PROGRS)
        Me.PanelControl1.Location = New System.Drawing.Point(834, 6)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(312, 81)
        Me.PanelControl1.TabIndex = 28
        '
        'TXT_MAX_HIT
        '
        Me.TXT_MAX_HIT.EditValue = "0"
        Me.TXT_MAX_HIT.EnterMoveNextControl = True
        Me.TXT_MAX_HIT.Location = New System.Drawing.Point(211, 6)
        Me.TXT_MAX_HIT.Name = "TXT_MAX_HIT"
        Me.TXT_MAX_HIT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MAX_HIT.Properties.Appearance.Options.UseFont = True
        Me.TXT_MAX_HIT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_MAX_HIT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_MAX_HIT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MAX_HIT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_MAX_HIT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MAX_HIT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_MAX_HIT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MAX_HIT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_MAX_HIT.Properties.ReadOnly = True
        Me.TXT_MAX_HIT.Size = New System.Drawing.Size(85, 24)
        Me.TXT_MAX_HIT.TabIndex = 9
        Me.TXT_MAX_HIT.TabStop = False
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(173, 9)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl4.TabIndex = 8
        Me.LabelControl4.Text = "Limit:"
        '
        'TXT_NOS_HIT
        '
        Me.TXT_NOS_HIT.EditValue = "0"
        Me.TXT_NOS_HIT.EnterMoveNextControl = True
        Me.TXT_NOS_HIT.Location = New System.Drawing.Point(75, 6)
        Me.TXT_NOS_HIT.Name = "TXT_NOS_HIT"
        Me.TXT_NOS_HIT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NOS_HIT.Properties.Appearance.Options.UseFont = True
        Me.TXT_NOS_HIT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_NOS_HIT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_NOS_HIT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NOS_HIT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_NOS_HIT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NOS_HIT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_NOS_HIT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NOS_HIT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_NOS_HIT.Properties.ReadOnly = True
        Me.TXT_NOS_HIT.Size = New System.Drawing.Size(91, 24)
        Me.TXT_NOS_HIT.TabIndex = 7
        Me.TXT_NOS_HIT.TabStop = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(66, 17)
        Me.LabelControl3.TabIndex = 6
        Me.LabelControl3.Text = "Generated:"
        '
        'LBL_GEN_STATUS
        '
        Me.LBL_GEN_STATUS.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_GEN_STATUS.Appearance.Options.UseFont = True
        Me.LBL_GEN_STATUS.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_GEN_STATUS.AppearanceDisabled.Options.UseFont = True
        Me.LBL_GEN_STATUS.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_GEN_STATUS.AppearanceHovered.Options.UseFont = True
        Me.LBL_GEN_STATUS.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_GEN_STATUS.AppearancePressed.Options.UseFont = True
        Me.LBL_GEN_STATUS.Location = New System.Drawing.Point(64, 48)
        Me.LBL_GEN_STATUS.Name = "LBL_GEN_STATUS"
        Me.LBL_GEN_STATUS.Size = New System.Drawing.Size(169, 17)
        Me.LBL_GEN_STATUS.TabIndex = 5
        Me.LBL_GEN_STATUS.Text = "Generating e-Invoices... 1/29"
        '
        'PIC_PROGRS
        '
        Me.PIC_PROGRS.BackColor = System.Drawing.Color.Transparent
        Me.PIC_PROGRS.Image = My.Resources.Resources.Progress_1
        Me.PIC_PROGRS.Location = New System.Drawing.Point(5, 40)
        Me.PIC_PROGRS.Name = "PIC_PROGRS"
        Me.PIC_PROGRS.Size = New System.Drawing.Size(53, 34)
        Me.PIC_PROGRS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PIC_PROGRS.TabIndex = 4
        Me.PIC_PROGRS.TabStop = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.Location = New System.Drawing.Point(523, 66)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(302, 17)
        Me.LabelControl2.StyleController = Me.LayoutControl1
        Me.LabelControl2.TabIndex = 26
        Me.LabelControl2.Text = "Double click or press Ctrl+Enter to open vouchers"
        '
        'BTN_GENERATE
        '
        Me.BTN_GENERATE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_GENERATE.Appearance.Options.UseFont = True
        Me.BTN_GENERATE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_GENERATE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_GENERATE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_GENERATE.AppearanceHovered.Options.UseFont = True
        Me.BTN_GENERATE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_GENERATE.AppearancePressed.Options.UseFont = True
        Me.BTN_GENERATE.Location = New System.Drawing.Point(891, 432)
        Me.BTN_GENERATE.Name = "BTN_GENERATE"
        Me.BTN_GENERATE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_GENERATE.Size = New System.Drawing.Size(124, 24)
        Me.BTN_GENERATE.StyleController = Me.LayoutControl1
        Me.BTN_GENERATE.TabIndex = 25
        Me.BTN_GENERATE.Text = "Generate [Ctrl+F6]"
        '
        'CMB_MENUS
        '
        Me.CMB_MENUS.EditValue = ""
        Me.CMB_MENUS.EnterMoveNextControl = True
        Me.CMB_MENUS.Location = New System.Drawing.Point(122, 30)
        Me.CMB_MENUS.Name = "CMB_MENUS"
        Me.CMB_MENUS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MENUS.Size = New System.Drawing.Size(392, 24)
        Me.CMB_MENUS.StyleController = Me.LayoutControl1
        Me.CMB_MENUS.TabIndex = 4
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearanceDisabled.Options.UseFont = True
        Me.BTN_LOAD.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearanceHovered.Options.UseFont = True
        Me.BTN_LOAD.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearancePressed.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(623, 432)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_LOAD.Size = New System.Drawing.Size(132, 24)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 6
        Me.BTN_LOAD.Text = "Load [F5]"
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
        Me.BTN_CLOSE.Location = New System.Drawing.Point(1019, 432)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(127, 24)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 8
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'FLX
        '
        Me.FLX.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(7, 119)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.ScrollOptions = CType(8, C1.Win.C1FlexGrid.ScrollFlags)
        Me.FLX.ShowButtons = CType(2, C1.Win.C1FlexGrid.ShowButtonsEnum)
        Me.FLX.ShowCellLabels = True
        Me.FLX.ShowCursor = True
        Me.FLX.Size = New System.Drawing.Size(1139, 309)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 5
        '
        'CMB_FILTER
        '
        Me.CMB_FILTER.EnterMoveNextControl = True
        Me.CMB_FILTER.Location = New System.Drawing.Point(633, 6)
        Me.CMB_FILTER.Name = "CMB_FILTER"
        Me.CMB_FILTER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FILTER.Properties.Items.AddRange(New Object() {"PENDING", "GENERATED", "ALL"})
        Me.CMB_FILTER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FILTER.Size = New System.Drawing.Size(197, 24)
        Me.CMB_FILTER.StyleController = Me.LayoutControl1
        Me.CMB_FILTER.TabIndex = 3
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(633, 34)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMPANY.Size = New System.Drawing.Size(197, 24)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 2
        '
        'TXT_DT_TO
        '
        Me.TXT_DT_TO.AllowSpinLoop = False
        Me.TXT_DT_TO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_TO.Calendar.DayNameLength = 1
        Me.TXT_DT_TO.Calendar.DayNamesFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_TO.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_TO.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_TO.Location = New System.Drawing.Point(377, 6)
        Me.TXT_DT_TO.Name = "TXT_DT_TO"
        Me.TXT_DT_TO.Size = New System.Drawing.Size(137, 23)
        Me.TXT_DT_TO.TabIndex = 1
        Me.TXT_DT_TO.Tag = Nothing
        Me.TXT_DT_TO.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_TO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem6, Me.EmptySpaceItem2, Me.LayoutControlItem12, Me.LayoutControlItem8, Me.LayoutControlItem10, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem4, Me.LayoutControlItem3, Me.LayoutControlItem9, Me.LayoutControlItem7, Me.LayoutControlItem14, Me.LayoutControlItem15, Me.LayoutControlItem13, Me.LayoutControlItem11, Me.LayoutControlItem16, Me.LayoutControlItem17, Me.EmptySpaceItem1})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1153, 462)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.FLX
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 113)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(1143, 313)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_CLOSE
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(1012, 426)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(131, 28)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(131, 28)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(131, 28)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(606, 426)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(10, 28)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.BTN_GENERATE
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(884, 426)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(128, 28)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(128, 28)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(128, 28)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BTN_LOAD
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(616, 426)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(136, 28)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(136, 28)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(136, 28)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.PanelControl1
        Me.LayoutControlItem10.Location = New System.Drawing.Point(827, 0)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(316, 85)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(316, 85)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(316, 85)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TXT_DT_FROM
        Me.LayoutControlItem1.CustomizationFormText = "Bill Date From:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(255, 24)
        Me.LayoutControlItem1.Text = "Bill Date From:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(112, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TXT_DT_TO
        Me.LayoutControlItem2.CustomizationFormText = "To:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(255, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(256, 24)
        Me.LayoutControlItem2.Text = "To:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(112, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CMB_FILTER
        Me.LayoutControlItem4.CustomizationFormText = "Filter:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(511, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(316, 28)
        Me.LayoutControlItem4.Text = "Filter:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(112, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CMB_COMPANY
        Me.LayoutControlItem3.CustomizationFormText = "Company:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(511, 28)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(316, 28)
        Me.LayoutControlItem3.Text = "Company:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(112, 17)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.CMB_MENUS
        Me.LayoutControlItem9.CustomizationFormText = "Menu:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(511, 28)
        Me.LayoutControlItem9.Text = "Menu:"
        Me.LayoutControlItem9.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(112, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BtnValidate
        Me.LayoutControlItem7.Location = New System.Drawing.Point(752, 426)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(132, 28)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(132, 28)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(132, 28)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.BTNEDT_IMPXL
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 426)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(468, 28)
        Me.LayoutControlItem14.Text = "Import from Excel:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(112, 17)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.BTN_UPDATE
        Me.LayoutControlItem15.Location = New System.Drawing.Point(468, 426)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(138, 28)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(138, 28)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(138, 28)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.LabelControl2
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(511, 56)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Padding = New DevExpress.XtraLayout.Utils.Padding(7, 7, 6, 6)
        Me.LayoutControlItem13.Size = New System.Drawing.Size(316, 29)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.TSPRINT
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(511, 33)
        Me.LayoutControlItem11.Text = "Print:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(112, 17)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 85)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(511, 28)
        Me.LayoutControlItem16.Text = "Layout:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(112, 17)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.cmbCopies
        Me.LayoutControlItem17.Location = New System.Drawing.Point(511, 85)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(316, 28)
        Me.LayoutControlItem17.Text = "Copies:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(112, 17)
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
        Me.STYLE_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'PBAR
        '
        Me.PBAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR.EditValue = "0"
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
        Me.PBAR.Size = New System.Drawing.Size(1153, 4)
        Me.PBAR.TabIndex = 24
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(827, 85)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(316, 28)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'XtraE_Invoice_Online
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1153, 466)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Controls.Add(Me.PBAR)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("XtraE_Invoice_Online.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "XtraE_Invoice_Online"
        Me.ShowInTaskbar = False
        Me.Text = "E_Invoice Online"
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.cmbCopies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TSPRINT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BTNEDT_IMPXL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_MAX_HIT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_NOS_HIT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_PROGRS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MENUS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
