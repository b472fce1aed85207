<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraMultiJournal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraMultiJournal))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXTDATE = New System.Windows.Forms.MaskedTextBox()
        Me.TXT_VHNO = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_COMP = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_AMOUNT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.CMBACGRP = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.RBGRP = New DevExpress.XtraEditors.RadioGroup()
        Me.TXT_RMKS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.FLXENTRY = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PARENTAC = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_VHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AMOUNT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.CMBACGRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RBGRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RMKS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLXENTRY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARENTAC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(5, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(58, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Company:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.TXTDATE)
        Me.PanelControl1.Controls.Add(Me.TXT_VHNO)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.CMB_COMP)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 3)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(518, 58)
        Me.PanelControl1.TabIndex = 1
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(173, 33)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(31, 16)
        Me.LabelControl3.TabIndex = 22
        Me.LabelControl3.Text = "Date:"
        '
        'TXTDATE
        '
        Me.TXTDATE.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.TXTDATE.Location = New System.Drawing.Point(210, 30)
        Me.TXTDATE.Mask = "00/00/0000"
        Me.TXTDATE.Name = "TXTDATE"
        Me.TXTDATE.Size = New System.Drawing.Size(117, 23)
        Me.TXTDATE.TabIndex = 21
        Me.TXTDATE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TXTDATE.ValidatingType = GetType(Date)
        '
        'TXT_VHNO
        '
        Me.TXT_VHNO.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TXT_VHNO.EnterMoveNextControl = True
        Me.TXT_VHNO.Location = New System.Drawing.Point(69, 30)
        Me.TXT_VHNO.Name = "TXT_VHNO"
        Me.TXT_VHNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VHNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_VHNO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TXT_VHNO.Properties.Mask.EditMask = "f0"
        Me.TXT_VHNO.Properties.SpinStyle = DevExpress.XtraEditors.Controls.SpinStyles.Vertical
        Me.TXT_VHNO.Size = New System.Drawing.Size(100, 22)
        Me.TXT_VHNO.TabIndex = 20
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(5, 33)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(52, 16)
        Me.LabelControl2.TabIndex = 19
        Me.LabelControl2.Text = "Voucher:"
        '
        'CMB_COMP
        '
        Me.CMB_COMP.EnterMoveNextControl = True
        Me.CMB_COMP.Location = New System.Drawing.Point(69, 5)
        Me.CMB_COMP.Name = "CMB_COMP"
        Me.CMB_COMP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMP.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMP.Properties.CharacterCasing = CharacterCasing.Upper
        Me.CMB_COMP.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMP.Size = New System.Drawing.Size(444, 22)
        Me.CMB_COMP.TabIndex = 18
        '
        'TXT_AMOUNT
        '
        Me.TXT_AMOUNT.EditValue = "0.000"
        Me.TXT_AMOUNT.EnterMoveNextControl = True
        Me.TXT_AMOUNT.Location = New System.Drawing.Point(388, 5)
        Me.TXT_AMOUNT.Name = "TXT_AMOUNT"
        Me.TXT_AMOUNT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_AMOUNT.Properties.Appearance.Options.UseFont = True
        Me.TXT_AMOUNT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_AMOUNT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_AMOUNT.Properties.Mask.EditMask = "f3"
        Me.TXT_AMOUNT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_AMOUNT.Size = New System.Drawing.Size(125, 22)
        Me.TXT_AMOUNT.TabIndex = 1
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Location = New System.Drawing.Point(333, 6)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(49, 16)
        Me.LabelControl4.TabIndex = 20
        Me.LabelControl4.Text = "Amount:"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.TXT_AMOUNT)
        Me.PanelControl2.Controls.Add(Me.LabelControl4)
        Me.PanelControl2.Controls.Add(Me.CMBACGRP)
        Me.PanelControl2.Controls.Add(Me.LabelControl7)
        Me.PanelControl2.Controls.Add(Me.RBGRP)
        Me.PanelControl2.Controls.Add(Me.TXT_RMKS)
        Me.PanelControl2.Controls.Add(Me.LabelControl5)
        Me.PanelControl2.Controls.Add(Me.FLXENTRY)
        Me.PanelControl2.Controls.Add(Me.LabelControl6)
        Me.PanelControl2.Controls.Add(Me.TXT_PARENTAC)
        Me.PanelControl2.Location = New System.Drawing.Point(3, 64)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(518, 391)
        Me.PanelControl2.TabIndex = 2
        '
        'CMBACGRP
        '
        Me.CMBACGRP.EnterMoveNextControl = True
        Me.CMBACGRP.Location = New System.Drawing.Point(106, 57)
        Me.CMBACGRP.Name = "CMBACGRP"
        Me.CMBACGRP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBACGRP.Properties.Appearance.Options.UseFont = True
        Me.CMBACGRP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBACGRP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMBACGRP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBACGRP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMBACGRP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBACGRP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMBACGRP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBACGRP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMBACGRP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMBACGRP.Properties.CharacterCasing = CharacterCasing.Upper
        Me.CMBACGRP.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMBACGRP.Size = New System.Drawing.Size(407, 22)
        Me.CMBACGRP.TabIndex = 3
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Location = New System.Drawing.Point(9, 60)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(88, 16)
        Me.LabelControl7.TabIndex = 24
        Me.LabelControl7.Text = "Account Group:"
        '
        'RBGRP
        '
        Me.RBGRP.EditValue = True
        Me.RBGRP.EnterMoveNextControl = True
        Me.RBGRP.Location = New System.Drawing.Point(5, 3)
        Me.RBGRP.Name = "RBGRP"
        Me.RBGRP.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RBGRP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBGRP.Properties.Appearance.Options.UseBackColor = True
        Me.RBGRP.Properties.Appearance.Options.UseFont = True
        Me.RBGRP.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RBGRP.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Single Account"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Account Group")})
        Me.RBGRP.Size = New System.Drawing.Size(322, 25)
        Me.RBGRP.TabIndex = 0
        '
        'TXT_RMKS
        '
        Me.TXT_RMKS.EnterMoveNextControl = True
        Me.TXT_RMKS.Location = New System.Drawing.Point(137, 364)
        Me.TXT_RMKS.Name = "TXT_RMKS"
        Me.TXT_RMKS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RMKS.Properties.Appearance.Options.UseFont = True
        Me.TXT_RMKS.Size = New System.Drawing.Size(376, 22)
        Me.TXT_RMKS.TabIndex = 5
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Location = New System.Drawing.Point(5, 367)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(126, 16)
        Me.LabelControl5.TabIndex = 21
        Me.LabelControl5.Text = "Cheque No./Remarks:"
        '
        'FLXENTRY
        '
        Me.FLXENTRY.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLXENTRY.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLXENTRY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.FLXENTRY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLXENTRY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLXENTRY.Location = New System.Drawing.Point(5, 85)
        Me.FLXENTRY.Name = "FLXENTRY"
        Me.FLXENTRY.Rows.DefaultSize = 22
        Me.FLXENTRY.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLXENTRY.ShowCellLabels = True
        Me.FLXENTRY.Size = New System.Drawing.Size(508, 274)
        Me.FLXENTRY.StyleInfo = resources.GetString("FLXENTRY.StyleInfo")
        Me.FLXENTRY.TabIndex = 4
        Me.FLXENTRY.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Location = New System.Drawing.Point(9, 32)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl6.TabIndex = 0
        Me.LabelControl6.Text = "Parent Account:"
        '
        'TXT_PARENTAC
        '
        Me.TXT_PARENTAC.Location = New System.Drawing.Point(106, 29)
        Me.TXT_PARENTAC.Name = "TXT_PARENTAC"
        Me.TXT_PARENTAC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PARENTAC.Properties.Appearance.Options.UseFont = True
        Me.TXT_PARENTAC.Size = New System.Drawing.Size(407, 22)
        Me.TXT_PARENTAC.TabIndex = 2
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(284, 460)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(116, 23)
        Me.BTN_SAVE.TabIndex = 3
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(405, 460)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(116, 23)
        Me.BTN_CLOSE.TabIndex = 4
        Me.BTN_CLOSE.Text = "Cancel [F9]"
        '
        'xtraMultiJournal
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 489)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraMultiJournal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraMultiJournal"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_VHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AMOUNT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.CMBACGRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RBGRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RMKS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLXENTRY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARENTAC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents CMB_COMP As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_VHNO As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents TXTDATE As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_PARENTAC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_AMOUNT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FLXENTRY As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TXT_RMKS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RBGRP As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents CMBACGRP As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
End Class
