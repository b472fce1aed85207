<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraBrokPayment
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraBrokPayment))
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.CHK_BROK_DATE = New DevExpress.XtraEditors.CheckEdit()
        Me.TS_OnAmount = New DevExpress.XtraEditors.ToggleSwitch()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_BROK_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_TO_DT = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_FRM_DT = New C1.Win.C1Input.C1DateEdit()
        Me.CMB_BOOKS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_PARTY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_FILTER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_BROK_RECDT = New C1.Win.C1Input.C1DateEdit()
        Me.CMB_AGENT = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.FLX_TOTAL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_ENTRY = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_ENTRY = New DevExpress.XtraTab.XtraTabPage()
        Me.TP_PREVIEW = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.GARRETRA_PREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CHK_BROK_DATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TS_OnAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TO_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FRM_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_BOOKS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK_RECDT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_AGENT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.TP_ENTRY.SuspendLayout()
        Me.TP_PREVIEW.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(896, 388)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(117, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 4
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CHK_BROK_DATE)
        Me.LayoutControl1.Controls.Add(Me.TS_OnAmount)
        Me.LayoutControl1.Controls.Add(Me.CMB_LAYOUT)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.TXT_BROK_PERC)
        Me.LayoutControl1.Controls.Add(Me.TXT_TO_DT)
        Me.LayoutControl1.Controls.Add(Me.TXT_FRM_DT)
        Me.LayoutControl1.Controls.Add(Me.CMB_BOOKS)
        Me.LayoutControl1.Controls.Add(Me.BTN_PREVIEW)
        Me.LayoutControl1.Controls.Add(Me.CMB_PARTY)
        Me.LayoutControl1.Controls.Add(Me.CMB_FILTER)
        Me.LayoutControl1.Controls.Add(Me.TXT_BROK_RECDT)
        Me.LayoutControl1.Controls.Add(Me.CMB_AGENT)
        Me.LayoutControl1.Controls.Add(Me.FLX_TOTAL)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.FLX_ENTRY)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1019, 417)
        Me.LayoutControl1.TabIndex = 5
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CHK_BROK_DATE
        '
        Me.CHK_BROK_DATE.EnterMoveNextControl = True
        Me.CHK_BROK_DATE.Location = New System.Drawing.Point(420, 6)
        Me.CHK_BROK_DATE.Name = "CHK_BROK_DATE"
        Me.CHK_BROK_DATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_BROK_DATE.Properties.Appearance.Options.UseFont = True
        Me.CHK_BROK_DATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_BROK_DATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CHK_BROK_DATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_BROK_DATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CHK_BROK_DATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_BROK_DATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CHK_BROK_DATE.Properties.Caption = "Brokerage datewise"
        Me.CHK_BROK_DATE.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle2
        Me.CHK_BROK_DATE.Size = New System.Drawing.Size(146, 22)
        Me.CHK_BROK_DATE.StyleController = Me.LayoutControl1
        Me.CHK_BROK_DATE.TabIndex = 68
        '
        'TS_OnAmount
        '
        Me.TS_OnAmount.EnterMoveNextControl = True
        Me.TS_OnAmount.Location = New System.Drawing.Point(863, 62)
        Me.TS_OnAmount.Name = "TS_OnAmount"
        Me.TS_OnAmount.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TS_OnAmount.Properties.Appearance.Options.UseFont = True
        Me.TS_OnAmount.Properties.OffText = "Taxable Value"
        Me.TS_OnAmount.Properties.OnText = "Payment"
        Me.TS_OnAmount.Size = New System.Drawing.Size(150, 22)
        Me.TS_OnAmount.StyleController = Me.LayoutControl1
        Me.TS_OnAmount.TabIndex = 67
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(924, 6)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.Appearance.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(89, 24)
        Me.CMB_LAYOUT.StyleController = Me.LayoutControl1
        Me.CMB_LAYOUT.TabIndex = 21
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(629, 388)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SAVE.Size = New System.Drawing.Size(128, 23)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 4
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'TXT_BROK_PERC
        '
        Me.TXT_BROK_PERC.EditValue = "0.00"
        Me.TXT_BROK_PERC.Location = New System.Drawing.Point(714, 62)
        Me.TXT_BROK_PERC.Name = "TXT_BROK_PERC"
        Me.TXT_BROK_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BROK_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROK_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BROK_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BROK_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BROK_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BROK_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BROK_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BROK_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BROK_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BROK_PERC.Properties.Mask.EditMask = "f3"
        Me.TXT_BROK_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BROK_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BROK_PERC.Size = New System.Drawing.Size(65, 24)
        Me.TXT_BROK_PERC.StyleController = Me.LayoutControl1
        Me.TXT_BROK_PERC.TabIndex = 66
        '
        'TXT_TO_DT
        '
        Me.TXT_TO_DT.AllowSpinLoop = False
        Me.TXT_TO_DT.Calendar.DayNamesFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DT.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DT.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DT.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.System
        Me.TXT_TO_DT.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_TO_DT.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_TO_DT.DisplayFormat.Inherit = CType((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_TO_DT.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_TO_DT.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_TO_DT.EditFormat.Inherit = CType((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_TO_DT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_TO_DT.Location = New System.Drawing.Point(321, 6)
        Me.TXT_TO_DT.Name = "TXT_TO_DT"
        Me.TXT_TO_DT.Size = New System.Drawing.Size(95, 23)
        Me.TXT_TO_DT.TabIndex = 65
        Me.TXT_TO_DT.Tag = Nothing
        Me.TXT_TO_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.TXT_TO_DT.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'TXT_FRM_DT
        '
        Me.TXT_FRM_DT.AllowSpinLoop = False
        Me.TXT_FRM_DT.Calendar.DayNamesFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FRM_DT.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FRM_DT.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FRM_DT.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.System
        Me.TXT_FRM_DT.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_FRM_DT.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_FRM_DT.DisplayFormat.Inherit = CType((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FRM_DT.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_FRM_DT.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_FRM_DT.EditFormat.Inherit = CType((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FRM_DT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FRM_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_FRM_DT.Location = New System.Drawing.Point(106, 6)
        Me.TXT_FRM_DT.Name = "TXT_FRM_DT"
        Me.TXT_FRM_DT.Size = New System.Drawing.Size(111, 23)
        Me.TXT_FRM_DT.TabIndex = 64
        Me.TXT_FRM_DT.Tag = Nothing
        Me.TXT_FRM_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.TXT_FRM_DT.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'CMB_BOOKS
        '
        Me.CMB_BOOKS.EnterMoveNextControl = True
        Me.CMB_BOOKS.Location = New System.Drawing.Point(106, 34)
        Me.CMB_BOOKS.Name = "CMB_BOOKS"
        Me.CMB_BOOKS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BOOKS.Properties.Appearance.Options.UseFont = True
        Me.CMB_BOOKS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BOOKS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_BOOKS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BOOKS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_BOOKS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BOOKS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_BOOKS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BOOKS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_BOOKS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_BOOKS.Size = New System.Drawing.Size(310, 24)
        Me.CMB_BOOKS.StyleController = Me.LayoutControl1
        Me.CMB_BOOKS.TabIndex = 64
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(761, 388)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(131, 23)
        Me.BTN_PREVIEW.StyleController = Me.LayoutControl1
        Me.BTN_PREVIEW.TabIndex = 64
        Me.BTN_PREVIEW.Text = "Preview [Ctrl+P]"
        '
        'CMB_PARTY
        '
        Me.CMB_PARTY.EnterMoveNextControl = True
        Me.CMB_PARTY.Location = New System.Drawing.Point(106, 62)
        Me.CMB_PARTY.Name = "CMB_PARTY"
        Me.CMB_PARTY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PARTY.Properties.Appearance.Options.UseFont = True
        Me.CMB_PARTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PARTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_PARTY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PARTY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_PARTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PARTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_PARTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PARTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_PARTY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PARTY.Size = New System.Drawing.Size(310, 24)
        Me.CMB_PARTY.StyleController = Me.LayoutControl1
        Me.CMB_PARTY.TabIndex = 63
        '
        'CMB_FILTER
        '
        Me.CMB_FILTER.Location = New System.Drawing.Point(670, 6)
        Me.CMB_FILTER.Name = "CMB_FILTER"
        Me.CMB_FILTER.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.Appearance.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_FILTER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FILTER.Properties.Items.AddRange(New Object() {"PENDING", "PAID", "ALL"})
        Me.CMB_FILTER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FILTER.Size = New System.Drawing.Size(150, 24)
        Me.CMB_FILTER.StyleController = Me.LayoutControl1
        Me.CMB_FILTER.TabIndex = 20
        '
        'TXT_BROK_RECDT
        '
        Me.TXT_BROK_RECDT.AllowSpinLoop = False
        Me.TXT_BROK_RECDT.Calendar.DayNamesFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BROK_RECDT.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BROK_RECDT.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BROK_RECDT.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.System
        Me.TXT_BROK_RECDT.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_BROK_RECDT.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_BROK_RECDT.DisplayFormat.Inherit = CType((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_BROK_RECDT.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_BROK_RECDT.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_BROK_RECDT.EditFormat.Inherit = CType((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_BROK_RECDT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BROK_RECDT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_BROK_RECDT.Location = New System.Drawing.Point(520, 62)
        Me.TXT_BROK_RECDT.Name = "TXT_BROK_RECDT"
        Me.TXT_BROK_RECDT.Size = New System.Drawing.Size(105, 23)
        Me.TXT_BROK_RECDT.TabIndex = 7
        Me.TXT_BROK_RECDT.Tag = Nothing
        Me.TXT_BROK_RECDT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.TXT_BROK_RECDT.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'CMB_AGENT
        '
        Me.CMB_AGENT.EnterMoveNextControl = True
        Me.CMB_AGENT.Location = New System.Drawing.Point(520, 34)
        Me.CMB_AGENT.Name = "CMB_AGENT"
        Me.CMB_AGENT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_AGENT.Properties.Appearance.Options.UseFont = True
        Me.CMB_AGENT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AGENT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_AGENT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AGENT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_AGENT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AGENT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_AGENT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_AGENT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_AGENT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_AGENT.Size = New System.Drawing.Size(493, 24)
        Me.CMB_AGENT.StyleController = Me.LayoutControl1
        Me.CMB_AGENT.TabIndex = 10
        '
        'FLX_TOTAL
        '
        Me.FLX_TOTAL.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.FLX_TOTAL.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_TOTAL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_TOTAL.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.FLX_TOTAL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_TOTAL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_TOTAL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_TOTAL.Location = New System.Drawing.Point(6, 360)
        Me.FLX_TOTAL.Name = "FLX_TOTAL"
        Me.FLX_TOTAL.Rows.Count = 1
        Me.FLX_TOTAL.Rows.DefaultSize = 22
        Me.FLX_TOTAL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_TOTAL.ShowCellLabels = True
        Me.FLX_TOTAL.ShowCursor = True
        Me.FLX_TOTAL.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.FLX_TOTAL.Size = New System.Drawing.Size(1007, 24)
        Me.FLX_TOTAL.StyleInfo = resources.GetString("FLX_TOTAL.StyleInfo")
        Me.FLX_TOTAL.TabIndex = 7
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(499, 388)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_LOAD.Size = New System.Drawing.Size(126, 23)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 6
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'FLX_ENTRY
        '
        Me.FLX_ENTRY.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.FLX_ENTRY.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_ENTRY.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_ENTRY.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.FLX_ENTRY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_ENTRY.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_ENTRY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ENTRY.Location = New System.Drawing.Point(6, 90)
        Me.FLX_ENTRY.Name = "FLX_ENTRY"
        Me.FLX_ENTRY.Rows.Count = 1
        Me.FLX_ENTRY.Rows.DefaultSize = 22
        Me.FLX_ENTRY.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_ENTRY.ShowCellLabels = True
        Me.FLX_ENTRY.ShowCursor = True
        Me.FLX_ENTRY.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.FLX_ENTRY.Size = New System.Drawing.Size(1007, 266)
        Me.FLX_ENTRY.StyleInfo = resources.GetString("FLX_ENTRY.StyleInfo")
        Me.FLX_ENTRY.TabIndex = 6
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem4, Me.LayoutControlItem8, Me.LayoutControlItem12, Me.EmptySpaceItem2, Me.LayoutControlItem6, Me.LayoutControlItem16, Me.LayoutControlItem1, Me.LayoutControlItem11, Me.LayoutControlItem5, Me.LayoutControlItem9, Me.LayoutControlItem15, Me.LayoutControlItem7, Me.LayoutControlItem10, Me.LayoutControlItem17, Me.LayoutControlItem3, Me.LayoutControlItem18, Me.LayoutControlItem19})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1019, 417)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.BTN_CLOSE
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(890, 382)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.FLX_ENTRY
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(1011, 270)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BTN_LOAD
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(493, 382)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(130, 27)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(130, 27)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(130, 27)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.FLX_TOTAL
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 354)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(0, 28)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(104, 28)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(1011, 28)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 382)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(493, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(755, 382)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(135, 27)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(135, 27)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(135, 27)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.BTN_SAVE
        Me.LayoutControlItem16.Location = New System.Drawing.Point(623, 382)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(132, 27)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(132, 27)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(132, 27)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_FRM_DT
        Me.LayoutControlItem1.CustomizationFormText = "From Date:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(215, 28)
        Me.LayoutControlItem1.Text = "From Date:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.TXT_TO_DT
        Me.LayoutControlItem11.CustomizationFormText = "To Date:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(215, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(199, 28)
        Me.LayoutControlItem11.Text = "To Date:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.CMB_FILTER
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(564, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(254, 28)
        Me.LayoutControlItem5.Text = "Filter:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.CMB_PARTY
        Me.LayoutControlItem9.CustomizationFormText = "Supplier:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(414, 28)
        Me.LayoutControlItem9.Text = "Party:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.TXT_BROK_PERC
        Me.LayoutControlItem15.Location = New System.Drawing.Point(623, 56)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(154, 28)
        Me.LayoutControlItem15.Text = "Brokerage %:"
        Me.LayoutControlItem15.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(80, 17)
        Me.LayoutControlItem15.TextToControlDistance = 5
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.TXT_BROK_RECDT
        Me.LayoutControlItem7.CustomizationFormText = "Receive Date:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(414, 56)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(209, 28)
        Me.LayoutControlItem7.Text = "Brokerage Date:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.CMB_BOOKS
        Me.LayoutControlItem10.CustomizationFormText = "Book:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(414, 28)
        Me.LayoutControlItem10.Text = "Book:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.CMB_AGENT
        Me.LayoutControlItem17.CustomizationFormText = "Customer:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(414, 28)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(597, 28)
        Me.LayoutControlItem17.Text = "Agent:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem3.Location = New System.Drawing.Point(818, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(193, 28)
        Me.LayoutControlItem3.Text = "Layout:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(97, 17)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.TS_OnAmount
        Me.LayoutControlItem18.Location = New System.Drawing.Point(777, 56)
        Me.LayoutControlItem18.MaxSize = New System.Drawing.Size(234, 28)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(234, 28)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(234, 28)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.Text = "On Amount:"
        Me.LayoutControlItem18.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(75, 17)
        Me.LayoutControlItem18.TextToControlDistance = 5
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.CHK_BROK_DATE
        Me.LayoutControlItem19.Location = New System.Drawing.Point(414, 0)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(150, 28)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.TP_ENTRY
        Me.TAB_CTRL.Size = New System.Drawing.Size(1021, 442)
        Me.TAB_CTRL.TabIndex = 0
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_ENTRY, Me.TP_PREVIEW})
        '
        'TP_ENTRY
        '
        Me.TP_ENTRY.Controls.Add(Me.LayoutControl1)
        Me.TP_ENTRY.Name = "TP_ENTRY"
        Me.TP_ENTRY.Size = New System.Drawing.Size(1019, 417)
        Me.TP_ENTRY.Text = "Entry"
        '
        'TP_PREVIEW
        '
        Me.TP_PREVIEW.Controls.Add(Me.LayoutControl2)
        Me.TP_PREVIEW.Name = "TP_PREVIEW"
        Me.TP_PREVIEW.Size = New System.Drawing.Size(1019, 417)
        Me.TP_PREVIEW.Text = "Preview"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.GARRETRA_PREVIEW)
        Me.LayoutControl2.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(1019, 417)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'GARRETRA_PREVIEW
        '
        Me.GARRETRA_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.GARRETRA_PREVIEW.Appearance.Options.UseFont = True
        Me.GARRETRA_PREVIEW.Location = New System.Drawing.Point(6, 6)
        Me.GARRETRA_PREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GARRETRA_PREVIEW.Name = "GARRETRA_PREVIEW"
        Me.GARRETRA_PREVIEW.Size = New System.Drawing.Size(1007, 378)
        Me.GARRETRA_PREVIEW.TabIndex = 66
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(886, 388)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(127, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl2
        Me.BTN_BACK.TabIndex = 65
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem13, Me.EmptySpaceItem4, Me.LayoutControlItem14})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1019, 417)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.BTN_BACK
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(880, 382)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(131, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(131, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(131, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.CustomizationFormText = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(0, 382)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(880, 27)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.GARRETRA_PREVIEW
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(1011, 382)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'PBAR
        '
        Me.PBAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR.EditValue = "50"
        Me.PBAR.Location = New System.Drawing.Point(0, 0)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(1021, 4)
        Me.PBAR.TabIndex = 2
        '
        'xtraBrokPayment
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1021, 442)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraBrokPayment.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraBrokPayment"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraBrokEntry"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CHK_BROK_DATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TS_OnAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TO_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FRM_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_BOOKS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK_RECDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_AGENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.TP_ENTRY.ResumeLayout(False)
        Me.TP_PREVIEW.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_ENTRY As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_TOTAL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_AGENT As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BROK_RECDT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CMB_FILTER As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_PARTY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TAB_CTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents TP_ENTRY As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TP_PREVIEW As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BTN_PREVIEW As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents CMB_BOOKS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_FRM_DT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_TO_DT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents BTN_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents GARRETRA_PREVIEW As GARRETRA.Printer.GARRETRAPreviewCtrl
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BROK_PERC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_LAYOUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TS_OnAmount As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_BROK_DATE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
End Class
