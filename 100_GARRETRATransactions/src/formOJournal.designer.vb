Partial Class formOJournal
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formOJournal))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.Btn_Preview = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn_Print = New DevExpress.XtraEditors.SimpleButton()
        Me.CmbReportLayout = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_CREDITAC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DEBITAC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_ON_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PERCENATEG = New DevExpress.XtraEditors.TextEdit()
        Me.lblMsg = New DevExpress.XtraEditors.LabelControl()
        Me.cmb_company = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbMenus = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.txtCrRmk = New DevExpress.XtraEditors.TextEdit()
        Me.txtDrRemark = New DevExpress.XtraEditors.TextEdit()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.TXTAMT = New DevExpress.XtraEditors.TextEdit()
        Me.txtRefNo = New DevExpress.XtraEditors.TextEdit()
        Me.txtVoucher = New DevExpress.XtraEditors.TextEdit()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.txtDate = New System.Windows.Forms.MaskedTextBox()
        Me.btnPrevious = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_com = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleSeparator2 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.TabCtrl = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_MAIN = New DevExpress.XtraTab.XtraTabPage()
        Me.TP_PREVIEW = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.Btn_Back = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CmbReportLayout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CREDITAC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DEBITAC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ON_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PERCENATEG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_company.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMenus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCrRmk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDrRemark.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTAMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVoucher.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_com, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCtrl.SuspendLayout()
        Me.TP_MAIN.SuspendLayout()
        Me.TP_PREVIEW.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.Btn_Preview)
        Me.LayoutControl1.Controls.Add(Me.Btn_Print)
        Me.LayoutControl1.Controls.Add(Me.CmbReportLayout)
        Me.LayoutControl1.Controls.Add(Me.TXT_CREDITAC)
        Me.LayoutControl1.Controls.Add(Me.TXT_DEBITAC)
        Me.LayoutControl1.Controls.Add(Me.TXT_ON_AMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_PERCENATEG)
        Me.LayoutControl1.Controls.Add(Me.lblMsg)
        Me.LayoutControl1.Controls.Add(Me.cmb_company)
        Me.LayoutControl1.Controls.Add(Me.cmbMenus)
        Me.LayoutControl1.Controls.Add(Me.btnDelete)
        Me.LayoutControl1.Controls.Add(Me.btnCancel)
        Me.LayoutControl1.Controls.Add(Me.txtCrRmk)
        Me.LayoutControl1.Controls.Add(Me.txtDrRemark)
        Me.LayoutControl1.Controls.Add(Me.btnSave)
        Me.LayoutControl1.Controls.Add(Me.TXTAMT)
        Me.LayoutControl1.Controls.Add(Me.txtRefNo)
        Me.LayoutControl1.Controls.Add(Me.txtVoucher)
        Me.LayoutControl1.Controls.Add(Me.btnNext)
        Me.LayoutControl1.Controls.Add(Me.txtDate)
        Me.LayoutControl1.Controls.Add(Me.btnPrevious)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(336, 63, 565, 385)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(638, 353)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'Btn_Preview
        '
        Me.Btn_Preview.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Btn_Preview.Appearance.Options.UseFont = True
        Me.Btn_Preview.Location = New System.Drawing.Point(541, 273)
        Me.Btn_Preview.Name = "Btn_Preview"
        Me.Btn_Preview.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.Btn_Preview.Size = New System.Drawing.Size(91, 22)
        Me.Btn_Preview.StyleController = Me.LayoutControl1
        Me.Btn_Preview.TabIndex = 6
        Me.Btn_Preview.TabStop = False
        Me.Btn_Preview.Text = "Preview [F5]"
        '
        'Btn_Print
        '
        Me.Btn_Print.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Btn_Print.Appearance.Options.UseFont = True
        Me.Btn_Print.Location = New System.Drawing.Point(440, 273)
        Me.Btn_Print.Name = "Btn_Print"
        Me.Btn_Print.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.Btn_Print.Size = New System.Drawing.Size(97, 22)
        Me.Btn_Print.StyleController = Me.LayoutControl1
        Me.Btn_Print.TabIndex = 6
        Me.Btn_Print.TabStop = False
        Me.Btn_Print.Text = "Print [Ctrl+P]"
        '
        'CmbReportLayout
        '
        Me.CmbReportLayout.EnterMoveNextControl = True
        Me.CmbReportLayout.Location = New System.Drawing.Point(423, 6)
        Me.CmbReportLayout.Name = "CmbReportLayout"
        Me.CmbReportLayout.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbReportLayout.Properties.Appearance.Options.UseFont = True
        Me.CmbReportLayout.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbReportLayout.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CmbReportLayout.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbReportLayout.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CmbReportLayout.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbReportLayout.Properties.AppearanceFocused.Options.UseFont = True
        Me.CmbReportLayout.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbReportLayout.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CmbReportLayout.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbReportLayout.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CmbReportLayout.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbReportLayout.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CmbReportLayout.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbReportLayout.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CmbReportLayout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbReportLayout.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CmbReportLayout.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbReportLayout.Size = New System.Drawing.Size(209, 24)
        Me.CmbReportLayout.StyleController = Me.LayoutControl1
        Me.CmbReportLayout.TabIndex = 17
        Me.CmbReportLayout.TabStop = False
        '
        'TXT_CREDITAC
        '
        Me.TXT_CREDITAC.Location = New System.Drawing.Point(104, 146)
        Me.TXT_CREDITAC.Name = "TXT_CREDITAC"
        Me.TXT_CREDITAC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CREDITAC.Properties.Appearance.Options.UseFont = True
        Me.TXT_CREDITAC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CREDITAC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CREDITAC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CREDITAC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CREDITAC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CREDITAC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CREDITAC.Properties.MaxLength = 15
        Me.TXT_CREDITAC.Size = New System.Drawing.Size(528, 24)
        Me.TXT_CREDITAC.StyleController = Me.LayoutControl1
        Me.TXT_CREDITAC.TabIndex = 12
        '
        'TXT_DEBITAC
        '
        Me.TXT_DEBITAC.Location = New System.Drawing.Point(104, 118)
        Me.TXT_DEBITAC.Name = "TXT_DEBITAC"
        Me.TXT_DEBITAC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DEBITAC.Properties.Appearance.Options.UseFont = True
        Me.TXT_DEBITAC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DEBITAC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DEBITAC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DEBITAC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DEBITAC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DEBITAC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DEBITAC.Properties.MaxLength = 15
        Me.TXT_DEBITAC.Size = New System.Drawing.Size(528, 24)
        Me.TXT_DEBITAC.StyleController = Me.LayoutControl1
        Me.TXT_DEBITAC.TabIndex = 11
        '
        'TXT_ON_AMT
        '
        Me.TXT_ON_AMT.EditValue = "0"
        Me.TXT_ON_AMT.EnterMoveNextControl = True
        Me.TXT_ON_AMT.Location = New System.Drawing.Point(274, 90)
        Me.TXT_ON_AMT.Name = "TXT_ON_AMT"
        Me.TXT_ON_AMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ON_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_ON_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_ON_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_ON_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ON_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ON_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ON_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ON_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ON_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ON_AMT.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXT_ON_AMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.[Numeric]
        Me.TXT_ON_AMT.Properties.EditFormat.FormatString = "0.000"
        Me.TXT_ON_AMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.[Numeric]
        Me.TXT_ON_AMT.Properties.Mask.BeepOnError = True
        Me.TXT_ON_AMT.Properties.Mask.EditMask = "f2"
        Me.TXT_ON_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_ON_AMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_ON_AMT.Properties.NullText = "0"
        Me.TXT_ON_AMT.Size = New System.Drawing.Size(100, 24)
        Me.TXT_ON_AMT.StyleController = Me.LayoutControl1
        Me.TXT_ON_AMT.TabIndex = 13
        '
        'TXT_PERCENATEG
        '
        Me.TXT_PERCENATEG.EditValue = 0R
        Me.TXT_PERCENATEG.EnterMoveNextControl = True
        Me.TXT_PERCENATEG.Location = New System.Drawing.Point(104, 90)
        Me.TXT_PERCENATEG.Name = "TXT_PERCENATEG"
        Me.TXT_PERCENATEG.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PERCENATEG.Properties.Appearance.Options.UseFont = True
        Me.TXT_PERCENATEG.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PERCENATEG.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PERCENATEG.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PERCENATEG.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PERCENATEG.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PERCENATEG.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PERCENATEG.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PERCENATEG.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PERCENATEG.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.[Numeric]
        Me.TXT_PERCENATEG.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.[Numeric]
        Me.TXT_PERCENATEG.Properties.Mask.BeepOnError = True
        Me.TXT_PERCENATEG.Properties.Mask.EditMask = "f3"
        Me.TXT_PERCENATEG.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PERCENATEG.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PERCENATEG.Properties.NullText = "0"
        Me.TXT_PERCENATEG.Size = New System.Drawing.Size(68, 24)
        Me.TXT_PERCENATEG.StyleController = Me.LayoutControl1
        Me.TXT_PERCENATEG.TabIndex = 12
        '
        'lblMsg
        '
        Me.lblMsg.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblMsg.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblMsg.Appearance.Options.UseFont = True
        Me.lblMsg.Appearance.Options.UseForeColor = True
        Me.lblMsg.Location = New System.Drawing.Point(104, 230)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(81, 17)
        Me.lblMsg.StyleController = Me.LayoutControl1
        Me.lblMsg.TabIndex = 18
        Me.lblMsg.Text = "LabelControl1"
        '
        'cmb_company
        '
        Me.cmb_company.EnterMoveNextControl = True
        Me.cmb_company.Location = New System.Drawing.Point(104, 6)
        Me.cmb_company.Name = "cmb_company"
        Me.cmb_company.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmb_company.Properties.Appearance.Options.UseFont = True
        Me.cmb_company.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmb_company.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmb_company.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmb_company.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmb_company.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmb_company.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmb_company.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmb_company.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmb_company.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmb_company.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmb_company.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmb_company.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmb_company.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmb_company.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmb_company.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_company.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmb_company.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmb_company.Size = New System.Drawing.Size(217, 24)
        Me.cmb_company.StyleController = Me.LayoutControl1
        Me.cmb_company.TabIndex = 17
        '
        'cmbMenus
        '
        Me.cmbMenus.EnterMoveNextControl = True
        Me.cmbMenus.Location = New System.Drawing.Point(104, 34)
        Me.cmbMenus.Name = "cmbMenus"
        Me.cmbMenus.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMenus.Properties.Appearance.Options.UseFont = True
        Me.cmbMenus.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMenus.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbMenus.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMenus.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbMenus.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMenus.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbMenus.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMenus.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbMenus.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMenus.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbMenus.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMenus.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbMenus.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbMenus.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbMenus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMenus.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbMenus.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbMenus.Size = New System.Drawing.Size(217, 24)
        Me.cmbMenus.StyleController = Me.LayoutControl1
        Me.cmbMenus.TabIndex = 16
        '
        'btnDelete
        '
        Me.btnDelete.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnDelete.Appearance.Options.UseFont = True
        Me.btnDelete.Location = New System.Drawing.Point(319, 325)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnDelete.Size = New System.Drawing.Size(169, 22)
        Me.btnDelete.StyleController = Me.LayoutControl1
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.TabStop = False
        Me.btnDelete.Text = "Delete [Ctrl+D]"
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.Location = New System.Drawing.Point(492, 325)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnCancel.Size = New System.Drawing.Size(140, 22)
        Me.btnCancel.StyleController = Me.LayoutControl1
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel [F9]"
        '
        'txtCrRmk
        '
        Me.txtCrRmk.EnterMoveNextControl = True
        Me.txtCrRmk.Location = New System.Drawing.Point(104, 202)
        Me.txtCrRmk.Name = "txtCrRmk"
        Me.txtCrRmk.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtCrRmk.Properties.Appearance.Options.UseFont = True
        Me.txtCrRmk.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtCrRmk.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtCrRmk.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtCrRmk.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtCrRmk.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtCrRmk.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtCrRmk.Properties.MaxLength = 500
        Me.txtCrRmk.Properties.NullText = " "
        Me.txtCrRmk.Size = New System.Drawing.Size(528, 24)
        Me.txtCrRmk.StyleController = Me.LayoutControl1
        Me.txtCrRmk.TabIndex = 13
        '
        'txtDrRemark
        '
        Me.txtDrRemark.EnterMoveNextControl = True
        Me.txtDrRemark.Location = New System.Drawing.Point(104, 174)
        Me.txtDrRemark.Name = "txtDrRemark"
        Me.txtDrRemark.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtDrRemark.Properties.Appearance.Options.UseFont = True
        Me.txtDrRemark.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtDrRemark.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtDrRemark.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtDrRemark.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtDrRemark.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtDrRemark.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtDrRemark.Properties.MaxLength = 500
        Me.txtDrRemark.Properties.NullText = " "
        Me.txtDrRemark.Size = New System.Drawing.Size(528, 24)
        Me.txtDrRemark.StyleController = Me.LayoutControl1
        Me.txtDrRemark.TabIndex = 12
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(319, 273)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnSave.Size = New System.Drawing.Size(117, 22)
        Me.btnSave.StyleController = Me.LayoutControl1
        Me.btnSave.TabIndex = 15
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'TXTAMT
        '
        Me.TXTAMT.EditValue = "0"
        Me.TXTAMT.EnterMoveNextControl = True
        Me.TXTAMT.Location = New System.Drawing.Point(476, 90)
        Me.TXTAMT.Name = "TXTAMT"
        Me.TXTAMT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXTAMT.Properties.Appearance.Options.UseFont = True
        Me.TXTAMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXTAMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXTAMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXTAMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXTAMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXTAMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXTAMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXTAMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXTAMT.Properties.DisplayFormat.FormatString = "0.000"
        Me.TXTAMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.[Numeric]
        Me.TXTAMT.Properties.EditFormat.FormatString = "0.000"
        Me.TXTAMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.[Numeric]
        Me.TXTAMT.Properties.Mask.BeepOnError = True
        Me.TXTAMT.Properties.Mask.EditMask = "f2"
        Me.TXTAMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXTAMT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXTAMT.Properties.NullText = "0"
        Me.TXTAMT.Size = New System.Drawing.Size(156, 24)
        Me.TXTAMT.StyleController = Me.LayoutControl1
        Me.TXTAMT.TabIndex = 11
        '
        'txtRefNo
        '
        Me.txtRefNo.EnterMoveNextControl = True
        Me.txtRefNo.Location = New System.Drawing.Point(476, 62)
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtRefNo.Properties.Appearance.Options.UseFont = True
        Me.txtRefNo.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtRefNo.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtRefNo.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtRefNo.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtRefNo.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtRefNo.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtRefNo.Properties.MaxLength = 15
        Me.txtRefNo.Size = New System.Drawing.Size(156, 24)
        Me.txtRefNo.StyleController = Me.LayoutControl1
        Me.txtRefNo.TabIndex = 10
        '
        'txtVoucher
        '
        Me.txtVoucher.EnterMoveNextControl = True
        Me.txtVoucher.Location = New System.Drawing.Point(104, 62)
        Me.txtVoucher.Name = "txtVoucher"
        Me.txtVoucher.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtVoucher.Properties.Appearance.Options.UseFont = True
        Me.txtVoucher.Properties.Appearance.Options.UseTextOptions = True
        Me.txtVoucher.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtVoucher.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtVoucher.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtVoucher.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtVoucher.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtVoucher.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtVoucher.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtVoucher.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.[Numeric]
        Me.txtVoucher.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.[Numeric]
        Me.txtVoucher.Properties.Mask.BeepOnError = True
        Me.txtVoucher.Properties.Mask.EditMask = "f0"
        Me.txtVoucher.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtVoucher.Size = New System.Drawing.Size(68, 24)
        Me.txtVoucher.StyleController = Me.LayoutControl1
        Me.txtVoucher.TabIndex = 7
        '
        'btnNext
        '
        Me.btnNext.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnNext.Appearance.Options.UseFont = True
        Me.btnNext.Location = New System.Drawing.Point(492, 299)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnNext.Size = New System.Drawing.Size(140, 22)
        Me.btnNext.StyleController = Me.LayoutControl1
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = "Next [Ctrl+PgUp]"
        '
        'txtDate
        '
        Me.txtDate.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtDate.Location = New System.Drawing.Point(274, 62)
        Me.txtDate.Mask = "00/00/0000"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(100, 24)
        Me.txtDate.TabIndex = 9
        Me.txtDate.Text = "10102020"
        Me.txtDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDate.ValidatingType = GetType(Date)
        '
        'btnPrevious
        '
        Me.btnPrevious.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnPrevious.Appearance.Options.UseFont = True
        Me.btnPrevious.Location = New System.Drawing.Point(319, 299)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnPrevious.Size = New System.Drawing.Size(169, 22)
        Me.btnPrevious.StyleController = Me.LayoutControl1
        Me.btnPrevious.TabIndex = 5
        Me.btnPrevious.Text = "Previous [Ctrl+PgDn]"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem9, Me.LayoutControlItem5, Me.LayoutControlItem11, Me.LayoutControlItem13, Me.lci_com, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem4, Me.LayoutControlItem17, Me.LayoutControlItem6, Me.LayoutControlItem16, Me.LayoutControlItem7, Me.LayoutControlItem10, Me.LayoutControlItem14, Me.EmptySpaceItem1, Me.LayoutControlItem12, Me.LayoutControlItem20, Me.LayoutControlItem21, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem15, Me.EmptySpaceItem2, Me.EmptySpaceItem3, Me.SimpleSeparator2})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(638, 353)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.txtVoucher
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(170, 28)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.Text = "Voucher No.:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.txtDrRemark
        Me.LayoutControlItem9.CustomizationFormText = "Debit Remark:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 168)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(630, 28)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.Text = "Debit Remark:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.txtDate
        Me.LayoutControlItem5.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem5.CustomizationFormText = "Date:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(170, 56)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(202, 24)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(202, 28)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.Text = "Date:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.btnCancel
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(486, 319)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(144, 26)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(144, 26)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(144, 26)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.btnDelete
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(313, 319)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(173, 26)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(173, 26)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(173, 26)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'lci_com
        '
        Me.lci_com.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lci_com.AppearanceItemCaption.Options.UseFont = True
        Me.lci_com.Control = Me.cmb_company
        Me.lci_com.CustomizationFormText = "Company:"
        Me.lci_com.Location = New System.Drawing.Point(0, 0)
        Me.lci_com.MinSize = New System.Drawing.Size(152, 28)
        Me.lci_com.Name = "lci_com"
        Me.lci_com.Size = New System.Drawing.Size(319, 28)
        Me.lci_com.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.lci_com.Text = "Company:"
        Me.lci_com.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.TXT_DEBITAC
        Me.LayoutControlItem18.CustomizationFormText = "Debit Account:"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 112)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(630, 28)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.Text = "Debit Account:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem19.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem19.Control = Me.TXT_CREDITAC
        Me.LayoutControlItem19.CustomizationFormText = "Credit Account:"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 140)
        Me.LayoutControlItem19.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(630, 28)
        Me.LayoutControlItem19.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem19.Text = "Credit Account:"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.CmbReportLayout
        Me.LayoutControlItem4.Location = New System.Drawing.Point(319, 0)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(311, 28)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.Text = "Report Layout:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.TXT_ON_AMT
        Me.LayoutControlItem17.CustomizationFormText = "On Amount:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(170, 84)
        Me.LayoutControlItem17.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(202, 28)
        Me.LayoutControlItem17.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem17.Text = "On Amount:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.txtRefNo
        Me.LayoutControlItem6.CustomizationFormText = "Ref. No.:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(372, 56)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(258, 28)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.Text = "Reference No.:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.TXT_PERCENATEG
        Me.LayoutControlItem16.CustomizationFormText = "%:"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(170, 28)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.Text = "Percentage:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.TXTAMT
        Me.LayoutControlItem7.CustomizationFormText = "Amount:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(372, 84)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(258, 28)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.Text = "Amount:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.txtCrRmk
        Me.LayoutControlItem10.CustomizationFormText = "Credit Remark:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 196)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(630, 28)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.Text = "Credit Remark:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(95, 17)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem14.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem14.Control = Me.cmbMenus
        Me.LayoutControlItem14.CustomizationFormText = "Menu:"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(152, 28)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(319, 28)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.Text = "Menu:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(95, 17)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(319, 28)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(311, 28)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.btnSave
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(313, 267)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(121, 26)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(121, 26)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(121, 26)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.Btn_Print
        Me.LayoutControlItem20.Location = New System.Drawing.Point(434, 267)
        Me.LayoutControlItem20.MaxSize = New System.Drawing.Size(101, 26)
        Me.LayoutControlItem20.MinSize = New System.Drawing.Size(101, 26)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(101, 26)
        Me.LayoutControlItem20.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.Btn_Preview
        Me.LayoutControlItem21.Location = New System.Drawing.Point(535, 267)
        Me.LayoutControlItem21.MaxSize = New System.Drawing.Size(95, 26)
        Me.LayoutControlItem21.MinSize = New System.Drawing.Size(95, 26)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(95, 26)
        Me.LayoutControlItem21.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.btnPrevious
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(313, 293)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(173, 26)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(173, 26)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(173, 26)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AllowHide = False
        Me.LayoutControlItem3.Control = Me.btnNext
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(486, 293)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(144, 26)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(144, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(144, 26)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextToControlDistance = 0
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem15.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem15.Control = Me.lblMsg
        Me.LayoutControlItem15.CustomizationFormText = "Account Status:"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 224)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(630, 21)
        Me.LayoutControlItem15.Text = "Account Status:"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(95, 17)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 267)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(313, 78)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 245)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(630, 21)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'SimpleSeparator2
        '
        Me.SimpleSeparator2.AllowHotTrack = False
        Me.SimpleSeparator2.CustomizationFormText = "SimpleSeparator2"
        Me.SimpleSeparator2.Location = New System.Drawing.Point(0, 266)
        Me.SimpleSeparator2.Name = "SimpleSeparator2"
        Me.SimpleSeparator2.Size = New System.Drawing.Size(630, 1)
        '
        'TabCtrl
        '
        Me.TabCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCtrl.Location = New System.Drawing.Point(0, 0)
        Me.TabCtrl.Name = "TabCtrl"
        Me.TabCtrl.SelectedTabPage = Me.TP_MAIN
        Me.TabCtrl.Size = New System.Drawing.Size(640, 378)
        Me.TabCtrl.TabIndex = 1
        Me.TabCtrl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_MAIN, Me.TP_PREVIEW})
        Me.TabCtrl.Transition.AllowTransition = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabCtrl.Transition.EasingMode = DevExpress.Data.Utils.EasingMode.EaseInOut
        '
        'TP_MAIN
        '
        Me.TP_MAIN.Controls.Add(Me.LayoutControl1)
        Me.TP_MAIN.Name = "TP_MAIN"
        Me.TP_MAIN.Size = New System.Drawing.Size(638, 353)
        Me.TP_MAIN.Text = "Main"
        '
        'TP_PREVIEW
        '
        Me.TP_PREVIEW.Controls.Add(Me.LayoutControl2)
        Me.TP_PREVIEW.Name = "TP_PREVIEW"
        Me.TP_PREVIEW.Size = New System.Drawing.Size(638, 353)
        Me.TP_PREVIEW.Text = "Preview"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.Btn_Back)
        Me.LayoutControl2.Controls.Add(Me.SASPREVIEW)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.Root
        Me.LayoutControl2.Size = New System.Drawing.Size(638, 353)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'Btn_Back
        '
        Me.Btn_Back.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Btn_Back.Appearance.Options.UseFont = True
        Me.Btn_Back.Location = New System.Drawing.Point(514, 319)
        Me.Btn_Back.Name = "Btn_Back"
        Me.Btn_Back.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.Btn_Back.Size = New System.Drawing.Size(112, 22)
        Me.Btn_Back.StyleController = Me.LayoutControl2
        Me.Btn_Back.TabIndex = 16
        Me.Btn_Back.Text = "Back [Esc]"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPREVIEW.Appearance.Options.UseFont = True
        Me.SASPREVIEW.Location = New System.Drawing.Point(12, 12)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(614, 303)
        Me.SASPREVIEW.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem8, Me.LayoutControlItem22, Me.EmptySpaceItem4})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(638, 353)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.SASPREVIEW
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(618, 307)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.Btn_Back
        Me.LayoutControlItem22.Location = New System.Drawing.Point(502, 307)
        Me.LayoutControlItem22.MaxSize = New System.Drawing.Size(116, 26)
        Me.LayoutControlItem22.MinSize = New System.Drawing.Size(116, 26)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(116, 26)
        Me.LayoutControlItem22.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(0, 307)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(502, 26)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'formOJournal
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 378)
        Me.Controls.Add(Me.TabCtrl)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("formOJournal.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "formOJournal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Online Journal"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CmbReportLayout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CREDITAC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DEBITAC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ON_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PERCENATEG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_company.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMenus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCrRmk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDrRemark.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTAMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVoucher.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lci_com, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCtrl.ResumeLayout(False)
        Me.TP_MAIN.ResumeLayout(False)
        Me.TP_PREVIEW.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
