Partial Class xtraDDR
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraDDR))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_COMM_PAID_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_LANG_REMARK = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_ETYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_LANG_REASON = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_STATUS = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CHK_COMM_PAID = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_DD_RET = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_BILL_PAID = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_DDDT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_COMPANY = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_SRC_DD = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_SUPP_CITY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SUPPLER = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_REMARK = New DevExpress.XtraEditors.MemoEdit()
        Me.TXT_REASONS = New DevExpress.XtraEditors.MemoEdit()
        Me.TXT_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_VHNO = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DD_NO = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DD_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BIL_NO = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PAY_VH = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_CUST_CITY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BANK = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CUSTOMER = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PBAR = New DevExpress.XtraEditors.MarqueeProgressBarControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_DELETE = New DevExpress.XtraEditors.SimpleButton()
        Me.TMR = New System.Windows.Forms.Timer(Me.components)
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SMAN = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SMAN_CITY = New DevExpress.XtraEditors.TextEdit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.TXT_COMM_PAID_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LANG_REMARK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_ETYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LANG_REASON.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_COMM_PAID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_DD_RET.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_BILL_PAID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DDDT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SUPP_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SUPPLER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REMARK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REASONS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DD_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DD_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BIL_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PAY_VH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUST_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BANK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SMAN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SMAN_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.TXT_SMAN_CITY)
        Me.GroupControl1.Controls.Add(Me.TXT_SMAN)
        Me.GroupControl1.Controls.Add(Me.LabelControl19)
        Me.GroupControl1.Controls.Add(Me.LabelControl18)
        Me.GroupControl1.Controls.Add(Me.TXT_COMM_PAID_AMT)
        Me.GroupControl1.Controls.Add(Me.LabelControl17)
        Me.GroupControl1.Controls.Add(Me.LabelControl16)
        Me.GroupControl1.Controls.Add(Me.CMB_LANG_REMARK)
        Me.GroupControl1.Controls.Add(Me.CMB_ETYPE)
        Me.GroupControl1.Controls.Add(Me.LabelControl15)
        Me.GroupControl1.Controls.Add(Me.CMB_LANG_REASON)
        Me.GroupControl1.Controls.Add(Me.CMB_LAYOUT)
        Me.GroupControl1.Controls.Add(Me.LabelControl14)
        Me.GroupControl1.Controls.Add(Me.LBL_STATUS)
        Me.GroupControl1.Controls.Add(Me.LabelControl10)
        Me.GroupControl1.Controls.Add(Me.LabelControl9)
        Me.GroupControl1.Controls.Add(Me.CMB_COMPANY)
        Me.GroupControl1.Controls.Add(Me.CHK_COMM_PAID)
        Me.GroupControl1.Controls.Add(Me.CHK_DD_RET)
        Me.GroupControl1.Controls.Add(Me.CHK_BILL_PAID)
        Me.GroupControl1.Controls.Add(Me.TXT_DDDT)
        Me.GroupControl1.Controls.Add(Me.TXT_COMPANY)
        Me.GroupControl1.Controls.Add(Me.BTN_SRC_DD)
        Me.GroupControl1.Controls.Add(Me.TXT_SUPP_CITY)
        Me.GroupControl1.Controls.Add(Me.TXT_SUPPLER)
        Me.GroupControl1.Controls.Add(Me.LabelControl12)
        Me.GroupControl1.Controls.Add(Me.LabelControl13)
        Me.GroupControl1.Controls.Add(Me.LabelControl11)
        Me.GroupControl1.Controls.Add(Me.LabelControl8)
        Me.GroupControl1.Controls.Add(Me.TXT_REMARK)
        Me.GroupControl1.Controls.Add(Me.TXT_REASONS)
        Me.GroupControl1.Controls.Add(Me.TXT_DATE)
        Me.GroupControl1.Controls.Add(Me.LabelControl7)
        Me.GroupControl1.Controls.Add(Me.TXT_VHNO)
        Me.GroupControl1.Controls.Add(Me.LabelControl6)
        Me.GroupControl1.Controls.Add(Me.TXT_DD_NO)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.TXT_DD_AMT)
        Me.GroupControl1.Controls.Add(Me.LabelControl4)
        Me.GroupControl1.Controls.Add(Me.TXT_BIL_NO)
        Me.GroupControl1.Controls.Add(Me.LabelControl5)
        Me.GroupControl1.Controls.Add(Me.TXT_PAY_VH)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.TXT_CUST_CITY)
        Me.GroupControl1.Controls.Add(Me.TXT_BANK)
        Me.GroupControl1.Controls.Add(Me.TXT_CUSTOMER)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.PBAR)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(725, 433)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GroupControl1"
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl18.Location = New System.Drawing.Point(8, 9)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(75, 16)
        Me.LabelControl18.TabIndex = 36
        Me.LabelControl18.Text = "Return Type:"
        '
        'TXT_COMM_PAID_AMT
        '
        Me.TXT_COMM_PAID_AMT.EditValue = "0.00"
        Me.TXT_COMM_PAID_AMT.EnterMoveNextControl = True
        Me.TXT_COMM_PAID_AMT.Location = New System.Drawing.Point(592, 405)
        Me.TXT_COMM_PAID_AMT.Name = "TXT_COMM_PAID_AMT"
        Me.TXT_COMM_PAID_AMT.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_COMM_PAID_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_COMM_PAID_AMT.Properties.Appearance.ForeColor = System.Drawing.Color.Red
        Me.TXT_COMM_PAID_AMT.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_COMM_PAID_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_COMM_PAID_AMT.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_COMM_PAID_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_COMM_PAID_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_COMM_PAID_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_COMM_PAID_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_COMM_PAID_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_COMM_PAID_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_COMM_PAID_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_COMM_PAID_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_COMM_PAID_AMT.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_COMM_PAID_AMT.Properties.DisplayFormat.FormatString = "f"
        Me.TXT_COMM_PAID_AMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_COMM_PAID_AMT.Properties.EditFormat.FormatString = "f"
        Me.TXT_COMM_PAID_AMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_COMM_PAID_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_COMM_PAID_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_COMM_PAID_AMT.Size = New System.Drawing.Size(127, 22)
        Me.TXT_COMM_PAID_AMT.TabIndex = 27
        '
        'LabelControl17
        '
        Me.LabelControl17.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl17.Location = New System.Drawing.Point(489, 408)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl17.TabIndex = 26
        Me.LabelControl17.Text = "Paid On Amount:"
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl16.Location = New System.Drawing.Point(354, 202)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(128, 16)
        Me.LabelControl16.TabIndex = 33
        Me.LabelControl16.Text = "Language for Remark:"
        '
        'CMB_LANG_REMARK
        '
        Me.CMB_LANG_REMARK.EnterMoveNextControl = True
        Me.CMB_LANG_REMARK.Location = New System.Drawing.Point(488, 199)
        Me.CMB_LANG_REMARK.Name = "CMB_LANG_REMARK"
        Me.CMB_LANG_REMARK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LANG_REMARK.Properties.Appearance.Options.UseFont = True
        Me.CMB_LANG_REMARK.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.CMB_LANG_REMARK.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_LANG_REMARK.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.CMB_LANG_REMARK.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_LANG_REMARK.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.CMB_LANG_REMARK.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_LANG_REMARK.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.CMB_LANG_REMARK.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_LANG_REMARK.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LANG_REMARK.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LANG_REMARK.Size = New System.Drawing.Size(232, 24)
        Me.CMB_LANG_REMARK.TabIndex = 20
        Me.CMB_LANG_REMARK.TabStop = False
        '
        'CMB_ETYPE
        '
        Me.CMB_ETYPE.EnterMoveNextControl = True
        Me.CMB_ETYPE.Location = New System.Drawing.Point(94, 5)
        Me.CMB_ETYPE.Name = "CMB_ETYPE"
        Me.CMB_ETYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_ETYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_ETYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ETYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_ETYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ETYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_ETYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ETYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_ETYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ETYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_ETYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_ETYPE.Properties.Items.AddRange(New Object() {"DD RETURN", "LR RETURN"})
        Me.CMB_ETYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_ETYPE.Size = New System.Drawing.Size(104, 22)
        Me.CMB_ETYPE.TabIndex = 0
        Me.CMB_ETYPE.TabStop = False
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl15.Location = New System.Drawing.Point(8, 202)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(126, 16)
        Me.LabelControl15.TabIndex = 31
        Me.LabelControl15.Text = "Language for Reason:"
        '
        'CMB_LANG_REASON
        '
        Me.CMB_LANG_REASON.EnterMoveNextControl = True
        Me.CMB_LANG_REASON.Location = New System.Drawing.Point(137, 199)
        Me.CMB_LANG_REASON.Name = "CMB_LANG_REASON"
        Me.CMB_LANG_REASON.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LANG_REASON.Properties.Appearance.Options.UseFont = True
        Me.CMB_LANG_REASON.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.CMB_LANG_REASON.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_LANG_REASON.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.CMB_LANG_REASON.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_LANG_REASON.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.CMB_LANG_REASON.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_LANG_REASON.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.CMB_LANG_REASON.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_LANG_REASON.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LANG_REASON.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LANG_REASON.Size = New System.Drawing.Size(210, 24)
        Me.CMB_LANG_REASON.TabIndex = 19
        Me.CMB_LANG_REASON.TabStop = False
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(463, 38)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAYOUT.Properties.Appearance.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_LAYOUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_LAYOUT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_LAYOUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_LAYOUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(257, 22)
        Me.CMB_LAYOUT.TabIndex = 5
        Me.CMB_LAYOUT.TabStop = False
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl14.Location = New System.Drawing.Point(415, 41)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(42, 16)
        Me.LabelControl14.TabIndex = 28
        Me.LabelControl14.Text = "Layout:"
        '
        'LBL_STATUS
        '
        Me.LBL_STATUS.Appearance.BackColor = System.Drawing.Color.RoyalBlue
        Me.LBL_STATUS.Appearance.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_STATUS.Appearance.ForeColor = System.Drawing.Color.White
        Me.LBL_STATUS.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LBL_STATUS.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LBL_STATUS.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.LBL_STATUS.Location = New System.Drawing.Point(663, 3)
        Me.LBL_STATUS.Name = "LBL_STATUS"
        Me.LBL_STATUS.Padding = New System.Windows.Forms.Padding(5)
        Me.LBL_STATUS.Size = New System.Drawing.Size(57, 25)
        Me.LBL_STATUS.TabIndex = 27
        Me.LBL_STATUS.Text = "PAID"
        Me.LBL_STATUS.Visible = False
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Location = New System.Drawing.Point(8, 336)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(49, 16)
        Me.LabelControl10.TabIndex = 26
        Me.LabelControl10.Text = "Remark:"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Location = New System.Drawing.Point(297, 9)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(58, 16)
        Me.LabelControl9.TabIndex = 25
        Me.LabelControl9.Text = "Company:"
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(361, 5)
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
        Me.CMB_COMPANY.Properties.CharacterCasing = CharacterCasing.Upper
        Me.CMB_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMPANY.Size = New System.Drawing.Size(296, 22)
        Me.CMB_COMPANY.TabIndex = 2
        Me.CMB_COMPANY.TabStop = False
        '
        'CHK_COMM_PAID
        '
        Me.CHK_COMM_PAID.EnterMoveNextControl = True
        Me.CHK_COMM_PAID.Location = New System.Drawing.Point(351, 405)
        Me.CHK_COMM_PAID.Name = "CHK_COMM_PAID"
        Me.CHK_COMM_PAID.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_COMM_PAID.Properties.Appearance.Options.UseFont = True
        Me.CHK_COMM_PAID.Properties.Caption = "Commission Pai&d"
        Me.CHK_COMM_PAID.Size = New System.Drawing.Size(134, 21)
        Me.CHK_COMM_PAID.TabIndex = 25
        '
        'CHK_DD_RET
        '
        Me.CHK_DD_RET.EnterMoveNextControl = True
        Me.CHK_DD_RET.Location = New System.Drawing.Point(202, 405)
        Me.CHK_DD_RET.Name = "CHK_DD_RET"
        Me.CHK_DD_RET.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_DD_RET.Properties.Appearance.Options.UseFont = True
        Me.CHK_DD_RET.Properties.Caption = "DD &Return to Party"
        Me.CHK_DD_RET.Size = New System.Drawing.Size(134, 21)
        Me.CHK_DD_RET.TabIndex = 24
        '
        'CHK_BILL_PAID
        '
        Me.CHK_BILL_PAID.EditValue = True
        Me.CHK_BILL_PAID.EnterMoveNextControl = True
        Me.CHK_BILL_PAID.Location = New System.Drawing.Point(92, 405)
        Me.CHK_BILL_PAID.Name = "CHK_BILL_PAID"
        Me.CHK_BILL_PAID.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_BILL_PAID.Properties.Appearance.Options.UseFont = True
        Me.CHK_BILL_PAID.Properties.Caption = "&Unpaid Bill"
        Me.CHK_BILL_PAID.Size = New System.Drawing.Size(96, 21)
        Me.CHK_BILL_PAID.TabIndex = 23
        '
        'TXT_DDDT
        '
        Me.TXT_DDDT.EditValue = ""
        Me.TXT_DDDT.EnterMoveNextControl = True
        Me.TXT_DDDT.Location = New System.Drawing.Point(200, 163)
        Me.TXT_DDDT.Name = "TXT_DDDT"
        Me.TXT_DDDT.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_DDDT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DDDT.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.TXT_DDDT.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_DDDT.Properties.Appearance.Options.UseFont = True
        Me.TXT_DDDT.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_DDDT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DDDT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TXT_DDDT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DDDT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DDDT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DDDT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DDDT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DDDT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DDDT.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_DDDT.Properties.ReadOnly = True
        Me.TXT_DDDT.Size = New System.Drawing.Size(93, 22)
        Me.TXT_DDDT.TabIndex = 16
        Me.TXT_DDDT.TabStop = False
        '
        'TXT_COMPANY
        '
        Me.TXT_COMPANY.EnterMoveNextControl = True
        Me.TXT_COMPANY.Location = New System.Drawing.Point(415, 63)
        Me.TXT_COMPANY.Name = "TXT_COMPANY"
        Me.TXT_COMPANY.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_COMPANY.Properties.Appearance.ForeColor = System.Drawing.Color.Red
        Me.TXT_COMPANY.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.TXT_COMPANY.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_COMPANY.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_COMPANY.Properties.ReadOnly = True
        Me.TXT_COMPANY.Size = New System.Drawing.Size(305, 22)
        Me.TXT_COMPANY.TabIndex = 8
        Me.TXT_COMPANY.TabStop = False
        '
        'BTN_SRC_DD
        '
        Me.BTN_SRC_DD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SRC_DD.Appearance.ForeColor = System.Drawing.Color.Red
        Me.BTN_SRC_DD.Appearance.Options.UseFont = True
        Me.BTN_SRC_DD.Appearance.Options.UseForeColor = True
        Me.BTN_SRC_DD.Location = New System.Drawing.Point(203, 5)
        Me.BTN_SRC_DD.Name = "BTN_SRC_DD"
        Me.BTN_SRC_DD.Size = New System.Drawing.Size(91, 23)
        Me.BTN_SRC_DD.TabIndex = 1
        Me.BTN_SRC_DD.Text = "Search [F3]"
        '
        'TXT_SUPP_CITY
        '
        Me.TXT_SUPP_CITY.EnterMoveNextControl = True
        Me.TXT_SUPP_CITY.Location = New System.Drawing.Point(415, 113)
        Me.TXT_SUPP_CITY.Name = "TXT_SUPP_CITY"
        Me.TXT_SUPP_CITY.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_SUPP_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SUPP_CITY.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_SUPP_CITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_SUPP_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPP_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SUPP_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPP_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SUPP_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPP_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SUPP_CITY.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_SUPP_CITY.Properties.ReadOnly = True
        Me.TXT_SUPP_CITY.Size = New System.Drawing.Size(305, 22)
        Me.TXT_SUPP_CITY.TabIndex = 12
        Me.TXT_SUPP_CITY.TabStop = False
        '
        'TXT_SUPPLER
        '
        Me.TXT_SUPPLER.EnterMoveNextControl = True
        Me.TXT_SUPPLER.Location = New System.Drawing.Point(94, 113)
        Me.TXT_SUPPLER.Name = "TXT_SUPPLER"
        Me.TXT_SUPPLER.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_SUPPLER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SUPPLER.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_SUPPLER.Properties.Appearance.Options.UseFont = True
        Me.TXT_SUPPLER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPPLER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SUPPLER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPPLER.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SUPPLER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SUPPLER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SUPPLER.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_SUPPLER.Properties.ReadOnly = True
        Me.TXT_SUPPLER.Size = New System.Drawing.Size(319, 22)
        Me.TXT_SUPPLER.TabIndex = 11
        Me.TXT_SUPPLER.TabStop = False
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Location = New System.Drawing.Point(8, 116)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(52, 16)
        Me.LabelControl12.TabIndex = 23
        Me.LabelControl12.Text = "Supplier:"
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl13.Location = New System.Drawing.Point(8, 349)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(72, 16)
        Me.LabelControl13.TabIndex = 16
        Me.LabelControl13.Text = "[200 Chars.]"
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Location = New System.Drawing.Point(8, 240)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(72, 16)
        Me.LabelControl11.TabIndex = 16
        Me.LabelControl11.Text = "[500 Chars.]"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Location = New System.Drawing.Point(8, 224)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(47, 16)
        Me.LabelControl8.TabIndex = 16
        Me.LabelControl8.Text = "Reason:"
        '
        'TXT_REMARK
        '
        Me.TXT_REMARK.Location = New System.Drawing.Point(94, 334)
        Me.TXT_REMARK.Name = "TXT_REMARK"
        Me.TXT_REMARK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REMARK.Properties.Appearance.Options.UseFont = True
        Me.TXT_REMARK.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.TXT_REMARK.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_REMARK.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.TXT_REMARK.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_REMARK.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.TXT_REMARK.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_REMARK.Properties.MaxLength = 200
        Me.TXT_REMARK.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TXT_REMARK.Size = New System.Drawing.Size(626, 65)
        Me.TXT_REMARK.TabIndex = 22
        '
        'TXT_REASONS
        '
        Me.TXT_REASONS.Location = New System.Drawing.Point(94, 226)
        Me.TXT_REASONS.Name = "TXT_REASONS"
        Me.TXT_REASONS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REASONS.Properties.Appearance.Options.UseFont = True
        Me.TXT_REASONS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.TXT_REASONS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_REASONS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.TXT_REASONS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_REASONS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.TXT_REASONS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_REASONS.Properties.MaxLength = 500
        Me.TXT_REASONS.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TXT_REASONS.Size = New System.Drawing.Size(626, 105)
        Me.TXT_REASONS.TabIndex = 21
        '
        'TXT_DATE
        '
        Me.TXT_DATE.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DATE.DisplayFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DATE.EditFormat.Inherit = CType(216, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.Location = New System.Drawing.Point(297, 38)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Size = New System.Drawing.Size(116, 23)
        Me.TXT_DATE.TabIndex = 4
        Me.TXT_DATE.Tag = Nothing
        Me.TXT_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.TXT_DATE.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Location = New System.Drawing.Point(204, 41)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(31, 16)
        Me.LabelControl7.TabIndex = 13
        Me.LabelControl7.Text = "Date:"
        '
        'TXT_VHNO
        '
        Me.TXT_VHNO.EditValue = ""
        Me.TXT_VHNO.EnterMoveNextControl = True
        Me.TXT_VHNO.Location = New System.Drawing.Point(94, 38)
        Me.TXT_VHNO.Name = "TXT_VHNO"
        Me.TXT_VHNO.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_VHNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VHNO.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_VHNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_VHNO.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_VHNO.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_VHNO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VHNO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_VHNO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VHNO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_VHNO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VHNO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_VHNO.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_VHNO.Size = New System.Drawing.Size(104, 22)
        Me.TXT_VHNO.TabIndex = 3
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Location = New System.Drawing.Point(8, 41)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(80, 16)
        Me.LabelControl6.TabIndex = 11
        Me.LabelControl6.Text = "DDR Voucher:"
        '
        'TXT_DD_NO
        '
        Me.TXT_DD_NO.EditValue = ""
        Me.TXT_DD_NO.EnterMoveNextControl = True
        Me.TXT_DD_NO.Location = New System.Drawing.Point(94, 163)
        Me.TXT_DD_NO.Name = "TXT_DD_NO"
        Me.TXT_DD_NO.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_DD_NO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DD_NO.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.TXT_DD_NO.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_DD_NO.Properties.Appearance.Options.UseFont = True
        Me.TXT_DD_NO.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_DD_NO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DD_NO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DD_NO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DD_NO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DD_NO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DD_NO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DD_NO.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_DD_NO.Properties.ReadOnly = True
        Me.TXT_DD_NO.Size = New System.Drawing.Size(104, 22)
        Me.TXT_DD_NO.TabIndex = 15
        Me.TXT_DD_NO.TabStop = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(8, 166)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(70, 16)
        Me.LabelControl2.TabIndex = 9
        Me.LabelControl2.Text = "DD Number:"
        '
        'TXT_DD_AMT
        '
        Me.TXT_DD_AMT.EditValue = ""
        Me.TXT_DD_AMT.EnterMoveNextControl = True
        Me.TXT_DD_AMT.Location = New System.Drawing.Point(611, 163)
        Me.TXT_DD_AMT.Name = "TXT_DD_AMT"
        Me.TXT_DD_AMT.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_DD_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DD_AMT.Properties.Appearance.ForeColor = System.Drawing.Color.Red
        Me.TXT_DD_AMT.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_DD_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_DD_AMT.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_DD_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DD_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DD_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DD_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DD_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DD_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DD_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DD_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DD_AMT.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_DD_AMT.Properties.ReadOnly = True
        Me.TXT_DD_AMT.Size = New System.Drawing.Size(109, 22)
        Me.TXT_DD_AMT.TabIndex = 18
        Me.TXT_DD_AMT.TabStop = False
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Location = New System.Drawing.Point(536, 166)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(69, 16)
        Me.LabelControl4.TabIndex = 7
        Me.LabelControl4.Text = "DD Amount:"
        '
        'TXT_BIL_NO
        '
        Me.TXT_BIL_NO.EditValue = ""
        Me.TXT_BIL_NO.EnterMoveNextControl = True
        Me.TXT_BIL_NO.Location = New System.Drawing.Point(297, 63)
        Me.TXT_BIL_NO.Name = "TXT_BIL_NO"
        Me.TXT_BIL_NO.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_BIL_NO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BIL_NO.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_BIL_NO.Properties.Appearance.Options.UseFont = True
        Me.TXT_BIL_NO.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BIL_NO.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BIL_NO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BIL_NO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BIL_NO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BIL_NO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BIL_NO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BIL_NO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BIL_NO.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_BIL_NO.Properties.ReadOnly = True
        Me.TXT_BIL_NO.Size = New System.Drawing.Size(116, 22)
        Me.TXT_BIL_NO.TabIndex = 7
        Me.TXT_BIL_NO.TabStop = False
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Location = New System.Drawing.Point(204, 66)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(89, 16)
        Me.LabelControl5.TabIndex = 7
        Me.LabelControl5.Text = "Adjusted in bill:"
        '
        'TXT_PAY_VH
        '
        Me.TXT_PAY_VH.EditValue = ""
        Me.TXT_PAY_VH.EnterMoveNextControl = True
        Me.TXT_PAY_VH.Location = New System.Drawing.Point(94, 63)
        Me.TXT_PAY_VH.Name = "TXT_PAY_VH"
        Me.TXT_PAY_VH.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_PAY_VH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PAY_VH.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PAY_VH.Properties.Appearance.Options.UseFont = True
        Me.TXT_PAY_VH.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PAY_VH.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PAY_VH.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PAY_VH.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PAY_VH.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PAY_VH.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PAY_VH.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PAY_VH.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PAY_VH.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_PAY_VH.Properties.ReadOnly = True
        Me.TXT_PAY_VH.Size = New System.Drawing.Size(104, 22)
        Me.TXT_PAY_VH.TabIndex = 6
        Me.TXT_PAY_VH.TabStop = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(8, 66)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(71, 16)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "Voucher No:"
        '
        'TXT_CUST_CITY
        '
        Me.TXT_CUST_CITY.EnterMoveNextControl = True
        Me.TXT_CUST_CITY.Location = New System.Drawing.Point(415, 88)
        Me.TXT_CUST_CITY.Name = "TXT_CUST_CITY"
        Me.TXT_CUST_CITY.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_CUST_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CUST_CITY.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_CUST_CITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_CUST_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUST_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CUST_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUST_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CUST_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUST_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CUST_CITY.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_CUST_CITY.Properties.ReadOnly = True
        Me.TXT_CUST_CITY.Size = New System.Drawing.Size(305, 22)
        Me.TXT_CUST_CITY.TabIndex = 10
        Me.TXT_CUST_CITY.TabStop = False
        '
        'TXT_BANK
        '
        Me.TXT_BANK.EnterMoveNextControl = True
        Me.TXT_BANK.Location = New System.Drawing.Point(295, 163)
        Me.TXT_BANK.Name = "TXT_BANK"
        Me.TXT_BANK.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_BANK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BANK.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.TXT_BANK.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_BANK.Properties.Appearance.Options.UseFont = True
        Me.TXT_BANK.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_BANK.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BANK.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BANK.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BANK.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BANK.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BANK.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BANK.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_BANK.Properties.ReadOnly = True
        Me.TXT_BANK.Size = New System.Drawing.Size(236, 22)
        Me.TXT_BANK.TabIndex = 17
        Me.TXT_BANK.TabStop = False
        '
        'TXT_CUSTOMER
        '
        Me.TXT_CUSTOMER.EnterMoveNextControl = True
        Me.TXT_CUSTOMER.Location = New System.Drawing.Point(94, 88)
        Me.TXT_CUSTOMER.Name = "TXT_CUSTOMER"
        Me.TXT_CUSTOMER.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_CUSTOMER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CUSTOMER.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_CUSTOMER.Properties.Appearance.Options.UseFont = True
        Me.TXT_CUSTOMER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUSTOMER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CUSTOMER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUSTOMER.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CUSTOMER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUSTOMER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CUSTOMER.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_CUSTOMER.Properties.ReadOnly = True
        Me.TXT_CUSTOMER.Size = New System.Drawing.Size(319, 22)
        Me.TXT_CUSTOMER.TabIndex = 9
        Me.TXT_CUSTOMER.TabStop = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(8, 91)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(60, 16)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Customer:"
        '
        'PBAR
        '
        Me.PBAR.EditValue = 0
        Me.PBAR.Location = New System.Drawing.Point(92, 188)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.MarqueeAnimationSpeed = 50
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Size = New System.Drawing.Size(627, 5)
        Me.PBAR.TabIndex = 5
        Me.PBAR.TabStop = True
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(615, 441)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(114, 23)
        Me.BTN_CLOSE.TabIndex = 4
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(495, 441)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(114, 23)
        Me.BTN_SAVE.TabIndex = 3
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(375, 441)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.Size = New System.Drawing.Size(114, 23)
        Me.BTN_PRINT.TabIndex = 2
        Me.BTN_PRINT.TabStop = False
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'BTN_DELETE
        '
        Me.BTN_DELETE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DELETE.Appearance.Options.UseFont = True
        Me.BTN_DELETE.Location = New System.Drawing.Point(255, 441)
        Me.BTN_DELETE.Name = "BTN_DELETE"
        Me.BTN_DELETE.Size = New System.Drawing.Size(114, 23)
        Me.BTN_DELETE.TabIndex = 1
        Me.BTN_DELETE.TabStop = False
        Me.BTN_DELETE.Text = "Delete [Ctrl+D]"
        '
        'TMR
        '
        Me.TMR.Interval = 800
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl19.Location = New System.Drawing.Point(8, 141)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(64, 16)
        Me.LabelControl19.TabIndex = 37
        Me.LabelControl19.Text = "Sales Man:"
        '
        'TXT_SMAN
        '
        Me.TXT_SMAN.Location = New System.Drawing.Point(94, 138)
        Me.TXT_SMAN.Name = "TXT_SMAN"
        Me.TXT_SMAN.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_SMAN.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SMAN.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_SMAN.Properties.Appearance.Options.UseFont = True
        Me.TXT_SMAN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SMAN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SMAN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SMAN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SMAN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SMAN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SMAN.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_SMAN.Size = New System.Drawing.Size(319, 22)
        Me.TXT_SMAN.TabIndex = 13
        '
        'TXT_SMAN_CITY
        '
        Me.TXT_SMAN_CITY.EnterMoveNextControl = True
        Me.TXT_SMAN_CITY.Location = New System.Drawing.Point(415, 138)
        Me.TXT_SMAN_CITY.Name = "TXT_SMAN_CITY"
        Me.TXT_SMAN_CITY.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_SMAN_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SMAN_CITY.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_SMAN_CITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_SMAN_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SMAN_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SMAN_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SMAN_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SMAN_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SMAN_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SMAN_CITY.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TXT_SMAN_CITY.Properties.ReadOnly = True
        Me.TXT_SMAN_CITY.Size = New System.Drawing.Size(305, 22)
        Me.TXT_SMAN_CITY.TabIndex = 14
        Me.TXT_SMAN_CITY.TabStop = False
        '
        'xtraDDR
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 468)
        Me.Controls.Add(Me.BTN_DELETE)
        Me.Controls.Add(Me.BTN_PRINT)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraDDR"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraDDR"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.TXT_COMM_PAID_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LANG_REMARK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_ETYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LANG_REASON.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_COMM_PAID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_DD_RET.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_BILL_PAID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DDDT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SUPP_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SUPPLER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REMARK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REASONS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DD_NO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DD_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BIL_NO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PAY_VH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUST_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BANK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SMAN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SMAN_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
