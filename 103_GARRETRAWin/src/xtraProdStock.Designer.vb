<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraProdStock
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraProdStock))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PREYEAR = New DevExpress.XtraEditors.TextEdit()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.CHK_DEL = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_PRODUCTGRP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.RGRP_STOCKON = New DevExpress.XtraEditors.RadioGroup()
        Me.CMB_PRODUCT = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DATE = New DevExpress.XtraEditors.DateEdit()
        Me.LBL_DATE = New DevExpress.XtraEditors.LabelControl()
        Me.RB_GRP = New DevExpress.XtraEditors.RadioGroup()
        Me.BTN_CONCT = New DevExpress.XtraEditors.SimpleButton()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_MENUS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_TRANFR = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TXT_PREYEAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.CHK_DEL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PRODUCTGRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RGRP_STOCKON.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PRODUCT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RB_GRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MENUS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 108)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(86, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Previous Year:"
        '
        'TXT_PREYEAR
        '
        Me.TXT_PREYEAR.Location = New System.Drawing.Point(106, 105)
        Me.TXT_PREYEAR.Name = "TXT_PREYEAR"
        Me.TXT_PREYEAR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PREYEAR.Properties.Appearance.Options.UseFont = True
        Me.TXT_PREYEAR.Properties.ReadOnly = True
        Me.TXT_PREYEAR.Size = New System.Drawing.Size(125, 24)
        Me.TXT_PREYEAR.TabIndex = 3
        Me.TXT_PREYEAR.TabStop = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.CHK_DEL)
        Me.PanelControl1.Controls.Add(Me.CMB_PRODUCTGRP)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.RGRP_STOCKON)
        Me.PanelControl1.Controls.Add(Me.CMB_PRODUCT)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.TXT_DATE)
        Me.PanelControl1.Controls.Add(Me.LBL_DATE)
        Me.PanelControl1.Controls.Add(Me.RB_GRP)
        Me.PanelControl1.Controls.Add(Me.BTN_CONCT)
        Me.PanelControl1.Controls.Add(Me.PBAR)
        Me.PanelControl1.Controls.Add(Me.LBL_MSG)
        Me.PanelControl1.Controls.Add(Me.CMB_MENUS)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.TXT_PREYEAR)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(4, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(487, 252)
        Me.PanelControl1.TabIndex = 0
        '
        'CHK_DEL
        '
        Me.CHK_DEL.EnterMoveNextControl = True
        Me.CHK_DEL.Location = New System.Drawing.Point(5, 73)
        Me.CHK_DEL.Name = "CHK_DEL"
        Me.CHK_DEL.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_DEL.Properties.Appearance.Options.UseFont = True
        Me.CHK_DEL.Properties.Caption = "&Delete and save"
        Me.CHK_DEL.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.CHK_DEL.Size = New System.Drawing.Size(122, 22)
        Me.CHK_DEL.TabIndex = 2
        '
        'CMB_PRODUCTGRP
        '
        Me.CMB_PRODUCTGRP.EnterMoveNextControl = True
        Me.CMB_PRODUCTGRP.Location = New System.Drawing.Point(106, 161)
        Me.CMB_PRODUCTGRP.Name = "CMB_PRODUCTGRP"
        Me.CMB_PRODUCTGRP.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PRODUCTGRP.Properties.Appearance.Options.UseFont = True
        Me.CMB_PRODUCTGRP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PRODUCTGRP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_PRODUCTGRP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PRODUCTGRP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_PRODUCTGRP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PRODUCTGRP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_PRODUCTGRP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PRODUCTGRP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_PRODUCTGRP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PRODUCTGRP.Size = New System.Drawing.Size(375, 24)
        Me.CMB_PRODUCTGRP.TabIndex = 7
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(5, 164)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(93, 17)
        Me.LabelControl4.TabIndex = 13
        Me.LabelControl4.Text = "Product Group:"
        '
        'RGRP_STOCKON
        '
        Me.RGRP_STOCKON.EditValue = True
        Me.RGRP_STOCKON.EnterMoveNextControl = True
        Me.RGRP_STOCKON.Location = New System.Drawing.Point(309, 8)
        Me.RGRP_STOCKON.Name = "RGRP_STOCKON"
        Me.RGRP_STOCKON.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RGRP_STOCKON.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RGRP_STOCKON.Properties.Appearance.Options.UseBackColor = True
        Me.RGRP_STOCKON.Properties.Appearance.Options.UseFont = True
        Me.RGRP_STOCKON.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RGRP_STOCKON.Properties.AppearanceDisabled.Options.UseFont = True
        Me.RGRP_STOCKON.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RGRP_STOCKON.Properties.AppearanceFocused.Options.UseFont = True
        Me.RGRP_STOCKON.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RGRP_STOCKON.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.RGRP_STOCKON.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RGRP_STOCKON.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Stock on Pieces"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Stock on Quantity")})
        Me.RGRP_STOCKON.Size = New System.Drawing.Size(172, 59)
        Me.RGRP_STOCKON.TabIndex = 1
        '
        'CMB_PRODUCT
        '
        Me.CMB_PRODUCT.EnterMoveNextControl = True
        Me.CMB_PRODUCT.Location = New System.Drawing.Point(106, 189)
        Me.CMB_PRODUCT.Name = "CMB_PRODUCT"
        Me.CMB_PRODUCT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PRODUCT.Properties.Appearance.Options.UseFont = True
        Me.CMB_PRODUCT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PRODUCT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_PRODUCT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PRODUCT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_PRODUCT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PRODUCT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_PRODUCT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PRODUCT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_PRODUCT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PRODUCT.Size = New System.Drawing.Size(375, 24)
        Me.CMB_PRODUCT.TabIndex = 8
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(5, 192)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(57, 17)
        Me.LabelControl3.TabIndex = 11
        Me.LabelControl3.Text = "Products:"
        '
        'TXT_DATE
        '
        Me.TXT_DATE.EditValue = New Date(2019, 7, 19, 21, 33, 32, 32)
        Me.TXT_DATE.EnterMoveNextControl = True
        Me.TXT_DATE.Location = New System.Drawing.Point(381, 105)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_DATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DATE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.TXT_DATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DATE.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_DATE.Size = New System.Drawing.Size(100, 24)
        Me.TXT_DATE.TabIndex = 5
        '
        'LBL_DATE
        '
        Me.LBL_DATE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_DATE.Appearance.Options.UseFont = True
        Me.LBL_DATE.Location = New System.Drawing.Point(344, 108)
        Me.LBL_DATE.Name = "LBL_DATE"
        Me.LBL_DATE.Size = New System.Drawing.Size(31, 17)
        Me.LBL_DATE.TabIndex = 6
        Me.LBL_DATE.Text = "Date:"
        '
        'RB_GRP
        '
        Me.RB_GRP.EditValue = True
        Me.RB_GRP.EnterMoveNextControl = True
        Me.RB_GRP.Location = New System.Drawing.Point(5, 8)
        Me.RB_GRP.Name = "RB_GRP"
        Me.RB_GRP.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RB_GRP.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_GRP.Properties.Appearance.Options.UseBackColor = True
        Me.RB_GRP.Properties.Appearance.Options.UseFont = True
        Me.RB_GRP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RB_GRP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.RB_GRP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RB_GRP.Properties.AppearanceFocused.Options.UseFont = True
        Me.RB_GRP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RB_GRP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.RB_GRP.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RB_GRP.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Previous Year Stock"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Opening from Current Year (Set Stock Zero)")})
        Me.RB_GRP.Size = New System.Drawing.Size(298, 59)
        Me.RB_GRP.TabIndex = 0
        '
        'BTN_CONCT
        '
        Me.BTN_CONCT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CONCT.Appearance.Options.UseFont = True
        Me.BTN_CONCT.Location = New System.Drawing.Point(237, 104)
        Me.BTN_CONCT.Name = "BTN_CONCT"
        Me.BTN_CONCT.Size = New System.Drawing.Size(104, 23)
        Me.BTN_CONCT.TabIndex = 4
        Me.BTN_CONCT.Text = "Connect"
        '
        'PBAR
        '
        Me.PBAR.EnterMoveNextControl = True
        Me.PBAR.Location = New System.Drawing.Point(5, 239)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Size = New System.Drawing.Size(476, 4)
        Me.PBAR.TabIndex = 5
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_MSG.Appearance.Options.UseFont = True
        Me.LBL_MSG.Location = New System.Drawing.Point(5, 185)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(8, 17)
        Me.LBL_MSG.TabIndex = 4
        Me.LBL_MSG.Text = "#"
        '
        'CMB_MENUS
        '
        Me.CMB_MENUS.EnterMoveNextControl = True
        Me.CMB_MENUS.Location = New System.Drawing.Point(106, 133)
        Me.CMB_MENUS.Name = "CMB_MENUS"
        Me.CMB_MENUS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENUS.Properties.Appearance.Options.UseFont = True
        Me.CMB_MENUS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENUS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_MENUS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENUS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_MENUS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENUS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_MENUS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENUS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_MENUS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MENUS.Size = New System.Drawing.Size(375, 24)
        Me.CMB_MENUS.TabIndex = 6
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 136)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(96, 17)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Menu for Stock:"
        '
        'BTN_TRANFR
        '
        Me.BTN_TRANFR.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRANFR.Appearance.Options.UseFont = True
        Me.BTN_TRANFR.Location = New System.Drawing.Point(277, 262)
        Me.BTN_TRANFR.Name = "BTN_TRANFR"
        Me.BTN_TRANFR.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_TRANFR.Size = New System.Drawing.Size(104, 23)
        Me.BTN_TRANFR.TabIndex = 1
        Me.BTN_TRANFR.Text = "&Import"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(387, 262)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(104, 23)
        Me.BTN_CLOSE.TabIndex = 2
        Me.BTN_CLOSE.Text = "&Close"
        '
        'xtraProdStock
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(496, 291)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_TRANFR)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraProdStock.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraProdStock"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraProdStock"
        CType(Me.TXT_PREYEAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.CHK_DEL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PRODUCTGRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RGRP_STOCKON.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PRODUCT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RB_GRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MENUS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_PREYEAR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BTN_TRANFR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CMB_MENUS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_CONCT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RB_GRP As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LBL_DATE As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DATE As DevExpress.XtraEditors.DateEdit
    Friend WithEvents CMB_PRODUCT As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RGRP_STOCKON As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents CMB_PRODUCTGRP As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_DEL As DevExpress.XtraEditors.CheckEdit
End Class
