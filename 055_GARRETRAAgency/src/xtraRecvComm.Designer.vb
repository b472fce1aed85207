<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xtraRecvComm
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraRecvComm))
        Me.TXT_DATE_FROM = New C1.Win.C1Input.C1DateEdit
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl
        Me.TXT_SEL_BILS = New DevExpress.XtraEditors.TextEdit
        Me.CHK_SUP_GWSE = New DevExpress.XtraEditors.CheckEdit
        Me.CHK_CUST_GWSE = New DevExpress.XtraEditors.CheckEdit
        Me.TXT_TOVHNO = New DevExpress.XtraEditors.TextEdit
        Me.TXT_FRMVHNO = New DevExpress.XtraEditors.TextEdit
        Me.CMB_SUPPLR = New DevExpress.XtraEditors.CheckedComboBoxEdit
        Me.CMB_FILTER = New DevExpress.XtraEditors.ComboBoxEdit
        Me.TXT_RECDDT = New C1.Win.C1Input.C1DateEdit
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl
        Me.CMB_CUSTOMER = New DevExpress.XtraEditors.CheckedComboBoxEdit
        Me.TXT_VH_SRCH = New DevExpress.XtraEditors.TextEdit
        Me.FLX_TOTAL = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton
        Me.TXT_DATE_TO = New C1.Win.C1Input.C1DateEdit
        Me.FLX_ENTRY = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem
        Me.TXT_REC_DATE = New System.Windows.Forms.MaskedTextBox
        Me.BTN_EXPXL = New DevExpress.XtraEditors.SimpleButton
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem
        CType(Me.TXT_DATE_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.TXT_SEL_BILS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SUP_GWSE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CUST_GWSE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TOVHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FRMVHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPPLR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RECDDT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VH_SRCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TXT_DATE_FROM
        '
        Me.TXT_DATE_FROM.AllowSpinLoop = False
        Me.TXT_DATE_FROM.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE_FROM.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE_FROM.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DATE_FROM.DisplayFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_FROM.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE_FROM.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DATE_FROM.EditFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_FROM.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DATE_FROM.Location = New System.Drawing.Point(105, 6)
        Me.TXT_DATE_FROM.Name = "TXT_DATE_FROM"
        Me.TXT_DATE_FROM.Size = New System.Drawing.Size(115, 21)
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
        Me.LayoutControl1.Controls.Add(Me.BTN_EXPXL)
        Me.LayoutControl1.Controls.Add(Me.TXT_SEL_BILS)
        Me.LayoutControl1.Controls.Add(Me.CHK_SUP_GWSE)
        Me.LayoutControl1.Controls.Add(Me.CHK_CUST_GWSE)
        Me.LayoutControl1.Controls.Add(Me.TXT_TOVHNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_FRMVHNO)
        Me.LayoutControl1.Controls.Add(Me.CMB_SUPPLR)
        Me.LayoutControl1.Controls.Add(Me.CMB_FILTER)
        Me.LayoutControl1.Controls.Add(Me.TXT_RECDDT)
        Me.LayoutControl1.Controls.Add(Me.PBAR)
        Me.LayoutControl1.Controls.Add(Me.CMB_CUSTOMER)
        Me.LayoutControl1.Controls.Add(Me.TXT_VH_SRCH)
        Me.LayoutControl1.Controls.Add(Me.FLX_TOTAL)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.TXT_DATE_TO)
        Me.LayoutControl1.Controls.Add(Me.FLX_ENTRY)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.TXT_DATE_FROM)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1021, 442)
        Me.LayoutControl1.TabIndex = 5
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'TXT_SEL_BILS
        '
        Me.TXT_SEL_BILS.EditValue = ""
        Me.TXT_SEL_BILS.EnterMoveNextControl = True
        Me.TXT_SEL_BILS.Location = New System.Drawing.Point(6, 413)
        Me.TXT_SEL_BILS.Name = "TXT_SEL_BILS"
        Me.TXT_SEL_BILS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SEL_BILS.Properties.Appearance.Options.UseFont = True
        Me.TXT_SEL_BILS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TXT_SEL_BILS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SEL_BILS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TXT_SEL_BILS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SEL_BILS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TXT_SEL_BILS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SEL_BILS.Properties.ReadOnly = True
        Me.TXT_SEL_BILS.Size = New System.Drawing.Size(471, 20)
        Me.TXT_SEL_BILS.StyleController = Me.LayoutControl1
        Me.TXT_SEL_BILS.TabIndex = 67
        Me.TXT_SEL_BILS.TabStop = False
        '
        'CHK_SUP_GWSE
        '
        Me.CHK_SUP_GWSE.Location = New System.Drawing.Point(454, 58)
        Me.CHK_SUP_GWSE.Name = "CHK_SUP_GWSE"
        Me.CHK_SUP_GWSE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CHK_SUP_GWSE.Properties.Appearance.Options.UseFont = True
        Me.CHK_SUP_GWSE.Properties.Caption = "Groupwise"
        Me.CHK_SUP_GWSE.Size = New System.Drawing.Size(88, 20)
        Me.CHK_SUP_GWSE.StyleController = Me.LayoutControl1
        Me.CHK_SUP_GWSE.TabIndex = 66
        '
        'CHK_CUST_GWSE
        '
        Me.CHK_CUST_GWSE.Location = New System.Drawing.Point(929, 32)
        Me.CHK_CUST_GWSE.Name = "CHK_CUST_GWSE"
        Me.CHK_CUST_GWSE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CHK_CUST_GWSE.Properties.Appearance.Options.UseFont = True
        Me.CHK_CUST_GWSE.Properties.Caption = "Groupwise"
        Me.CHK_CUST_GWSE.Size = New System.Drawing.Size(86, 20)
        Me.CHK_CUST_GWSE.StyleController = Me.LayoutControl1
        Me.CHK_CUST_GWSE.TabIndex = 65
        '
        'TXT_TOVHNO
        '
        Me.TXT_TOVHNO.EditValue = "0"
        Me.TXT_TOVHNO.EnterMoveNextControl = True
        Me.TXT_TOVHNO.Location = New System.Drawing.Point(864, 58)
        Me.TXT_TOVHNO.Name = "TXT_TOVHNO"
        Me.TXT_TOVHNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOVHNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOVHNO.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TOVHNO.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TOVHNO.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_TOVHNO.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_TOVHNO.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_TOVHNO.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_TOVHNO.Properties.Mask.BeepOnError = True
        Me.TXT_TOVHNO.Properties.Mask.EditMask = "f0"
        Me.TXT_TOVHNO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_TOVHNO.Properties.NullText = "0"
        Me.TXT_TOVHNO.Size = New System.Drawing.Size(151, 22)
        Me.TXT_TOVHNO.StyleController = Me.LayoutControl1
        Me.TXT_TOVHNO.TabIndex = 64
        '
        'TXT_FRMVHNO
        '
        Me.TXT_FRMVHNO.EditValue = "0"
        Me.TXT_FRMVHNO.EnterMoveNextControl = True
        Me.TXT_FRMVHNO.Location = New System.Drawing.Point(645, 58)
        Me.TXT_FRMVHNO.Name = "TXT_FRMVHNO"
        Me.TXT_FRMVHNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FRMVHNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_FRMVHNO.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_FRMVHNO.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_FRMVHNO.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_FRMVHNO.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_FRMVHNO.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_FRMVHNO.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_FRMVHNO.Properties.Mask.BeepOnError = True
        Me.TXT_FRMVHNO.Properties.Mask.EditMask = "f0"
        Me.TXT_FRMVHNO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_FRMVHNO.Properties.NullText = "0"
        Me.TXT_FRMVHNO.Size = New System.Drawing.Size(116, 22)
        Me.TXT_FRMVHNO.StyleController = Me.LayoutControl1
        Me.TXT_FRMVHNO.TabIndex = 63
        '
        'CMB_SUPPLR
        '
        Me.CMB_SUPPLR.EnterMoveNextControl = True
        Me.CMB_SUPPLR.Location = New System.Drawing.Point(105, 58)
        Me.CMB_SUPPLR.Name = "CMB_SUPPLR"
        Me.CMB_SUPPLR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SUPPLR.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUPPLR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPPLR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUPPLR.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPPLR.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUPPLR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPPLR.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUPPLR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPPLR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUPPLR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUPPLR.Size = New System.Drawing.Size(345, 22)
        Me.CMB_SUPPLR.StyleController = Me.LayoutControl1
        Me.CMB_SUPPLR.TabIndex = 63
        '
        'CMB_FILTER
        '
        Me.CMB_FILTER.Location = New System.Drawing.Point(830, 6)
        Me.CMB_FILTER.Name = "CMB_FILTER"
        Me.CMB_FILTER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_FILTER.Properties.Appearance.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_FILTER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_FILTER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_FILTER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_FILTER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_FILTER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FILTER.Properties.Items.AddRange(New Object() {"PENDING", "PAID", "ALL"})
        Me.CMB_FILTER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FILTER.Size = New System.Drawing.Size(185, 22)
        Me.CMB_FILTER.StyleController = Me.LayoutControl1
        Me.CMB_FILTER.TabIndex = 20
        '
        'TXT_RECDDT
        '
        Me.TXT_RECDDT.AllowSpinLoop = False
        Me.TXT_RECDDT.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RECDDT.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_RECDDT.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_RECDDT.DisplayFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_RECDDT.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_RECDDT.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_RECDDT.EditFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_RECDDT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_RECDDT.Location = New System.Drawing.Point(542, 6)
        Me.TXT_RECDDT.Name = "TXT_RECDDT"
        Me.TXT_RECDDT.Size = New System.Drawing.Size(185, 21)
        Me.TXT_RECDDT.TabIndex = 7
        Me.TXT_RECDDT.Tag = Nothing
        Me.TXT_RECDDT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.TXT_RECDDT.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(222, 84)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Size = New System.Drawing.Size(793, 18)
        Me.PBAR.StyleController = Me.LayoutControl1
        Me.PBAR.TabIndex = 19
        '
        'CMB_CUSTOMER
        '
        Me.CMB_CUSTOMER.EnterMoveNextControl = True
        Me.CMB_CUSTOMER.Location = New System.Drawing.Point(645, 32)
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
        Me.CMB_CUSTOMER.Size = New System.Drawing.Size(280, 22)
        Me.CMB_CUSTOMER.StyleController = Me.LayoutControl1
        Me.CMB_CUSTOMER.TabIndex = 10
        '
        'TXT_VH_SRCH
        '
        Me.TXT_VH_SRCH.EditValue = "0"
        Me.TXT_VH_SRCH.Location = New System.Drawing.Point(105, 84)
        Me.TXT_VH_SRCH.Name = "TXT_VH_SRCH"
        Me.TXT_VH_SRCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VH_SRCH.Properties.Appearance.Options.UseFont = True
        Me.TXT_VH_SRCH.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_VH_SRCH.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_VH_SRCH.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_VH_SRCH.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_VH_SRCH.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_VH_SRCH.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_VH_SRCH.Properties.Mask.BeepOnError = True
        Me.TXT_VH_SRCH.Properties.Mask.EditMask = "f0"
        Me.TXT_VH_SRCH.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_VH_SRCH.Properties.NullText = "0"
        Me.TXT_VH_SRCH.Size = New System.Drawing.Size(113, 22)
        Me.TXT_VH_SRCH.StyleController = Me.LayoutControl1
        Me.TXT_VH_SRCH.TabIndex = 15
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
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(546, 413)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(117, 23)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 6
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'TXT_DATE_TO
        '
        Me.TXT_DATE_TO.AllowSpinLoop = False
        Me.TXT_DATE_TO.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE_TO.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE_TO.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DATE_TO.DisplayFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_TO.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE_TO.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DATE_TO.EditFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_TO.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DATE_TO.Location = New System.Drawing.Point(323, 6)
        Me.TXT_DATE_TO.Name = "TXT_DATE_TO"
        Me.TXT_DATE_TO.Size = New System.Drawing.Size(116, 21)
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
        Me.FLX_ENTRY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_ENTRY.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_ENTRY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ENTRY.Location = New System.Drawing.Point(6, 110)
        Me.FLX_ENTRY.Name = "FLX_ENTRY"
        Me.FLX_ENTRY.Rows.Count = 1
        Me.FLX_ENTRY.Rows.DefaultSize = 22
        Me.FLX_ENTRY.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_ENTRY.ShowCellLabels = True
        Me.FLX_ENTRY.ShowCursor = True
        Me.FLX_ENTRY.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.FLX_ENTRY.Size = New System.Drawing.Size(1009, 271)
        Me.FLX_ENTRY.StyleInfo = resources.GetString("FLX_ENTRY.StyleInfo")
        Me.FLX_ENTRY.TabIndex = 6
        Me.FLX_ENTRY.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(667, 413)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(111, 23)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 3
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.Location = New System.Drawing.Point(105, 32)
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
        Me.CMB_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMPANY.Size = New System.Drawing.Size(437, 22)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 10
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem8, Me.LayoutControlItem12, Me.LayoutControlItem21, Me.LayoutControlItem15, Me.LayoutControlItem6, Me.LayoutControlItem17, Me.LayoutControlItem7, Me.LayoutControlItem14, Me.EmptySpaceItem2, Me.LayoutControlItem5, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem13, Me.LayoutControlItem16, Me.LayoutControlItem18, Me.LayoutControlItem19})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1021, 442)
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
        Me.LayoutControlItem1.Size = New System.Drawing.Size(218, 26)
        Me.LayoutControlItem1.Text = "Date From:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(96, 16)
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
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.BTN_SAVE
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(661, 407)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(115, 27)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(115, 27)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(115, 27)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.FLX_ENTRY
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 104)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(1013, 275)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BTN_LOAD
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(540, 407)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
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
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.PBAR
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(216, 78)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(797, 26)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem15.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem15.Control = Me.CMB_COMPANY
        Me.LayoutControlItem15.CustomizationFormText = "Company:"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(540, 26)
        Me.LayoutControlItem15.Text = "Company:"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.TXT_DATE_TO
        Me.LayoutControlItem6.CustomizationFormText = "To:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(218, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(219, 26)
        Me.LayoutControlItem6.Text = "To:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.CMB_CUSTOMER
        Me.LayoutControlItem17.CustomizationFormText = "Customer:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(540, 26)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(383, 26)
        Me.LayoutControlItem17.Text = "Customer:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.TXT_RECDDT
        Me.LayoutControlItem7.CustomizationFormText = "Receive Date:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(437, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(288, 26)
        Me.LayoutControlItem7.Text = "Receiving Date:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem14.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem14.Control = Me.TXT_VH_SRCH
        Me.LayoutControlItem14.CustomizationFormText = "Existed Rate:"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(216, 26)
        Me.LayoutControlItem14.Text = "Search Voucher:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(96, 16)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(475, 407)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(65, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.CMB_FILTER
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(725, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(288, 26)
        Me.LayoutControlItem5.Text = "Filter:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.CMB_SUPPLR
        Me.LayoutControlItem9.CustomizationFormText = "Supplier:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(448, 26)
        Me.LayoutControlItem9.Text = "Supplier:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.TXT_FRMVHNO
        Me.LayoutControlItem10.CustomizationFormText = "From Voucher:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(540, 52)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(219, 26)
        Me.LayoutControlItem10.Text = "From Voucher:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.TXT_TOVHNO
        Me.LayoutControlItem11.CustomizationFormText = "To Voucher:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(759, 52)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(254, 26)
        Me.LayoutControlItem11.Text = "To Voucher:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.CHK_CUST_GWSE
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(923, 26)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(90, 26)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.CHK_SUP_GWSE
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(448, 52)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(92, 26)
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.TXT_SEL_BILS
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 407)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(475, 27)
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'TXT_REC_DATE
        '
        Me.TXT_REC_DATE.BeepOnError = True
        Me.TXT_REC_DATE.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.TXT_REC_DATE.Location = New System.Drawing.Point(463, 210)
        Me.TXT_REC_DATE.Mask = "00/00/0000"
        Me.TXT_REC_DATE.Name = "TXT_REC_DATE"
        Me.TXT_REC_DATE.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.TXT_REC_DATE.Size = New System.Drawing.Size(94, 23)
        Me.TXT_REC_DATE.TabIndex = 62
        Me.TXT_REC_DATE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TXT_REC_DATE.ValidatingType = GetType(Date)
        Me.TXT_REC_DATE.Visible = False
        '
        'BTN_EXPXL
        '
        Me.BTN_EXPXL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_EXPXL.Appearance.Options.UseFont = True
        Me.BTN_EXPXL.Location = New System.Drawing.Point(782, 413)
        Me.BTN_EXPXL.Name = "BTN_EXPXL"
        Me.BTN_EXPXL.Size = New System.Drawing.Size(112, 23)
        Me.BTN_EXPXL.StyleController = Me.LayoutControl1
        Me.BTN_EXPXL.TabIndex = 63
        Me.BTN_EXPXL.Text = "Export [Shift+S]"
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.BTN_EXPXL
        Me.LayoutControlItem19.Location = New System.Drawing.Point(776, 407)
        Me.LayoutControlItem19.MaxSize = New System.Drawing.Size(116, 27)
        Me.LayoutControlItem19.MinSize = New System.Drawing.Size(116, 27)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(116, 27)
        Me.LayoutControlItem19.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'xtraRecvComm
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1021, 442)
        Me.Controls.Add(Me.TXT_REC_DATE)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraRecvComm.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraRecvComm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraChangeComm"
        CType(Me.TXT_DATE_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.TXT_SEL_BILS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SUP_GWSE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CUST_GWSE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TOVHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FRMVHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPPLR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RECDDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VH_SRCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TXT_DATE_FROM As C1.Win.C1Input.C1DateEdit
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_ENTRY As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DATE_TO As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_TOTAL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_VH_SRCH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_CUSTOMER As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_RECDDT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CMB_FILTER As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_REC_DATE As System.Windows.Forms.MaskedTextBox
    Friend WithEvents CMB_SUPPLR As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_TOVHNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_FRMVHNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_SUP_GWSE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_CUST_GWSE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_SEL_BILS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_EXPXL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
End Class
