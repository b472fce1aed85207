Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraPurcDetils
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraPurcDetils))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.TXT_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_CURNT_PURCR = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DT_TO = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_DT_FROM = New C1.Win.C1Input.C1DateEdit()
        Me.RG_OPTNS = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_PURCHSR = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_CITY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CUNT_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PARTY = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CURNT_PURCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RG_OPTNS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PURCHSR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUNT_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.TXT_PERC)
        Me.PanelControl1.Controls.Add(Me.LabelControl6)
        Me.PanelControl1.Controls.Add(Me.TXT_CURNT_PURCR)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.TXT_DT_TO)
        Me.PanelControl1.Controls.Add(Me.TXT_DT_FROM)
        Me.PanelControl1.Controls.Add(Me.RG_OPTNS)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.CMB_PURCHSR)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.TXT_CITY)
        Me.PanelControl1.Controls.Add(Me.TXT_CUNT_PERC)
        Me.PanelControl1.Controls.Add(Me.TXT_PARTY)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Location = New System.Drawing.Point(4, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(463, 180)
        Me.PanelControl1.TabIndex = 0
        '
        'TXT_PERC
        '
        Me.TXT_PERC.EditValue = 0.0R
        Me.TXT_PERC.EnterMoveNextControl = True
        Me.TXT_PERC.Location = New System.Drawing.Point(371, 120)
        Me.TXT_PERC.Name = "TXT_PERC"
        Me.TXT_PERC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PERC.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_PERC.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_PERC.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_PERC.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_PERC.Properties.Mask.EditMask = "f3"
        Me.TXT_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PERC.Properties.ReadOnly = True
        Me.TXT_PERC.Size = New System.Drawing.Size(84, 20)
        Me.TXT_PERC.TabIndex = 29
        Me.TXT_PERC.TabStop = False
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(5, 95)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(109, 16)
        Me.LabelControl6.TabIndex = 28
        Me.LabelControl6.Text = "Current Purchaser:"
        '
        'TXT_CURNT_PURCR
        '
        Me.TXT_CURNT_PURCR.EnterMoveNextControl = True
        Me.TXT_CURNT_PURCR.Location = New System.Drawing.Point(120, 93)
        Me.TXT_CURNT_PURCR.Name = "TXT_CURNT_PURCR"
        Me.TXT_CURNT_PURCR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CURNT_PURCR.Properties.Appearance.Options.UseFont = True
        Me.TXT_CURNT_PURCR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CURNT_PURCR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CURNT_PURCR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CURNT_PURCR.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CURNT_PURCR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CURNT_PURCR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CURNT_PURCR.Properties.ReadOnly = True
        Me.TXT_CURNT_PURCR.Size = New System.Drawing.Size(245, 20)
        Me.TXT_CURNT_PURCR.TabIndex = 3
        Me.TXT_CURNT_PURCR.TabStop = False
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(284, 147)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(20, 16)
        Me.LabelControl5.TabIndex = 26
        Me.LabelControl5.Text = "To:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(5, 147)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(101, 16)
        Me.LabelControl4.TabIndex = 25
        Me.LabelControl4.Text = "With effect From:"
        '
        'TXT_DT_TO
        '
        Me.TXT_DT_TO.AllowSpinLoop = False
        Me.TXT_DT_TO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_TO.Calendar.DayNameLength = 1
        Me.TXT_DT_TO.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_DT_TO.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_DT_TO.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DT_TO.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_TO.Location = New System.Drawing.Point(316, 145)
        Me.TXT_DT_TO.Name = "TXT_DT_TO"
        Me.TXT_DT_TO.Size = New System.Drawing.Size(139, 21)
        Me.TXT_DT_TO.TabIndex = 7
        Me.TXT_DT_TO.Tag = Nothing
        Me.TXT_DT_TO.Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_DT_TO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_DT_FROM
        '
        Me.TXT_DT_FROM.AllowSpinLoop = False
        Me.TXT_DT_FROM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_FROM.Calendar.DayNameLength = 1
        Me.TXT_DT_FROM.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_DT_FROM.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_DT_FROM.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DT_FROM.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_FROM.Location = New System.Drawing.Point(120, 145)
        Me.TXT_DT_FROM.Name = "TXT_DT_FROM"
        Me.TXT_DT_FROM.Size = New System.Drawing.Size(146, 21)
        Me.TXT_DT_FROM.TabIndex = 6
        Me.TXT_DT_FROM.Tag = Nothing
        Me.TXT_DT_FROM.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_FROM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'RG_OPTNS
        '
        Me.RG_OPTNS.EditValue = False
        Me.RG_OPTNS.EnterMoveNextControl = True
        Me.RG_OPTNS.Location = New System.Drawing.Point(0, 5)
        Me.RG_OPTNS.Name = "RG_OPTNS"
        Me.RG_OPTNS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RG_OPTNS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RG_OPTNS.Properties.Appearance.Options.UseBackColor = True
        Me.RG_OPTNS.Properties.Appearance.Options.UseFont = True
        Me.RG_OPTNS.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_OPTNS.Properties.Columns = 2
        Me.RG_OPTNS.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Set Purchaser", False), New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Change Purchaser")})
        Me.RG_OPTNS.Size = New System.Drawing.Size(256, 25)
        Me.RG_OPTNS.TabIndex = 0
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(5, 122)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(62, 16)
        Me.LabelControl3.TabIndex = 18
        Me.LabelControl3.Text = "Purchaser:"
        '
        'CMB_PURCHSR
        '
        Me.CMB_PURCHSR.EnterMoveNextControl = True
        Me.CMB_PURCHSR.Location = New System.Drawing.Point(120, 119)
        Me.CMB_PURCHSR.Name = "CMB_PURCHSR"
        Me.CMB_PURCHSR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_PURCHSR.Properties.Appearance.Options.UseFont = True
        Me.CMB_PURCHSR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PURCHSR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_PURCHSR.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PURCHSR.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_PURCHSR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PURCHSR.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_PURCHSR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PURCHSR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_PURCHSR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PURCHSR.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_PURCHSR.Size = New System.Drawing.Size(245, 22)
        Me.CMB_PURCHSR.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 71)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(59, 16)
        Me.LabelControl1.TabIndex = 16
        Me.LabelControl1.Text = "Party City:"
        '
        'TXT_CITY
        '
        Me.TXT_CITY.EnterMoveNextControl = True
        Me.TXT_CITY.Location = New System.Drawing.Point(120, 69)
        Me.TXT_CITY.Name = "TXT_CITY"
        Me.TXT_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CITY.Properties.ReadOnly = True
        Me.TXT_CITY.Size = New System.Drawing.Size(335, 20)
        Me.TXT_CITY.TabIndex = 2
        Me.TXT_CITY.TabStop = False
        '
        'TXT_CUNT_PERC
        '
        Me.TXT_CUNT_PERC.EditValue = 0.0R
        Me.TXT_CUNT_PERC.EnterMoveNextControl = True
        Me.TXT_CUNT_PERC.Location = New System.Drawing.Point(371, 93)
        Me.TXT_CUNT_PERC.Name = "TXT_CUNT_PERC"
        Me.TXT_CUNT_PERC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CUNT_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_CUNT_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CUNT_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CUNT_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CUNT_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CUNT_PERC.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_CUNT_PERC.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_CUNT_PERC.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_CUNT_PERC.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_CUNT_PERC.Properties.Mask.EditMask = "f3"
        Me.TXT_CUNT_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CUNT_PERC.Properties.ReadOnly = True
        Me.TXT_CUNT_PERC.Size = New System.Drawing.Size(84, 20)
        Me.TXT_CUNT_PERC.TabIndex = 5
        Me.TXT_CUNT_PERC.TabStop = False
        '
        'TXT_PARTY
        '
        Me.TXT_PARTY.Location = New System.Drawing.Point(120, 43)
        Me.TXT_PARTY.Name = "TXT_PARTY"
        Me.TXT_PARTY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PARTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PARTY.Size = New System.Drawing.Size(335, 22)
        Me.TXT_PARTY.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 46)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(94, 16)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "Customer/Party:"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(363, 190)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(104, 23)
        Me.BTN_CLOSE.TabIndex = 2
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(253, 190)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(104, 23)
        Me.BTN_SAVE.TabIndex = 1
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'xtraPurcDetils
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 219)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraPurcDetils"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purchaser Details"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CURNT_PURCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_OPTNS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PURCHSR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUNT_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TXT_PARTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_PURCHSR As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_CUNT_PERC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RG_OPTNS As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents TXT_DT_TO As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_DT_FROM As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_CURNT_PURCR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_CITY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_PERC As DevExpress.XtraEditors.TextEdit
End Class
