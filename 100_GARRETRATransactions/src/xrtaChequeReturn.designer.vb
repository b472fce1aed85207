<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xrtaChequeReturn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xrtaChequeReturn))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BNK_CHRG_AC = New DevExpress.XtraEditors.TextEdit()
        Me.RBOPTION = New DevExpress.XtraEditors.RadioGroup()
        Me.TXT_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_CHQ_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CHQ_DT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CHQ_BANK = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PARTY_BNK = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CHQ_PARTY = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_RET_CHRGE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CHQNO = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_REASON = New DevExpress.XtraEditors.MemoEdit()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_BNK_CHRG_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RBOPTION.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQ_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQ_DT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQ_BANK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARTY_BNK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQ_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RET_CHRGE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REASON.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(8, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(71, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Cheque No.:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LabelControl10)
        Me.PanelControl1.Controls.Add(Me.LabelControl9)
        Me.PanelControl1.Controls.Add(Me.TXT_BNK_CHRG_AC)
        Me.PanelControl1.Controls.Add(Me.RBOPTION)
        Me.PanelControl1.Controls.Add(Me.TXT_DATE)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.TXT_CHQ_AMT)
        Me.PanelControl1.Controls.Add(Me.TXT_CHQ_DT)
        Me.PanelControl1.Controls.Add(Me.TXT_CHQ_BANK)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.LabelControl6)
        Me.PanelControl1.Controls.Add(Me.TXT_PARTY_BNK)
        Me.PanelControl1.Controls.Add(Me.TXT_CHQ_PARTY)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.TXT_RET_CHRGE)
        Me.PanelControl1.Controls.Add(Me.TXT_CHQNO)
        Me.PanelControl1.Controls.Add(Me.LabelControl8)
        Me.PanelControl1.Controls.Add(Me.LabelControl7)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.TXT_REASON)
        Me.PanelControl1.Location = New System.Drawing.Point(4, 3)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(645, 209)
        Me.PanelControl1.TabIndex = 0
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Location = New System.Drawing.Point(7, 62)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(81, 16)
        Me.LabelControl10.TabIndex = 10
        Me.LabelControl10.Text = "Bank Account:"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Location = New System.Drawing.Point(207, 115)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(110, 16)
        Me.LabelControl9.TabIndex = 6
        Me.LabelControl9.Text = "Bank Charges A/c.:"
        '
        'TXT_BNK_CHRG_AC
        '
        Me.TXT_BNK_CHRG_AC.Location = New System.Drawing.Point(323, 112)
        Me.TXT_BNK_CHRG_AC.Name = "TXT_BNK_CHRG_AC"
        Me.TXT_BNK_CHRG_AC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BNK_CHRG_AC.Properties.Appearance.Options.UseFont = True
        Me.TXT_BNK_CHRG_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BNK_CHRG_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BNK_CHRG_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BNK_CHRG_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BNK_CHRG_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BNK_CHRG_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BNK_CHRG_AC.Size = New System.Drawing.Size(317, 22)
        Me.TXT_BNK_CHRG_AC.TabIndex = 9
        '
        'RBOPTION
        '
        Me.RBOPTION.EditValue = True
        Me.RBOPTION.EnterMoveNextControl = True
        Me.RBOPTION.Location = New System.Drawing.Point(449, 4)
        Me.RBOPTION.Name = "RBOPTION"
        Me.RBOPTION.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RBOPTION.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBOPTION.Properties.Appearance.Options.UseBackColor = True
        Me.RBOPTION.Properties.Appearance.Options.UseFont = True
        Me.RBOPTION.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RBOPTION.Properties.Columns = 2
        Me.RBOPTION.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Deposited"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Issued")})
        Me.RBOPTION.Properties.ReadOnly = True
        Me.RBOPTION.Size = New System.Drawing.Size(191, 27)
        Me.RBOPTION.TabIndex = 2
        Me.RBOPTION.TabStop = False
        '
        'TXT_DATE
        '
        Me.TXT_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE.Calendar.ShowToday = True
        Me.TXT_DATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.Location = New System.Drawing.Point(315, 7)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Size = New System.Drawing.Size(128, 21)
        Me.TXT_DATE.TabIndex = 1
        Me.TXT_DATE.Tag = Nothing
        Me.TXT_DATE.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DATE.VisibleButtons = CType(2, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Location = New System.Drawing.Point(236, 9)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(73, 16)
        Me.LabelControl5.TabIndex = 2
        Me.LabelControl5.Text = "Return Date:"
        '
        'TXT_CHQ_AMT
        '
        Me.TXT_CHQ_AMT.EditValue = "0.00"
        Me.TXT_CHQ_AMT.EnterMoveNextControl = True
        Me.TXT_CHQ_AMT.Location = New System.Drawing.Point(532, 84)
        Me.TXT_CHQ_AMT.Name = "TXT_CHQ_AMT"
        Me.TXT_CHQ_AMT.Properties.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TXT_CHQ_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CHQ_AMT.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_CHQ_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_CHQ_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CHQ_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CHQ_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CHQ_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CHQ_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CHQ_AMT.Properties.ReadOnly = True
        Me.TXT_CHQ_AMT.Size = New System.Drawing.Size(108, 22)
        Me.TXT_CHQ_AMT.TabIndex = 7
        Me.TXT_CHQ_AMT.TabStop = False
        '
        'TXT_CHQ_DT
        '
        Me.TXT_CHQ_DT.EnterMoveNextControl = True
        Me.TXT_CHQ_DT.Location = New System.Drawing.Point(360, 84)
        Me.TXT_CHQ_DT.Name = "TXT_CHQ_DT"
        Me.TXT_CHQ_DT.Properties.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TXT_CHQ_DT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CHQ_DT.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_CHQ_DT.Properties.Appearance.Options.UseFont = True
        Me.TXT_CHQ_DT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_DT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CHQ_DT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_DT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CHQ_DT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_DT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CHQ_DT.Properties.ReadOnly = True
        Me.TXT_CHQ_DT.Size = New System.Drawing.Size(111, 22)
        Me.TXT_CHQ_DT.TabIndex = 6
        Me.TXT_CHQ_DT.TabStop = False
        '
        'TXT_CHQ_BANK
        '
        Me.TXT_CHQ_BANK.EnterMoveNextControl = True
        Me.TXT_CHQ_BANK.Location = New System.Drawing.Point(102, 84)
        Me.TXT_CHQ_BANK.Name = "TXT_CHQ_BANK"
        Me.TXT_CHQ_BANK.Properties.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TXT_CHQ_BANK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CHQ_BANK.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_CHQ_BANK.Properties.Appearance.Options.UseFont = True
        Me.TXT_CHQ_BANK.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_BANK.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CHQ_BANK.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_BANK.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CHQ_BANK.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_BANK.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CHQ_BANK.Properties.ReadOnly = True
        Me.TXT_CHQ_BANK.Size = New System.Drawing.Size(215, 22)
        Me.TXT_CHQ_BANK.TabIndex = 5
        Me.TXT_CHQ_BANK.TabStop = False
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Location = New System.Drawing.Point(477, 87)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(49, 16)
        Me.LabelControl4.TabIndex = 0
        Me.LabelControl4.Text = "Amount:"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Location = New System.Drawing.Point(323, 87)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(31, 16)
        Me.LabelControl6.TabIndex = 0
        Me.LabelControl6.Text = "Date:"
        '
        'TXT_PARTY_BNK
        '
        Me.TXT_PARTY_BNK.EnterMoveNextControl = True
        Me.TXT_PARTY_BNK.Location = New System.Drawing.Point(102, 59)
        Me.TXT_PARTY_BNK.Name = "TXT_PARTY_BNK"
        Me.TXT_PARTY_BNK.Properties.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TXT_PARTY_BNK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PARTY_BNK.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PARTY_BNK.Properties.Appearance.Options.UseFont = True
        Me.TXT_PARTY_BNK.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY_BNK.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PARTY_BNK.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY_BNK.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PARTY_BNK.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY_BNK.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PARTY_BNK.Properties.ReadOnly = True
        Me.TXT_PARTY_BNK.Size = New System.Drawing.Size(538, 22)
        Me.TXT_PARTY_BNK.TabIndex = 4
        Me.TXT_PARTY_BNK.TabStop = False
        '
        'TXT_CHQ_PARTY
        '
        Me.TXT_CHQ_PARTY.EnterMoveNextControl = True
        Me.TXT_CHQ_PARTY.Location = New System.Drawing.Point(102, 34)
        Me.TXT_CHQ_PARTY.Name = "TXT_CHQ_PARTY"
        Me.TXT_CHQ_PARTY.Properties.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TXT_CHQ_PARTY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CHQ_PARTY.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_CHQ_PARTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_CHQ_PARTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_PARTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CHQ_PARTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_PARTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CHQ_PARTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_PARTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CHQ_PARTY.Properties.ReadOnly = True
        Me.TXT_CHQ_PARTY.Size = New System.Drawing.Size(538, 22)
        Me.TXT_CHQ_PARTY.TabIndex = 3
        Me.TXT_CHQ_PARTY.TabStop = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(8, 87)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(32, 16)
        Me.LabelControl3.TabIndex = 0
        Me.LabelControl3.Text = "Bank:"
        '
        'TXT_RET_CHRGE
        '
        Me.TXT_RET_CHRGE.EditValue = "0.00"
        Me.TXT_RET_CHRGE.EnterMoveNextControl = True
        Me.TXT_RET_CHRGE.Location = New System.Drawing.Point(102, 112)
        Me.TXT_RET_CHRGE.Name = "TXT_RET_CHRGE"
        Me.TXT_RET_CHRGE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RET_CHRGE.Properties.Appearance.Options.UseFont = True
        Me.TXT_RET_CHRGE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RET_CHRGE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RET_CHRGE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RET_CHRGE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RET_CHRGE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RET_CHRGE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RET_CHRGE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RET_CHRGE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RET_CHRGE.Properties.DisplayFormat.FormatString = "f2"
        Me.TXT_RET_CHRGE.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_RET_CHRGE.Properties.EditFormat.FormatString = "f2"
        Me.TXT_RET_CHRGE.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_RET_CHRGE.Properties.Mask.EditMask = "f2"
        Me.TXT_RET_CHRGE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RET_CHRGE.Size = New System.Drawing.Size(96, 22)
        Me.TXT_RET_CHRGE.TabIndex = 8
        '
        'TXT_CHQNO
        '
        Me.TXT_CHQNO.Location = New System.Drawing.Point(102, 6)
        Me.TXT_CHQNO.Name = "TXT_CHQNO"
        Me.TXT_CHQNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CHQNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_CHQNO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQNO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CHQNO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQNO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CHQNO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQNO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CHQNO.Size = New System.Drawing.Size(128, 22)
        Me.TXT_CHQNO.TabIndex = 0
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Location = New System.Drawing.Point(8, 140)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(47, 16)
        Me.LabelControl8.TabIndex = 0
        Me.LabelControl8.Text = "Reason:"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Location = New System.Drawing.Point(7, 115)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(88, 16)
        Me.LabelControl7.TabIndex = 0
        Me.LabelControl7.Text = "Return Charge:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(8, 37)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(34, 16)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "Party:"
        '
        'TXT_REASON
        '
        Me.TXT_REASON.Location = New System.Drawing.Point(102, 137)
        Me.TXT_REASON.Name = "TXT_REASON"
        Me.TXT_REASON.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REASON.Properties.Appearance.Options.UseFont = True
        Me.TXT_REASON.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_REASON.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_REASON.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_REASON.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_REASON.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_REASON.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_REASON.Properties.MaxLength = 100
        Me.TXT_REASON.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TXT_REASON.Size = New System.Drawing.Size(538, 64)
        Me.TXT_REASON.TabIndex = 10
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(527, 218)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(122, 23)
        Me.BTN_CLOSE.TabIndex = 2
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(399, 218)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(122, 23)
        Me.BTN_SAVE.TabIndex = 1
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'xrtaChequeReturn
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(658, 246)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xrtaChequeReturn"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xrtaDDReturn"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_BNK_CHRG_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RBOPTION.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQ_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQ_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQ_BANK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARTY_BNK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQ_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RET_CHRGE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REASON.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TXT_CHQNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_CHQ_AMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_CHQ_BANK As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_CHQ_PARTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_CHQ_DT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_RET_CHRGE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RBOPTION As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents TXT_REASON As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_BNK_CHRG_AC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_PARTY_BNK As DevExpress.XtraEditors.TextEdit
End Class
