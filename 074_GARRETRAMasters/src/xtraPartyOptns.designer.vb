<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraPartyOptns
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraPartyOptns))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.CAL_COM_ON = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_COM_MOD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_AC_ALIAS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_CAL_MODE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_STK_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_INCSTAX = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_SETL_DT = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_SETL_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PARTY = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_RGPERC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SMSDAYS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.CAL_COM_ON.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COM_MOD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AC_ALIAS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CAL_MODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_STK_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_INCSTAX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SETL_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SETL_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RGPERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SMSDAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(8, 34)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(32, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Limit:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LabelControl12)
        Me.PanelControl1.Controls.Add(Me.TXT_SMSDAYS)
        Me.PanelControl1.Controls.Add(Me.LabelControl11)
        Me.PanelControl1.Controls.Add(Me.TXT_RGPERC)
        Me.PanelControl1.Controls.Add(Me.LabelControl10)
        Me.PanelControl1.Controls.Add(Me.CAL_COM_ON)
        Me.PanelControl1.Controls.Add(Me.LabelControl9)
        Me.PanelControl1.Controls.Add(Me.TXT_NAME)
        Me.PanelControl1.Controls.Add(Me.LabelControl8)
        Me.PanelControl1.Controls.Add(Me.CMB_COM_MOD)
        Me.PanelControl1.Controls.Add(Me.LabelControl7)
        Me.PanelControl1.Controls.Add(Me.TXT_AC_ALIAS)
        Me.PanelControl1.Controls.Add(Me.LabelControl6)
        Me.PanelControl1.Controls.Add(Me.CMB_CAL_MODE)
        Me.PanelControl1.Controls.Add(Me.CMB_STK_TYPE)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.CHK_INCSTAX)
        Me.PanelControl1.Controls.Add(Me.TXT_SETL_DT)
        Me.PanelControl1.Controls.Add(Me.TXT_SETL_PERC)
        Me.PanelControl1.Controls.Add(Me.TXT_PARTY)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(4, 5)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(384, 333)
        Me.PanelControl1.TabIndex = 0
        '
        'CAL_COM_ON
        '
        Me.CAL_COM_ON.EnterMoveNextControl = True
        Me.CAL_COM_ON.Location = New System.Drawing.Point(151, 205)
        Me.CAL_COM_ON.Name = "CAL_COM_ON"
        Me.CAL_COM_ON.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAL_COM_ON.Properties.Appearance.Options.UseFont = True
        Me.CAL_COM_ON.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CAL_COM_ON.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CAL_COM_ON.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CAL_COM_ON.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CAL_COM_ON.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CAL_COM_ON.Properties.AppearanceFocused.Options.UseFont = True
        Me.CAL_COM_ON.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CAL_COM_ON.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CAL_COM_ON.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CAL_COM_ON.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CAL_COM_ON.Properties.Items.AddRange(New Object() {"GROSS AMOUNT", "TOTAL PAYMENT"})
        Me.CAL_COM_ON.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CAL_COM_ON.Size = New System.Drawing.Size(225, 22)
        Me.CAL_COM_ON.TabIndex = 9
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Location = New System.Drawing.Point(8, 208)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(144, 16)
        Me.LabelControl9.TabIndex = 14
        Me.LabelControl9.Text = "Calculate Commision On:"
        '
        'TXT_NAME
        '
        Me.TXT_NAME.EnterMoveNextControl = True
        Me.TXT_NAME.Location = New System.Drawing.Point(48, 57)
        Me.TXT_NAME.Name = "TXT_NAME"
        Me.TXT_NAME.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_NAME.Properties.Appearance.Options.UseFont = True
        Me.TXT_NAME.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_NAME.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_NAME.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_NAME.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_NAME.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_NAME.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_NAME.Size = New System.Drawing.Size(328, 22)
        Me.TXT_NAME.TabIndex = 3
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Location = New System.Drawing.Point(8, 58)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(38, 16)
        Me.LabelControl8.TabIndex = 12
        Me.LabelControl8.Text = "Name:"
        '
        'CMB_COM_MOD
        '
        Me.CMB_COM_MOD.EnterMoveNextControl = True
        Me.CMB_COM_MOD.Location = New System.Drawing.Point(151, 180)
        Me.CMB_COM_MOD.Name = "CMB_COM_MOD"
        Me.CMB_COM_MOD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COM_MOD.Properties.Appearance.Options.UseFont = True
        Me.CMB_COM_MOD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COM_MOD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COM_MOD.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COM_MOD.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COM_MOD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COM_MOD.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COM_MOD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COM_MOD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COM_MOD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COM_MOD.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_COM_MOD.Properties.Items.AddRange(New Object() {"MONTHLY", "QUARTERLY", "HALF-YEARLY", "YEARLY", "NONE", "DAILY"})
        Me.CMB_COM_MOD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COM_MOD.Size = New System.Drawing.Size(225, 22)
        Me.CMB_COM_MOD.TabIndex = 8
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Location = New System.Drawing.Point(8, 183)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(109, 16)
        Me.LabelControl7.TabIndex = 9
        Me.LabelControl7.Text = "Commission Mode:"
        '
        'TXT_AC_ALIAS
        '
        Me.TXT_AC_ALIAS.EnterMoveNextControl = True
        Me.TXT_AC_ALIAS.Location = New System.Drawing.Point(151, 155)
        Me.TXT_AC_ALIAS.Name = "TXT_AC_ALIAS"
        Me.TXT_AC_ALIAS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_AC_ALIAS.Properties.Appearance.Options.UseFont = True
        Me.TXT_AC_ALIAS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_AC_ALIAS.Properties.MaxLength = 10
        Me.TXT_AC_ALIAS.Size = New System.Drawing.Size(225, 22)
        Me.TXT_AC_ALIAS.TabIndex = 7
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Location = New System.Drawing.Point(8, 158)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(81, 16)
        Me.LabelControl6.TabIndex = 7
        Me.LabelControl6.Text = "Account Alias:"
        '
        'CMB_CAL_MODE
        '
        Me.CMB_CAL_MODE.EnterMoveNextControl = True
        Me.CMB_CAL_MODE.Location = New System.Drawing.Point(151, 130)
        Me.CMB_CAL_MODE.Name = "CMB_CAL_MODE"
        Me.CMB_CAL_MODE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CAL_MODE.Properties.Appearance.Options.UseFont = True
        Me.CMB_CAL_MODE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CAL_MODE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CAL_MODE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CAL_MODE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CAL_MODE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CAL_MODE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CAL_MODE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CAL_MODE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CAL_MODE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CAL_MODE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_CAL_MODE.Properties.Items.AddRange(New Object() {"ADD", "LESS"})
        Me.CMB_CAL_MODE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_CAL_MODE.Size = New System.Drawing.Size(225, 22)
        Me.CMB_CAL_MODE.TabIndex = 6
        '
        'CMB_STK_TYPE
        '
        Me.CMB_STK_TYPE.EnterMoveNextControl = True
        Me.CMB_STK_TYPE.Location = New System.Drawing.Point(151, 105)
        Me.CMB_STK_TYPE.Name = "CMB_STK_TYPE"
        Me.CMB_STK_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_STK_TYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_STK_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_STK_TYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_STK_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_STK_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_STK_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STK_TYPE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_STK_TYPE.Size = New System.Drawing.Size(225, 22)
        Me.CMB_STK_TYPE.TabIndex = 5
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Location = New System.Drawing.Point(8, 133)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(137, 16)
        Me.LabelControl5.TabIndex = 4
        Me.LabelControl5.Text = "Stock Calculation Mode:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Location = New System.Drawing.Point(8, 108)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(68, 16)
        Me.LabelControl4.TabIndex = 4
        Me.LabelControl4.Text = "Stock Type:"
        '
        'CHK_INCSTAX
        '
        Me.CHK_INCSTAX.EnterMoveNextControl = True
        Me.CHK_INCSTAX.Location = New System.Drawing.Point(5, 81)
        Me.CHK_INCSTAX.Name = "CHK_INCSTAX"
        Me.CHK_INCSTAX.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_INCSTAX.Properties.Appearance.Options.UseFont = True
        Me.CHK_INCSTAX.Properties.Caption = "Commission including &GST"
        Me.CHK_INCSTAX.Size = New System.Drawing.Size(179, 21)
        Me.CHK_INCSTAX.TabIndex = 4
        '
        'TXT_SETL_DT
        '
        Me.TXT_SETL_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_SETL_DT.Calendar.DayNameLength = 1
        Me.TXT_SETL_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_SETL_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_SETL_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_SETL_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_SETL_DT.Location = New System.Drawing.Point(243, 32)
        Me.TXT_SETL_DT.Name = "TXT_SETL_DT"
        Me.TXT_SETL_DT.Size = New System.Drawing.Size(133, 21)
        Me.TXT_SETL_DT.TabIndex = 2
        Me.TXT_SETL_DT.Tag = Nothing
        Me.TXT_SETL_DT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_SETL_DT.VisibleButtons = CType(2, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'TXT_SETL_PERC
        '
        Me.TXT_SETL_PERC.EditValue = 0R
        Me.TXT_SETL_PERC.EnterMoveNextControl = True
        Me.TXT_SETL_PERC.Location = New System.Drawing.Point(48, 31)
        Me.TXT_SETL_PERC.Name = "TXT_SETL_PERC"
        Me.TXT_SETL_PERC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SETL_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_SETL_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SETL_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SETL_PERC.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_SETL_PERC.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_SETL_PERC.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_SETL_PERC.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_SETL_PERC.Properties.Mask.EditMask = "f3"
        Me.TXT_SETL_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SETL_PERC.Size = New System.Drawing.Size(125, 22)
        Me.TXT_SETL_PERC.TabIndex = 1
        '
        'TXT_PARTY
        '
        Me.TXT_PARTY.Location = New System.Drawing.Point(48, 6)
        Me.TXT_PARTY.Name = "TXT_PARTY"
        Me.TXT_PARTY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PARTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PARTY.Size = New System.Drawing.Size(328, 22)
        Me.TXT_PARTY.TabIndex = 0
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(8, 7)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(34, 16)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "Party:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(206, 34)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(31, 16)
        Me.LabelControl3.TabIndex = 0
        Me.LabelControl3.Text = "Date:"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(284, 342)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(104, 23)
        Me.BTN_CLOSE.TabIndex = 2
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(174, 342)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(104, 23)
        Me.BTN_SAVE.TabIndex = 1
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'TXT_RGPERC
        '
        Me.TXT_RGPERC.EditValue = 0R
        Me.TXT_RGPERC.EnterMoveNextControl = True
        Me.TXT_RGPERC.Location = New System.Drawing.Point(151, 231)
        Me.TXT_RGPERC.Name = "TXT_RGPERC"
        Me.TXT_RGPERC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RGPERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_RGPERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RGPERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RGPERC.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_RGPERC.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_RGPERC.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_RGPERC.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_RGPERC.Properties.Mask.EditMask = "f3"
        Me.TXT_RGPERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RGPERC.Size = New System.Drawing.Size(66, 22)
        Me.TXT_RGPERC.TabIndex = 16
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Location = New System.Drawing.Point(8, 234)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(125, 16)
        Me.LabelControl10.TabIndex = 15
        Me.LabelControl10.Text = "RG % for Block Sales:"
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Location = New System.Drawing.Point(223, 234)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(94, 16)
        Me.LabelControl11.TabIndex = 17
        Me.LabelControl11.Text = "Days for SMS *:"
        '
        'TXT_SMSDAYS
        '
        Me.TXT_SMSDAYS.EditValue = "0"
        Me.TXT_SMSDAYS.EnterMoveNextControl = True
        Me.TXT_SMSDAYS.Location = New System.Drawing.Point(323, 231)
        Me.TXT_SMSDAYS.Name = "TXT_SMSDAYS"
        Me.TXT_SMSDAYS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SMSDAYS.Properties.Appearance.Options.UseFont = True
        Me.TXT_SMSDAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SMSDAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SMSDAYS.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_SMSDAYS.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_SMSDAYS.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_SMSDAYS.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_SMSDAYS.Properties.Mask.EditMask = "f0"
        Me.TXT_SMSDAYS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SMSDAYS.Size = New System.Drawing.Size(53, 22)
        Me.TXT_SMSDAYS.TabIndex = 18
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Location = New System.Drawing.Point(8, 312)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(195, 16)
        Me.LabelControl12.TabIndex = 19
        Me.LabelControl12.Text = "* Days using for Outstanding SMS"
        '
        'xtraPartyOptns
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 370)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraPartyOptns"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Party Options"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.CAL_COM_ON.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COM_MOD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AC_ALIAS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CAL_MODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STK_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_INCSTAX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SETL_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SETL_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RGPERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SMSDAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TXT_PARTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SETL_PERC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SETL_DT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CHK_INCSTAX As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CMB_STK_TYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_CAL_MODE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_AC_ALIAS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_COM_MOD As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_NAME As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CAL_COM_ON As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_RGPERC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SMSDAYS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
End Class
