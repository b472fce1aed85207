<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtradispatch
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
        Me.DetailsGroup = New DevExpress.XtraEditors.GroupControl()
        Me.CHK_SIGN_RECD = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_TDAYS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SDAYS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DHARA = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtRemarks = New DevExpress.XtraEditors.TextEdit()
        Me.txtTerms = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.txtDest = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbItems = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtCases = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbTransp = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LrNoEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LrDateBox = New System.Windows.Forms.MaskedTextBox()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.DetailsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailsGroup.SuspendLayout()
        CType(Me.CHK_SIGN_RECD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TDAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SDAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DHARA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTerms.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCases.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTransp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LrNoEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsGroup
        '
        Me.DetailsGroup.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsGroup.AppearanceCaption.Options.UseFont = True
        Me.DetailsGroup.Controls.Add(Me.CHK_SIGN_RECD)
        Me.DetailsGroup.Controls.Add(Me.LabelControl12)
        Me.DetailsGroup.Controls.Add(Me.TXT_TDAYS)
        Me.DetailsGroup.Controls.Add(Me.LabelControl11)
        Me.DetailsGroup.Controls.Add(Me.TXT_SDAYS)
        Me.DetailsGroup.Controls.Add(Me.TXT_DHARA)
        Me.DetailsGroup.Controls.Add(Me.LabelControl9)
        Me.DetailsGroup.Controls.Add(Me.LabelControl8)
        Me.DetailsGroup.Controls.Add(Me.txtRemarks)
        Me.DetailsGroup.Controls.Add(Me.txtTerms)
        Me.DetailsGroup.Controls.Add(Me.LabelControl7)
        Me.DetailsGroup.Controls.Add(Me.txtDest)
        Me.DetailsGroup.Controls.Add(Me.LabelControl6)
        Me.DetailsGroup.Controls.Add(Me.cmbItems)
        Me.DetailsGroup.Controls.Add(Me.LabelControl5)
        Me.DetailsGroup.Controls.Add(Me.txtCases)
        Me.DetailsGroup.Controls.Add(Me.LabelControl4)
        Me.DetailsGroup.Controls.Add(Me.cmbTransp)
        Me.DetailsGroup.Controls.Add(Me.LabelControl3)
        Me.DetailsGroup.Controls.Add(Me.LabelControl2)
        Me.DetailsGroup.Controls.Add(Me.LrNoEdit)
        Me.DetailsGroup.Controls.Add(Me.LrDateBox)
        Me.DetailsGroup.Controls.Add(Me.LabelControl1)
        Me.DetailsGroup.Controls.Add(Me.btnOK)
        Me.DetailsGroup.Controls.Add(Me.btnClose)
        Me.DetailsGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailsGroup.Location = New System.Drawing.Point(0, 0)
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.Size = New System.Drawing.Size(396, 275)
        Me.DetailsGroup.TabIndex = 7
        Me.DetailsGroup.Text = "GroupControl1"
        '
        'CHK_SIGN_RECD
        '
        Me.CHK_SIGN_RECD.EnterMoveNextControl = True
        Me.CHK_SIGN_RECD.Location = New System.Drawing.Point(10, 210)
        Me.CHK_SIGN_RECD.Name = "CHK_SIGN_RECD"
        Me.CHK_SIGN_RECD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_SIGN_RECD.Properties.Appearance.Options.UseFont = True
        Me.CHK_SIGN_RECD.Properties.Caption = "Sign &Received"
        Me.CHK_SIGN_RECD.Size = New System.Drawing.Size(105, 21)
        Me.CHK_SIGN_RECD.TabIndex = 11
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Location = New System.Drawing.Point(245, 187)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(65, 16)
        Me.LabelControl12.TabIndex = 26
        Me.LabelControl12.Text = "Total Days:"
        '
        'TXT_TDAYS
        '
        Me.TXT_TDAYS.EditValue = "0"
        Me.TXT_TDAYS.EnterMoveNextControl = True
        Me.TXT_TDAYS.Location = New System.Drawing.Point(316, 184)
        Me.TXT_TDAYS.Name = "TXT_TDAYS"
        Me.TXT_TDAYS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TDAYS.Properties.Appearance.Options.UseFont = True
        Me.TXT_TDAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TDAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TDAYS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDAYS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TDAYS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDAYS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TDAYS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDAYS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TDAYS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_TDAYS.Properties.DisplayFormat.FormatString = "f"
        Me.TXT_TDAYS.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_TDAYS.Properties.EditFormat.FormatString = "f"
        Me.TXT_TDAYS.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_TDAYS.Properties.Mask.EditMask = "f0"
        Me.TXT_TDAYS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_TDAYS.Properties.ReadOnly = True
        Me.TXT_TDAYS.Size = New System.Drawing.Size(68, 22)
        Me.TXT_TDAYS.TabIndex = 10
        Me.TXT_TDAYS.TabStop = False
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Location = New System.Drawing.Point(151, 187)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(30, 16)
        Me.LabelControl11.TabIndex = 24
        Me.LabelControl11.Text = "Side:"
        '
        'TXT_SDAYS
        '
        Me.TXT_SDAYS.EditValue = "0"
        Me.TXT_SDAYS.EnterMoveNextControl = True
        Me.TXT_SDAYS.Location = New System.Drawing.Point(187, 184)
        Me.TXT_SDAYS.Name = "TXT_SDAYS"
        Me.TXT_SDAYS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SDAYS.Properties.Appearance.Options.UseFont = True
        Me.TXT_SDAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SDAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SDAYS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SDAYS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SDAYS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SDAYS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SDAYS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SDAYS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SDAYS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SDAYS.Properties.DisplayFormat.FormatString = "f"
        Me.TXT_SDAYS.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_SDAYS.Properties.EditFormat.FormatString = "f"
        Me.TXT_SDAYS.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_SDAYS.Size = New System.Drawing.Size(52, 22)
        Me.TXT_SDAYS.TabIndex = 9
        '
        'TXT_DHARA
        '
        Me.TXT_DHARA.EditValue = "0"
        Me.TXT_DHARA.EnterMoveNextControl = True
        Me.TXT_DHARA.Location = New System.Drawing.Point(93, 184)
        Me.TXT_DHARA.Name = "TXT_DHARA"
        Me.TXT_DHARA.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DHARA.Properties.Appearance.Options.UseFont = True
        Me.TXT_DHARA.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DHARA.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DHARA.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DHARA.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DHARA.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DHARA.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DHARA.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DHARA.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DHARA.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DHARA.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_DHARA.Size = New System.Drawing.Size(52, 22)
        Me.TXT_DHARA.TabIndex = 8
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Location = New System.Drawing.Point(12, 187)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(39, 16)
        Me.LabelControl9.TabIndex = 20
        Me.LabelControl9.Text = "Dhara:"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Location = New System.Drawing.Point(12, 162)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(55, 16)
        Me.LabelControl8.TabIndex = 18
        Me.LabelControl8.Text = "Remarks:"
        '
        'txtRemarks
        '
        Me.txtRemarks.EnterMoveNextControl = True
        Me.txtRemarks.Location = New System.Drawing.Point(93, 159)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Properties.Appearance.Options.UseFont = True
        Me.txtRemarks.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRemarks.Size = New System.Drawing.Size(291, 22)
        Me.txtRemarks.TabIndex = 7
        '
        'txtTerms
        '
        Me.txtTerms.EnterMoveNextControl = True
        Me.txtTerms.Location = New System.Drawing.Point(93, 134)
        Me.txtTerms.Name = "txtTerms"
        Me.txtTerms.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTerms.Properties.Appearance.Options.UseFont = True
        Me.txtTerms.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTerms.Size = New System.Drawing.Size(291, 22)
        Me.txtTerms.TabIndex = 6
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Location = New System.Drawing.Point(12, 137)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(42, 16)
        Me.LabelControl7.TabIndex = 16
        Me.LabelControl7.Text = "Terms:"
        '
        'txtDest
        '
        Me.txtDest.EnterMoveNextControl = True
        Me.txtDest.Location = New System.Drawing.Point(93, 109)
        Me.txtDest.Name = "txtDest"
        Me.txtDest.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDest.Properties.Appearance.Options.UseFont = True
        Me.txtDest.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDest.Size = New System.Drawing.Size(291, 22)
        Me.txtDest.TabIndex = 5
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Location = New System.Drawing.Point(12, 112)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(68, 16)
        Me.LabelControl6.TabIndex = 14
        Me.LabelControl6.Text = "Destination:"
        '
        'cmbItems
        '
        Me.cmbItems.EnterMoveNextControl = True
        Me.cmbItems.Location = New System.Drawing.Point(284, 84)
        Me.cmbItems.Name = "cmbItems"
        Me.cmbItems.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbItems.Properties.Appearance.Options.UseFont = True
        Me.cmbItems.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbItems.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbItems.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbItems.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbItems.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbItems.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbItems.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbItems.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbItems.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbItems.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbItems.Properties.DropDownRows = 15
        Me.cmbItems.Properties.Items.AddRange(New Object() {"", "DRESS", "GARMENTS", "SAREE"})
        Me.cmbItems.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbItems.Size = New System.Drawing.Size(100, 22)
        Me.cmbItems.TabIndex = 4
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Location = New System.Drawing.Point(229, 87)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(31, 16)
        Me.LabelControl5.TabIndex = 12
        Me.LabelControl5.Text = "Item:"
        '
        'txtCases
        '
        Me.txtCases.EnterMoveNextControl = True
        Me.txtCases.Location = New System.Drawing.Point(93, 84)
        Me.txtCases.Name = "txtCases"
        Me.txtCases.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCases.Properties.Appearance.Options.UseFont = True
        Me.txtCases.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCases.Size = New System.Drawing.Size(130, 22)
        Me.txtCases.TabIndex = 3
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Location = New System.Drawing.Point(12, 87)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(39, 16)
        Me.LabelControl4.TabIndex = 10
        Me.LabelControl4.Text = "Cases:"
        '
        'cmbTransp
        '
        Me.cmbTransp.Location = New System.Drawing.Point(93, 59)
        Me.cmbTransp.Name = "cmbTransp"
        Me.cmbTransp.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTransp.Properties.Appearance.Options.UseFont = True
        Me.cmbTransp.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTransp.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbTransp.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTransp.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbTransp.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTransp.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbTransp.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTransp.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbTransp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTransp.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbTransp.Properties.DropDownRows = 15
        Me.cmbTransp.Size = New System.Drawing.Size(291, 22)
        Me.cmbTransp.TabIndex = 2
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(12, 62)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(73, 16)
        Me.LabelControl3.TabIndex = 8
        Me.LabelControl3.Text = "Transporter:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(229, 37)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(49, 16)
        Me.LabelControl2.TabIndex = 7
        Me.LabelControl2.Text = "LR Date:"
        '
        'LrNoEdit
        '
        Me.LrNoEdit.EnterMoveNextControl = True
        Me.LrNoEdit.Location = New System.Drawing.Point(93, 34)
        Me.LrNoEdit.Name = "LrNoEdit"
        Me.LrNoEdit.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LrNoEdit.Properties.Appearance.Options.UseFont = True
        Me.LrNoEdit.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LrNoEdit.Size = New System.Drawing.Size(130, 22)
        Me.LrNoEdit.TabIndex = 0
        '
        'LrDateBox
        '
        Me.LrDateBox.Culture = New System.Globalization.CultureInfo("")
        Me.LrDateBox.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LrDateBox.ForeColor = System.Drawing.Color.Black
        Me.LrDateBox.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.LrDateBox.Location = New System.Drawing.Point(284, 34)
        Me.LrDateBox.Mask = "00/00/0000"
        Me.LrDateBox.Name = "LrDateBox"
        Me.LrDateBox.Size = New System.Drawing.Size(100, 23)
        Me.LrDateBox.TabIndex = 1
        Me.LrDateBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LrDateBox.ValidatingType = GetType(Date)
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(12, 37)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(42, 16)
        Me.LabelControl1.TabIndex = 4
        Me.LabelControl1.Text = "LR No.:"
        '
        'btnOK
        '
        Me.btnOK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Appearance.Options.UseFont = True
        Me.btnOK.Location = New System.Drawing.Point(100, 242)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(139, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "Save [Ctrl+S]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(245, 242)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(139, 23)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "Cancel Voucher [Esc]"
        '
        'xtradispatch
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(396, 275)
        Me.Controls.Add(Me.DetailsGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtradispatch"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "xtraLister"
        CType(Me.DetailsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        CType(Me.CHK_SIGN_RECD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TDAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SDAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DHARA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTerms.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCases.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTransp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LrNoEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailsGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Public WithEvents LrDateBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LrNoEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbTransp As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtCases As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbItems As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtDest As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRemarks As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtTerms As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_TDAYS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SDAYS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_DHARA As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_SIGN_RECD As DevExpress.XtraEditors.CheckEdit
End Class
