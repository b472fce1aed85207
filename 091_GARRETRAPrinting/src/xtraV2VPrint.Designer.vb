<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtrav2vPrint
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtrav2vPrint))
        Me.styctrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.DateTo = New DevExpress.XtraEditors.DateEdit()
        Me.DateFrom = New DevExpress.XtraEditors.DateEdit()
        Me.CMB_NO_COPIES = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_LAYOUTS = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.RB_PRINT_OPTN = New DevExpress.XtraEditors.RadioGroup()
        Me.CMB_MENU = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_VH_TO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_VH_FROM = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbSearch = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtBillFrom = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtBillTo = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.styctrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.DateTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_NO_COPIES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUTS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RB_PRINT_OPTN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VH_TO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VH_FROM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'styctrl
        '
        Me.styctrl.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styctrl.Appearance.Options.UseFont = True
        Me.styctrl.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.styctrl.AppearanceDisabled.Options.UseFont = True
        Me.styctrl.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.styctrl.AppearanceDropDown.Options.UseFont = True
        Me.styctrl.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.styctrl.AppearanceDropDownHeader.Options.UseFont = True
        Me.styctrl.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.styctrl.AppearanceFocused.Options.UseFont = True
        Me.styctrl.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.styctrl.AppearanceReadOnly.Options.UseFont = True
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.txtBillTo)
        Me.LayoutControl1.Controls.Add(Me.txtBillFrom)
        Me.LayoutControl1.Controls.Add(Me.cmbSearch)
        Me.LayoutControl1.Controls.Add(Me.DateTo)
        Me.LayoutControl1.Controls.Add(Me.DateFrom)
        Me.LayoutControl1.Controls.Add(Me.CMB_NO_COPIES)
        Me.LayoutControl1.Controls.Add(Me.BTN_PRINT)
        Me.LayoutControl1.Controls.Add(Me.CMB_LAYOUTS)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.RB_PRINT_OPTN)
        Me.LayoutControl1.Controls.Add(Me.CMB_MENU)
        Me.LayoutControl1.Controls.Add(Me.TXT_VH_TO)
        Me.LayoutControl1.Controls.Add(Me.TXT_VH_FROM)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Padding = New System.Windows.Forms.Padding(4)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(492, 255)
        Me.LayoutControl1.StyleController = Me.styctrl
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'DateTo
        '
        Me.DateTo.EditValue = New Date(2023, 6, 16, 16, 42, 41, 635)
        Me.DateTo.EnterMoveNextControl = True
        Me.DateTo.Location = New System.Drawing.Point(323, 63)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DateTo.Properties.Appearance.Options.UseFont = True
        Me.DateTo.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DateTo.Properties.AppearanceDisabled.Options.UseFont = True
        Me.DateTo.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DateTo.Properties.AppearanceDropDown.Options.UseFont = True
        Me.DateTo.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DateTo.Properties.AppearanceFocused.Options.UseFont = True
        Me.DateTo.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DateTo.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.DateTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateTo.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.DateTo.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DateTo.Size = New System.Drawing.Size(162, 24)
        Me.DateTo.StyleController = Me.LayoutControl1
        Me.DateTo.TabIndex = 27
        '
        'DateFrom
        '
        Me.DateFrom.EditValue = New Date(2023, 6, 16, 16, 42, 41, 635)
        Me.DateFrom.EnterMoveNextControl = True
        Me.DateFrom.Location = New System.Drawing.Point(96, 63)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DateFrom.Properties.Appearance.Options.UseFont = True
        Me.DateFrom.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DateFrom.Properties.AppearanceDisabled.Options.UseFont = True
        Me.DateFrom.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DateFrom.Properties.AppearanceDropDown.Options.UseFont = True
        Me.DateFrom.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DateFrom.Properties.AppearanceFocused.Options.UseFont = True
        Me.DateFrom.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DateFrom.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.DateFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateFrom.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.DateFrom.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DateFrom.Size = New System.Drawing.Size(134, 24)
        Me.DateFrom.StyleController = Me.LayoutControl1
        Me.DateFrom.TabIndex = 26
        '
        'CMB_NO_COPIES
        '
        Me.CMB_NO_COPIES.EnterMoveNextControl = True
        Me.CMB_NO_COPIES.Location = New System.Drawing.Point(417, 197)
        Me.CMB_NO_COPIES.Name = "CMB_NO_COPIES"
        Me.CMB_NO_COPIES.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_NO_COPIES.Properties.Appearance.Options.UseFont = True
        Me.CMB_NO_COPIES.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_NO_COPIES.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_NO_COPIES.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_NO_COPIES.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_NO_COPIES.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_NO_COPIES.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_NO_COPIES.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_NO_COPIES.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_NO_COPIES.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_NO_COPIES.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_NO_COPIES.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_NO_COPIES.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_NO_COPIES.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_NO_COPIES.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_NO_COPIES.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_NO_COPIES.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys))
        Me.CMB_NO_COPIES.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CMB_NO_COPIES.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_NO_COPIES.Size = New System.Drawing.Size(68, 24)
        Me.CMB_NO_COPIES.StyleController = Me.LayoutControl1
        Me.CMB_NO_COPIES.TabIndex = 24
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearanceDisabled.Options.UseFont = True
        Me.BTN_PRINT.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearanceHovered.Options.UseFont = True
        Me.BTN_PRINT.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearancePressed.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(281, 225)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_PRINT.Size = New System.Drawing.Size(104, 23)
        Me.BTN_PRINT.StyleController = Me.LayoutControl1
        Me.BTN_PRINT.TabIndex = 25
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'CMB_LAYOUTS
        '
        Me.CMB_LAYOUTS.EnterMoveNextControl = True
        Me.CMB_LAYOUTS.Location = New System.Drawing.Point(96, 197)
        Me.CMB_LAYOUTS.Name = "CMB_LAYOUTS"
        Me.CMB_LAYOUTS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUTS.Properties.Appearance.Options.UseFont = True
        Me.CMB_LAYOUTS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUTS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_LAYOUTS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUTS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_LAYOUTS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUTS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_LAYOUTS.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUTS.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_LAYOUTS.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUTS.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_LAYOUTS.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUTS.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_LAYOUTS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_LAYOUTS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_LAYOUTS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUTS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUTS.Properties.UseCtrlScroll = True
        Me.CMB_LAYOUTS.Size = New System.Drawing.Size(278, 24)
        Me.CMB_LAYOUTS.StyleController = Me.LayoutControl1
        Me.CMB_LAYOUTS.TabIndex = 6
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
        Me.BTN_CLOSE.Location = New System.Drawing.Point(389, 225)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(96, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 24
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'RB_PRINT_OPTN
        '
        Me.RB_PRINT_OPTN.EditValue = True
        Me.RB_PRINT_OPTN.EnterMoveNextControl = True
        Me.RB_PRINT_OPTN.Location = New System.Drawing.Point(7, 119)
        Me.RB_PRINT_OPTN.Name = "RB_PRINT_OPTN"
        Me.RB_PRINT_OPTN.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RB_PRINT_OPTN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RB_PRINT_OPTN.Properties.Appearance.Options.UseBackColor = True
        Me.RB_PRINT_OPTN.Properties.Appearance.Options.UseFont = True
        Me.RB_PRINT_OPTN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RB_PRINT_OPTN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.RB_PRINT_OPTN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RB_PRINT_OPTN.Properties.AppearanceFocused.Options.UseFont = True
        Me.RB_PRINT_OPTN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RB_PRINT_OPTN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.RB_PRINT_OPTN.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RB_PRINT_OPTN.Properties.ColumnIndent = 0
        Me.RB_PRINT_OPTN.Properties.Columns = 2
        Me.RB_PRINT_OPTN.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.RB_PRINT_OPTN.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Default"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Bank Slip"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Voucher"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "Cheque Print")})
        Me.RB_PRINT_OPTN.Size = New System.Drawing.Size(478, 74)
        Me.RB_PRINT_OPTN.StyleController = Me.LayoutControl1
        Me.RB_PRINT_OPTN.TabIndex = 10
        '
        'CMB_MENU
        '
        Me.CMB_MENU.EnterMoveNextControl = True
        Me.CMB_MENU.Location = New System.Drawing.Point(96, 7)
        Me.CMB_MENU.Name = "CMB_MENU"
        Me.CMB_MENU.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.Appearance.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_MENU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MENU.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys))
        Me.CMB_MENU.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_MENU.Size = New System.Drawing.Size(202, 24)
        Me.CMB_MENU.StyleController = Me.LayoutControl1
        Me.CMB_MENU.TabIndex = 23
        '
        'TXT_VH_TO
        '
        Me.TXT_VH_TO.EditValue = "0"
        Me.TXT_VH_TO.EnterMoveNextControl = True
        Me.TXT_VH_TO.Location = New System.Drawing.Point(323, 35)
        Me.TXT_VH_TO.Name = "TXT_VH_TO"
        Me.TXT_VH_TO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VH_TO.Properties.Appearance.Options.UseFont = True
        Me.TXT_VH_TO.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_VH_TO.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_VH_TO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VH_TO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_VH_TO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VH_TO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_VH_TO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VH_TO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_VH_TO.Properties.Mask.EditMask = "f0"
        Me.TXT_VH_TO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_VH_TO.Size = New System.Drawing.Size(162, 24)
        Me.TXT_VH_TO.StyleController = Me.LayoutControl1
        Me.TXT_VH_TO.TabIndex = 5
        '
        'TXT_VH_FROM
        '
        Me.TXT_VH_FROM.EditValue = "0"
        Me.TXT_VH_FROM.EnterMoveNextControl = True
        Me.TXT_VH_FROM.Location = New System.Drawing.Point(96, 35)
        Me.TXT_VH_FROM.Name = "TXT_VH_FROM"
        Me.TXT_VH_FROM.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VH_FROM.Properties.Appearance.Options.UseFont = True
        Me.TXT_VH_FROM.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_VH_FROM.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_VH_FROM.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VH_FROM.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_VH_FROM.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VH_FROM.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_VH_FROM.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VH_FROM.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_VH_FROM.Properties.Mask.EditMask = "f0"
        Me.TXT_VH_FROM.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_VH_FROM.Size = New System.Drawing.Size(134, 24)
        Me.TXT_VH_FROM.StyleController = Me.LayoutControl1
        Me.TXT_VH_FROM.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem5, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem7, Me.LayoutControlItem4, Me.LayoutControlItem6, Me.EmptySpaceItem1, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.LayoutControlItem13})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(492, 255)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.CMB_MENU
        Me.LayoutControlItem3.CustomizationFormText = "Menu:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(295, 28)
        Me.LayoutControlItem3.Text = "Menu:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(86, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.BTN_CLOSE
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(382, 218)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(100, 27)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(100, 27)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(100, 27)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_VH_FROM
        Me.LayoutControlItem1.CustomizationFormText = "Voucher From:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(227, 28)
        Me.LayoutControlItem1.Text = "Voucher from:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(86, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.TXT_VH_TO
        Me.LayoutControlItem2.CustomizationFormText = "To:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(227, 28)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(255, 28)
        Me.LayoutControlItem2.Text = "Voucher to:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(86, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BTN_PRINT
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(274, 218)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(108, 27)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(108, 27)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(108, 27)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.RB_PRINT_OPTN
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 112)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(482, 78)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.CMB_LAYOUTS
        Me.LayoutControlItem6.CustomizationFormText = "Layout:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 190)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(371, 28)
        Me.LayoutControlItem6.Text = "Layout:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(86, 17)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 218)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(274, 27)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.CMB_NO_COPIES
        Me.LayoutControlItem8.CustomizationFormText = "Copy:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(371, 190)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(111, 28)
        Me.LayoutControlItem8.Text = "Copy:"
        Me.LayoutControlItem8.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(34, 17)
        Me.LayoutControlItem8.TextToControlDistance = 5
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.DateFrom
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(227, 28)
        Me.LayoutControlItem9.Text = "Date from:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(86, 17)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.DateTo
        Me.LayoutControlItem10.Location = New System.Drawing.Point(227, 56)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(255, 28)
        Me.LayoutControlItem10.Text = "Date to:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(86, 17)
        '
        'cmbSearch
        '
        Me.cmbSearch.EnterMoveNextControl = True
        Me.cmbSearch.Location = New System.Drawing.Point(391, 7)
        Me.cmbSearch.Name = "cmbSearch"
        Me.cmbSearch.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSearch.Properties.Appearance.Options.UseFont = True
        Me.cmbSearch.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSearch.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbSearch.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSearch.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbSearch.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSearch.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbSearch.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSearch.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbSearch.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSearch.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbSearch.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSearch.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbSearch.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSearch.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbSearch.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSearch.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys))
        Me.cmbSearch.Properties.Items.AddRange(New Object() {"VOUCHER", "DATE", "BILL"})
        Me.cmbSearch.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSearch.Size = New System.Drawing.Size(94, 24)
        Me.cmbSearch.StyleController = Me.LayoutControl1
        Me.cmbSearch.TabIndex = 24
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.cmbSearch
        Me.LayoutControlItem11.Location = New System.Drawing.Point(295, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(187, 28)
        Me.LayoutControlItem11.Text = "Search:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(86, 17)
        '
        'txtBillFrom
        '
        Me.txtBillFrom.EditValue = ""
        Me.txtBillFrom.EnterMoveNextControl = True
        Me.txtBillFrom.Location = New System.Drawing.Point(96, 91)
        Me.txtBillFrom.Name = "txtBillFrom"
        Me.txtBillFrom.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBillFrom.Properties.Appearance.Options.UseFont = True
        Me.txtBillFrom.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBillFrom.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtBillFrom.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBillFrom.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtBillFrom.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBillFrom.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtBillFrom.Properties.Mask.EditMask = "f0"
        Me.txtBillFrom.Size = New System.Drawing.Size(134, 24)
        Me.txtBillFrom.StyleController = Me.LayoutControl1
        Me.txtBillFrom.TabIndex = 28
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.txtBillFrom
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(227, 28)
        Me.LayoutControlItem12.Text = "Bill from:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(86, 17)
        '
        'txtBillTo
        '
        Me.txtBillTo.EditValue = ""
        Me.txtBillTo.EnterMoveNextControl = True
        Me.txtBillTo.Location = New System.Drawing.Point(323, 91)
        Me.txtBillTo.Name = "txtBillTo"
        Me.txtBillTo.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBillTo.Properties.Appearance.Options.UseFont = True
        Me.txtBillTo.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBillTo.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtBillTo.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBillTo.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtBillTo.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBillTo.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtBillTo.Properties.Mask.EditMask = "f0"
        Me.txtBillTo.Size = New System.Drawing.Size(162, 24)
        Me.txtBillTo.StyleController = Me.LayoutControl1
        Me.txtBillTo.TabIndex = 29
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem13.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem13.Control = Me.txtBillTo
        Me.LayoutControlItem13.Location = New System.Drawing.Point(227, 84)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(255, 28)
        Me.LayoutControlItem13.Text = "Bill to:"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(86, 17)
        '
        'xtrav2vPrint
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(492, 255)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtrav2vPrint.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtrav2vPrint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraV2VPrint"
        CType(Me.styctrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.DateTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_NO_COPIES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUTS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RB_PRINT_OPTN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VH_TO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VH_FROM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBillFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBillTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents styctrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents TXT_VH_FROM As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_VH_TO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_MENU As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RB_PRINT_OPTN As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_LAYOUTS As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_PRINT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CMB_NO_COPIES As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DateFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DateTo As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbSearch As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBillFrom As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBillTo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
End Class
