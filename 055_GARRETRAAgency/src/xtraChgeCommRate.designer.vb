<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraChgeCommRate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraChgeCommRate))
        Me.TXT_DATE_FROM = New C1.Win.C1Input.C1DateEdit()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.CMB_BALANCE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.CMB_MOD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_XL = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_CUST_GROUP = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_COMM_WPAY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_CUSTOMER = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CHK_SUPP_GROUP = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_EXITED_RATE = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_SEL_ALL = New DevExpress.XtraEditors.CheckEdit()
        Me.FLX_TOTAL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CMB_AREA = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_SUPP_CITY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_RATE = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_SUPPLIER = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_DATE_TO = New C1.Win.C1Input.C1DateEdit()
        Me.FLX_ENTRY = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.C1XLBook1 = New C1.C1Excel.C1XLBook()
        CType(Me.TXT_DATE_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CMB_BALANCE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MOD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CUST_GROUP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMM_WPAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SUPP_GROUP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EXITED_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SEL_ALL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_AREA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPP_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TXT_DATE_FROM
        '
        Me.TXT_DATE_FROM.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE_FROM.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE_FROM.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE_FROM.DisplayFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_FROM.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE_FROM.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE_FROM.EditFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_FROM.Location = New System.Drawing.Point(144, 6)
        Me.TXT_DATE_FROM.Name = "TXT_DATE_FROM"
        Me.TXT_DATE_FROM.Size = New System.Drawing.Size(106, 23)
        Me.TXT_DATE_FROM.TabIndex = 2
        Me.TXT_DATE_FROM.Tag = Nothing
        Me.TXT_DATE_FROM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.TXT_DATE_FROM.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(898, 413)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(117, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 4
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CMB_BALANCE)
        Me.LayoutControl1.Controls.Add(Me.PBAR)
        Me.LayoutControl1.Controls.Add(Me.CMB_MOD)
        Me.LayoutControl1.Controls.Add(Me.BTN_XL)
        Me.LayoutControl1.Controls.Add(Me.CHK_CUST_GROUP)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMM_WPAY)
        Me.LayoutControl1.Controls.Add(Me.CMB_CUSTOMER)
        Me.LayoutControl1.Controls.Add(Me.CHK_SUPP_GROUP)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Controls.Add(Me.TXT_EXITED_RATE)
        Me.LayoutControl1.Controls.Add(Me.CHK_SEL_ALL)
        Me.LayoutControl1.Controls.Add(Me.FLX_TOTAL)
        Me.LayoutControl1.Controls.Add(Me.CMB_AREA)
        Me.LayoutControl1.Controls.Add(Me.CMB_SUPP_CITY)
        Me.LayoutControl1.Controls.Add(Me.TXT_RATE)
        Me.LayoutControl1.Controls.Add(Me.CMB_SUPPLIER)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.TXT_DATE_TO)
        Me.LayoutControl1.Controls.Add(Me.FLX_ENTRY)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.TXT_DATE_FROM)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1021, 442)
        Me.LayoutControl1.TabIndex = 5
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CMB_BALANCE
        '
        Me.CMB_BALANCE.EnterMoveNextControl = True
        Me.CMB_BALANCE.Location = New System.Drawing.Point(477, 84)
        Me.CMB_BALANCE.Name = "CMB_BALANCE"
        Me.CMB_BALANCE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_BALANCE.Properties.Appearance.Options.UseFont = True
        Me.CMB_BALANCE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_BALANCE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_BALANCE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_BALANCE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_BALANCE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_BALANCE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_BALANCE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_BALANCE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_BALANCE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_BALANCE.Properties.Items.AddRange(New Object() {"NONE", "BALANCE", "ALL"})
        Me.CMB_BALANCE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_BALANCE.Size = New System.Drawing.Size(102, 22)
        Me.CMB_BALANCE.StyleController = Me.LayoutControl1
        Me.CMB_BALANCE.TabIndex = 18
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(583, 110)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Size = New System.Drawing.Size(432, 18)
        Me.PBAR.StyleController = Me.LayoutControl1
        Me.PBAR.TabIndex = 19
        '
        'CMB_MOD
        '
        Me.CMB_MOD.Location = New System.Drawing.Point(809, 32)
        Me.CMB_MOD.Name = "CMB_MOD"
        Me.CMB_MOD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MOD.Properties.Items.AddRange(New Object() {"MONTHLY", "QUARTERLY", "HALF-YEARLY", "YEARLY", "NONE", "DAILY"})
        Me.CMB_MOD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_MOD.Size = New System.Drawing.Size(206, 20)
        Me.CMB_MOD.StyleController = Me.LayoutControl1
        Me.CMB_MOD.TabIndex = 18
        '
        'BTN_XL
        '
        Me.BTN_XL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_XL.Appearance.Options.UseFont = True
        Me.BTN_XL.Location = New System.Drawing.Point(504, 413)
        Me.BTN_XL.Name = "BTN_XL"
        Me.BTN_XL.Size = New System.Drawing.Size(134, 23)
        Me.BTN_XL.StyleController = Me.LayoutControl1
        Me.BTN_XL.TabIndex = 7
        Me.BTN_XL.TabStop = False
        Me.BTN_XL.Text = "Generate Excel [F3]"
        '
        'CHK_CUST_GROUP
        '
        Me.CHK_CUST_GROUP.Location = New System.Drawing.Point(583, 32)
        Me.CHK_CUST_GROUP.Name = "CHK_CUST_GROUP"
        Me.CHK_CUST_GROUP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CUST_GROUP.Properties.Appearance.Options.UseFont = True
        Me.CHK_CUST_GROUP.Properties.Caption = "&Groupwise"
        Me.CHK_CUST_GROUP.Size = New System.Drawing.Size(84, 21)
        Me.CHK_CUST_GROUP.StyleController = Me.LayoutControl1
        Me.CHK_CUST_GROUP.TabIndex = 17
        '
        'CMB_COMM_WPAY
        '
        Me.CMB_COMM_WPAY.Location = New System.Drawing.Point(809, 58)
        Me.CMB_COMM_WPAY.Name = "CMB_COMM_WPAY"
        Me.CMB_COMM_WPAY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMM_WPAY.Properties.Items.AddRange(New Object() {"ALL", "YES", "NO"})
        Me.CMB_COMM_WPAY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMM_WPAY.Size = New System.Drawing.Size(206, 20)
        Me.CMB_COMM_WPAY.StyleController = Me.LayoutControl1
        Me.CMB_COMM_WPAY.TabIndex = 17
        '
        'CMB_CUSTOMER
        '
        Me.CMB_CUSTOMER.EnterMoveNextControl = True
        Me.CMB_CUSTOMER.Location = New System.Drawing.Point(144, 32)
        Me.CMB_CUSTOMER.Name = "CMB_CUSTOMER"
        Me.CMB_CUSTOMER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CUSTOMER.Properties.Appearance.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CUSTOMER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CUSTOMER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CUSTOMER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CUSTOMER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CUSTOMER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CUSTOMER.Size = New System.Drawing.Size(435, 22)
        Me.CMB_CUSTOMER.StyleController = Me.LayoutControl1
        Me.CMB_CUSTOMER.TabIndex = 10
        '
        'CHK_SUPP_GROUP
        '
        Me.CHK_SUPP_GROUP.Location = New System.Drawing.Point(583, 58)
        Me.CHK_SUPP_GROUP.Name = "CHK_SUPP_GROUP"
        Me.CHK_SUPP_GROUP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_SUPP_GROUP.Properties.Appearance.Options.UseFont = True
        Me.CHK_SUPP_GROUP.Properties.Caption = "&Groupwise"
        Me.CHK_SUPP_GROUP.Size = New System.Drawing.Size(84, 21)
        Me.CHK_SUPP_GROUP.StyleController = Me.LayoutControl1
        Me.CHK_SUPP_GROUP.TabIndex = 16
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(809, 6)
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
        Me.CMB_COMPANY.Size = New System.Drawing.Size(206, 22)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 10
        '
        'TXT_EXITED_RATE
        '
        Me.TXT_EXITED_RATE.EditValue = 0.0R
        Me.TXT_EXITED_RATE.EnterMoveNextControl = True
        Me.TXT_EXITED_RATE.Location = New System.Drawing.Point(580, 6)
        Me.TXT_EXITED_RATE.Name = "TXT_EXITED_RATE"
        Me.TXT_EXITED_RATE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_EXITED_RATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_EXITED_RATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_EXITED_RATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_EXITED_RATE.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_EXITED_RATE.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_EXITED_RATE.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_EXITED_RATE.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_EXITED_RATE.Properties.Mask.BeepOnError = True
        Me.TXT_EXITED_RATE.Properties.Mask.EditMask = "f3"
        Me.TXT_EXITED_RATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_EXITED_RATE.Properties.NullText = "0"
        Me.TXT_EXITED_RATE.Size = New System.Drawing.Size(87, 22)
        Me.TXT_EXITED_RATE.StyleController = Me.LayoutControl1
        Me.TXT_EXITED_RATE.TabIndex = 15
        '
        'CHK_SEL_ALL
        '
        Me.CHK_SEL_ALL.Location = New System.Drawing.Point(252, 110)
        Me.CHK_SEL_ALL.Name = "CHK_SEL_ALL"
        Me.CHK_SEL_ALL.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_SEL_ALL.Properties.Appearance.Options.UseFont = True
        Me.CHK_SEL_ALL.Properties.Caption = "Se&lect All"
        Me.CHK_SEL_ALL.Size = New System.Drawing.Size(327, 21)
        Me.CHK_SEL_ALL.StyleController = Me.LayoutControl1
        Me.CHK_SEL_ALL.TabIndex = 15
        '
        'FLX_TOTAL
        '
        Me.FLX_TOTAL.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.FLX_TOTAL.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_TOTAL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_TOTAL.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.FLX_TOTAL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.FLX_TOTAL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_TOTAL.Location = New System.Drawing.Point(6, 385)
        Me.FLX_TOTAL.Name = "FLX_TOTAL"
        Me.FLX_TOTAL.Rows.Count = 1
        Me.FLX_TOTAL.Rows.DefaultSize = 22
        Me.FLX_TOTAL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_TOTAL.ShowCellLabels = True
        Me.FLX_TOTAL.ShowCursor = True
        Me.FLX_TOTAL.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.FLX_TOTAL.Size = New System.Drawing.Size(1009, 24)
        Me.FLX_TOTAL.StyleInfo = resources.GetString("FLX_TOTAL.StyleInfo")
        Me.FLX_TOTAL.TabIndex = 7
        Me.FLX_TOTAL.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'CMB_AREA
        '
        Me.CMB_AREA.EnterMoveNextControl = True
        Me.CMB_AREA.Location = New System.Drawing.Point(721, 84)
        Me.CMB_AREA.Name = "CMB_AREA"
        Me.CMB_AREA.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_AREA.Properties.Appearance.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_AREA.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_AREA.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_AREA.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_AREA.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_AREA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_AREA.Size = New System.Drawing.Size(294, 22)
        Me.CMB_AREA.StyleController = Me.LayoutControl1
        Me.CMB_AREA.TabIndex = 11
        '
        'CMB_SUPP_CITY
        '
        Me.CMB_SUPP_CITY.EnterMoveNextControl = True
        Me.CMB_SUPP_CITY.Location = New System.Drawing.Point(144, 84)
        Me.CMB_SUPP_CITY.Name = "CMB_SUPP_CITY"
        Me.CMB_SUPP_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SUPP_CITY.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUPP_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPP_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUPP_CITY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPP_CITY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUPP_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPP_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUPP_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPP_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUPP_CITY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUPP_CITY.Size = New System.Drawing.Size(191, 22)
        Me.CMB_SUPP_CITY.StyleController = Me.LayoutControl1
        Me.CMB_SUPP_CITY.TabIndex = 10
        '
        'TXT_RATE
        '
        Me.TXT_RATE.EditValue = 0.0R
        Me.TXT_RATE.EnterMoveNextControl = True
        Me.TXT_RATE.Location = New System.Drawing.Point(144, 110)
        Me.TXT_RATE.Name = "TXT_RATE"
        Me.TXT_RATE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_RATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RATE.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_RATE.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_RATE.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_RATE.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_RATE.Properties.Mask.BeepOnError = True
        Me.TXT_RATE.Properties.Mask.EditMask = "f3"
        Me.TXT_RATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RATE.Properties.NullText = "0"
        Me.TXT_RATE.Size = New System.Drawing.Size(104, 22)
        Me.TXT_RATE.StyleController = Me.LayoutControl1
        Me.TXT_RATE.TabIndex = 14
        '
        'CMB_SUPPLIER
        '
        Me.CMB_SUPPLIER.EnterMoveNextControl = True
        Me.CMB_SUPPLIER.Location = New System.Drawing.Point(144, 58)
        Me.CMB_SUPPLIER.Name = "CMB_SUPPLIER"
        Me.CMB_SUPPLIER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SUPPLIER.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUPPLIER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPPLIER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUPPLIER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPPLIER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUPPLIER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPPLIER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUPPLIER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPPLIER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUPPLIER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUPPLIER.Size = New System.Drawing.Size(435, 22)
        Me.CMB_SUPPLIER.StyleController = Me.LayoutControl1
        Me.CMB_SUPPLIER.TabIndex = 9
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(642, 413)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(127, 23)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 6
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'TXT_DATE_TO
        '
        Me.TXT_DATE_TO.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE_TO.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE_TO.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE_TO.DisplayFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_TO.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE_TO.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE_TO.EditFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_TO.Location = New System.Drawing.Point(279, 6)
        Me.TXT_DATE_TO.Name = "TXT_DATE_TO"
        Me.TXT_DATE_TO.Size = New System.Drawing.Size(159, 23)
        Me.TXT_DATE_TO.TabIndex = 6
        Me.TXT_DATE_TO.Tag = Nothing
        Me.TXT_DATE_TO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.TXT_DATE_TO.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'FLX_ENTRY
        '
        Me.FLX_ENTRY.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.FLX_ENTRY.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_ENTRY.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_ENTRY.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.FLX_ENTRY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.FLX_ENTRY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ENTRY.Location = New System.Drawing.Point(6, 136)
        Me.FLX_ENTRY.Name = "FLX_ENTRY"
        Me.FLX_ENTRY.Rows.Count = 1
        Me.FLX_ENTRY.Rows.DefaultSize = 22
        Me.FLX_ENTRY.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_ENTRY.ShowCellLabels = True
        Me.FLX_ENTRY.ShowCursor = True
        Me.FLX_ENTRY.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.FLX_ENTRY.Size = New System.Drawing.Size(1009, 245)
        Me.FLX_ENTRY.StyleInfo = resources.GetString("FLX_ENTRY.StyleInfo")
        Me.FLX_ENTRY.TabIndex = 6
        Me.FLX_ENTRY.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(773, 413)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(121, 23)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 3
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.EmptySpaceItem2, Me.LayoutControlItem4, Me.LayoutControlItem6, Me.LayoutControlItem8, Me.LayoutControlItem12, Me.LayoutControlItem15, Me.LayoutControlItem5, Me.LayoutControlItem20, Me.LayoutControlItem9, Me.LayoutControlItem16, Me.LayoutControlItem17, Me.LayoutControlItem19, Me.LayoutControlItem7, Me.LayoutControlItem14, Me.LayoutControlItem13, Me.LayoutControlItem10, Me.LayoutControlItem18, Me.LayoutControlItem11, Me.LayoutControlItem21, Me.LayoutControlItem22})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1021, 442)
        Me.LayoutControlGroup1.Text = "LayoutControlGroup1"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_DATE_FROM
        Me.LayoutControlItem1.CustomizationFormText = "Entry Date:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(248, 26)
        Me.LayoutControlItem1.Text = "Challan From:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(135, 16)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.BTN_CLOSE
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(892, 407)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.Text = "LayoutControlItem2"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.BTN_SAVE
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(767, 407)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.Text = "LayoutControlItem3"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextToControlDistance = 0
        Me.LayoutControlItem3.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 407)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(498, 27)
        Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.FLX_ENTRY
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 130)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(1013, 249)
        Me.LayoutControlItem4.Text = "LayoutControlItem4"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextToControlDistance = 0
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.TXT_DATE_TO
        Me.LayoutControlItem6.CustomizationFormText = "To:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(248, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(188, 26)
        Me.LayoutControlItem6.Text = "To:"
        Me.LayoutControlItem6.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(20, 16)
        Me.LayoutControlItem6.TextToControlDistance = 5
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BTN_LOAD
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(636, 407)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(131, 27)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(131, 27)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(131, 27)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.Text = "LayoutControlItem8"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextToControlDistance = 0
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.FLX_TOTAL
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 379)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(0, 28)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(104, 28)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(1013, 28)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.Text = "LayoutControlItem12"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextToControlDistance = 0
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem15.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem15.Control = Me.CMB_COMPANY
        Me.LayoutControlItem15.CustomizationFormText = "Company:"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(665, 0)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(348, 26)
        Me.LayoutControlItem15.Text = "Company:"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(135, 16)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.TXT_RATE
        Me.LayoutControlItem5.CustomizationFormText = "New Rate:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 104)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(246, 26)
        Me.LayoutControlItem5.Text = "New Rate:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(135, 16)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.BTN_XL
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(498, 407)
        Me.LayoutControlItem20.MaxSize = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem20.MinSize = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem20.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem20.Text = "LayoutControlItem20"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextToControlDistance = 0
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.CMB_SUPPLIER
        Me.LayoutControlItem9.CustomizationFormText = "City:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(577, 26)
        Me.LayoutControlItem9.Text = "Supplier:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(135, 16)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.CHK_SUPP_GROUP
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(577, 52)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(88, 26)
        Me.LayoutControlItem16.Text = "LayoutControlItem16"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextToControlDistance = 0
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.CMB_CUSTOMER
        Me.LayoutControlItem17.CustomizationFormText = "Customer:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(577, 26)
        Me.LayoutControlItem17.Text = "Customer:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(135, 16)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.CHK_CUST_GROUP
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(577, 26)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(88, 26)
        Me.LayoutControlItem19.Text = "LayoutControlItem19"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextToControlDistance = 0
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.CMB_MOD
        Me.LayoutControlItem7.CustomizationFormText = "Commission Mode:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(665, 26)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(348, 26)
        Me.LayoutControlItem7.Text = "Commission Mode:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(135, 16)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem14.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem14.Control = Me.TXT_EXITED_RATE
        Me.LayoutControlItem14.CustomizationFormText = "Existed Rate:"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(436, 0)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(229, 26)
        Me.LayoutControlItem14.Text = "Existed Rate:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(135, 16)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem13.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem13.Control = Me.CHK_SEL_ALL
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(246, 104)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(331, 26)
        Me.LayoutControlItem13.Text = "LayoutControlItem13"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextToControlDistance = 0
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.CMB_SUPP_CITY
        Me.LayoutControlItem10.CustomizationFormText = "City:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(333, 26)
        Me.LayoutControlItem10.Text = "City:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(135, 16)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.CMB_COMM_WPAY
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(665, 52)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(348, 26)
        Me.LayoutControlItem18.Text = "Comm. While payment:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(135, 16)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.CMB_AREA
        Me.LayoutControlItem11.CustomizationFormText = "Area:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(577, 78)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(436, 26)
        Me.LayoutControlItem11.Text = "Area:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(135, 16)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.PBAR
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(577, 104)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(436, 26)
        Me.LayoutControlItem21.Text = "LayoutControlItem21"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextToControlDistance = 0
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem22.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem22.Control = Me.CMB_BALANCE
        Me.LayoutControlItem22.CustomizationFormText = "Balance:"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(333, 78)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(244, 26)
        Me.LayoutControlItem22.Text = "Document By:"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(135, 16)
        '
        'xtraChgeCommRate
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1021, 442)
        Me.Controls.Add(Me.LayoutControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraChgeCommRate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraChangeComm"
        CType(Me.TXT_DATE_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CMB_BALANCE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MOD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CUST_GROUP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMM_WPAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SUPP_GROUP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EXITED_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SEL_ALL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_AREA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPP_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TXT_DATE_FROM As C1.Win.C1Input.C1DateEdit
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FLX_ENTRY As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DATE_TO As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_SUPPLIER As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_RATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_SUPP_CITY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_AREA As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_TOTAL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_SEL_ALL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_EXITED_RATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_SUPP_GROUP As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_CUSTOMER As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COMM_WPAY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_CUST_GROUP As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_XL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents C1XLBook1 As C1.C1Excel.C1XLBook
    Friend WithEvents CMB_MOD As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_BALANCE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
End Class
