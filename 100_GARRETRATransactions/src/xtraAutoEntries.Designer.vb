Partial Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraAutoEntries))
        Me.sControl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.TXT_ENTRY_CNT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRO_MSG = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CURENT_YEAR = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PRE_YEAR = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_FIX_AMT = New DevExpress.XtraEditors.CheckEdit()
        Me.rbSetAmount = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PROD_TOTAL = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PREYR_TOTAL = New DevExpress.XtraEditors.TextEdit()
        Me.txtRate = New DevExpress.XtraEditors.TextEdit()
        Me.txtQty = New DevExpress.XtraEditors.TextEdit()
        Me.txtPayRecBal = New DevExpress.XtraEditors.TextEdit()
        Me.txtPayRecAc = New DevExpress.XtraEditors.TextEdit()
        Me.pBarCtrl = New DevExpress.XtraEditors.ProgressBarControl()
        Me.chkSelAll = New DevExpress.XtraEditors.CheckEdit()
        Me.lbl_netAmt = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_totAmt = New DevExpress.XtraEditors.LabelControl()
        Me.flx_AddLess = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.rbDrCr = New DevExpress.XtraEditors.RadioGroup()
        Me.txtRemarks = New System.Windows.Forms.TextBox()
        Me.btnGenerate = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRefresh = New DevExpress.XtraEditors.SimpleButton()
        Me.flxEntry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmbMenuAc = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbPayRecMenu = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.flxAccount = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmbAcGrup = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtAmount = New DevExpress.XtraEditors.TextEdit()
        Me.cmbOmtDay = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtFrom = New System.Windows.Forms.MaskedTextBox()
        Me.cmbPerid = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtTo = New System.Windows.Forms.MaskedTextBox()
        Me.rbReverse = New DevExpress.XtraEditors.RadioGroup()
        Me.rbDayFilters = New DevExpress.XtraEditors.RadioGroup()
        Me.spinCustDay = New DevExpress.XtraEditors.SpinEdit()
        Me.lblMenuName = New DevExpress.XtraEditors.LabelControl()
        Me.cmbMenu = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_CMB_COMP_AC = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem38 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator2 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.LayoutControlItem39 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYOUT_NOENTRIES = New DevExpress.XtraLayout.LayoutControlItem()
        Me.imgListMenus = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.ImgLstGrd = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.sControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.TXT_ENTRY_CNT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRO_MSG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CURENT_YEAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRE_YEAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FIX_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSetAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PROD_TOTAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PREYR_TOTAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayRecBal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayRecAc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pBarCtrl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSelAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_AddLess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbDrCr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMenuAc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPayRecMenu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAcGrup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOmtDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPerid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbReverse.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbDayFilters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinCustDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMenu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CMB_COMP_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_NOENTRIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgListMenus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sControl
        '
        Me.sControl.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sControl.Appearance.Options.UseFont = True
        Me.sControl.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sControl.AppearanceDisabled.Options.UseFont = True
        Me.sControl.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sControl.AppearanceDropDown.Options.UseFont = True
        Me.sControl.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sControl.AppearanceDropDownHeader.Options.UseFont = True
        Me.sControl.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sControl.AppearanceFocused.ForeColor = System.Drawing.Color.Black
        Me.sControl.AppearanceFocused.Options.UseFont = True
        Me.sControl.AppearanceFocused.Options.UseForeColor = True
        Me.sControl.AppearanceReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.sControl.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sControl.AppearanceReadOnly.Options.UseBackColor = True
        Me.sControl.AppearanceReadOnly.Options.UseFont = True
        Me.sControl.LookAndFeel.SkinName = "Office 2010 Silver"
        Me.sControl.LookAndFeel.UseDefaultLookAndFeel = False
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "garretra.png")
        Me.imgList.Images.SetKeyName(1, "menus.png")
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(894, 410)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(102, 23)
        Me.btnClose.StyleController = Me.LayoutControl3
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "Close [F9]"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.TXT_ENTRY_CNT)
        Me.LayoutControl3.Controls.Add(Me.TXT_PRO_MSG)
        Me.LayoutControl3.Controls.Add(Me.TXT_CURENT_YEAR)
        Me.LayoutControl3.Controls.Add(Me.TXT_PRE_YEAR)
        Me.LayoutControl3.Controls.Add(Me.CHK_FIX_AMT)
        Me.LayoutControl3.Controls.Add(Me.rbSetAmount)
        Me.LayoutControl3.Controls.Add(Me.LabelControl1)
        Me.LayoutControl3.Controls.Add(Me.TXT_PROD_TOTAL)
        Me.LayoutControl3.Controls.Add(Me.TXT_PREYR_TOTAL)
        Me.LayoutControl3.Controls.Add(Me.txtRate)
        Me.LayoutControl3.Controls.Add(Me.txtQty)
        Me.LayoutControl3.Controls.Add(Me.txtPayRecBal)
        Me.LayoutControl3.Controls.Add(Me.txtPayRecAc)
        Me.LayoutControl3.Controls.Add(Me.pBarCtrl)
        Me.LayoutControl3.Controls.Add(Me.chkSelAll)
        Me.LayoutControl3.Controls.Add(Me.lbl_netAmt)
        Me.LayoutControl3.Controls.Add(Me.lbl_totAmt)
        Me.LayoutControl3.Controls.Add(Me.flx_AddLess)
        Me.LayoutControl3.Controls.Add(Me.rbDrCr)
        Me.LayoutControl3.Controls.Add(Me.txtRemarks)
        Me.LayoutControl3.Controls.Add(Me.btnGenerate)
        Me.LayoutControl3.Controls.Add(Me.btnRefresh)
        Me.LayoutControl3.Controls.Add(Me.flxEntry)
        Me.LayoutControl3.Controls.Add(Me.cmbMenuAc)
        Me.LayoutControl3.Controls.Add(Me.cmbPayRecMenu)
        Me.LayoutControl3.Controls.Add(Me.flxAccount)
        Me.LayoutControl3.Controls.Add(Me.cmbAcGrup)
        Me.LayoutControl3.Controls.Add(Me.txtAmount)
        Me.LayoutControl3.Controls.Add(Me.cmbOmtDay)
        Me.LayoutControl3.Controls.Add(Me.txtFrom)
        Me.LayoutControl3.Controls.Add(Me.cmbPerid)
        Me.LayoutControl3.Controls.Add(Me.txtTo)
        Me.LayoutControl3.Controls.Add(Me.rbReverse)
        Me.LayoutControl3.Controls.Add(Me.rbDayFilters)
        Me.LayoutControl3.Controls.Add(Me.spinCustDay)
        Me.LayoutControl3.Controls.Add(Me.lblMenuName)
        Me.LayoutControl3.Controls.Add(Me.btnClose)
        Me.LayoutControl3.Controls.Add(Me.cmbMenu)
        Me.LayoutControl3.Controls.Add(Me.btnSave)
        Me.LayoutControl3.Controls.Add(Me.CHK_CMB_COMP_AC)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(107, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(618, 221, 250, 350)
        Me.LayoutControl3.Root = Me.LayoutControlGroup3
        Me.LayoutControl3.Size = New System.Drawing.Size(1000, 437)
        Me.LayoutControl3.StyleController = Me.sControl
        Me.LayoutControl3.TabIndex = 4
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'TXT_ENTRY_CNT
        '
        Me.TXT_ENTRY_CNT.EditValue = "0"
        Me.TXT_ENTRY_CNT.EnterMoveNextControl = True
        Me.TXT_ENTRY_CNT.Location = New System.Drawing.Point(676, 83)
        Me.TXT_ENTRY_CNT.Name = "TXT_ENTRY_CNT"
        Me.TXT_ENTRY_CNT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ENTRY_CNT.Properties.Appearance.Options.UseFont = True
        Me.TXT_ENTRY_CNT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_ENTRY_CNT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_ENTRY_CNT.Properties.DisplayFormat.FormatString = "0"
        Me.TXT_ENTRY_CNT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TXT_ENTRY_CNT.Properties.EditFormat.FormatString = "0"
        Me.TXT_ENTRY_CNT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TXT_ENTRY_CNT.Properties.Mask.EditMask = "f0"
        Me.TXT_ENTRY_CNT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_ENTRY_CNT.Properties.NullText = "0.00"
        Me.TXT_ENTRY_CNT.Size = New System.Drawing.Size(154, 22)
        Me.TXT_ENTRY_CNT.StyleController = Me.LayoutControl3
        Me.TXT_ENTRY_CNT.TabIndex = 37
        '
        'TXT_PRO_MSG
        '
        Me.TXT_PRO_MSG.Enabled = False
        Me.TXT_PRO_MSG.EnterMoveNextControl = True
        Me.TXT_PRO_MSG.Location = New System.Drawing.Point(4, 393)
        Me.TXT_PRO_MSG.Name = "TXT_PRO_MSG"
        Me.TXT_PRO_MSG.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.TXT_PRO_MSG.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRO_MSG.Properties.Appearance.ForeColor = System.Drawing.Color.Red
        Me.TXT_PRO_MSG.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PRO_MSG.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRO_MSG.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PRO_MSG.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRO_MSG.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PRO_MSG.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TXT_PRO_MSG.Properties.ReadOnly = True
        Me.TXT_PRO_MSG.Size = New System.Drawing.Size(322, 20)
        Me.TXT_PRO_MSG.StyleController = Me.LayoutControl3
        Me.TXT_PRO_MSG.TabIndex = 43
        '
        'TXT_CURENT_YEAR
        '
        Me.TXT_CURENT_YEAR.EditValue = "Not available"
        Me.TXT_CURENT_YEAR.Location = New System.Drawing.Point(231, 217)
        Me.TXT_CURENT_YEAR.Name = "TXT_CURENT_YEAR"
        Me.TXT_CURENT_YEAR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CURENT_YEAR.Properties.Appearance.Options.UseFont = True
        Me.TXT_CURENT_YEAR.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CURENT_YEAR.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TXT_CURENT_YEAR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CURENT_YEAR.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CURENT_YEAR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CURENT_YEAR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CURENT_YEAR.Properties.ReadOnly = True
        Me.TXT_CURENT_YEAR.Size = New System.Drawing.Size(95, 22)
        Me.TXT_CURENT_YEAR.StyleController = Me.LayoutControl3
        Me.TXT_CURENT_YEAR.TabIndex = 42
        Me.TXT_CURENT_YEAR.TabStop = False
        '
        'TXT_PRE_YEAR
        '
        Me.TXT_PRE_YEAR.EditValue = "Not available"
        Me.TXT_PRE_YEAR.Location = New System.Drawing.Point(231, 191)
        Me.TXT_PRE_YEAR.Name = "TXT_PRE_YEAR"
        Me.TXT_PRE_YEAR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRE_YEAR.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRE_YEAR.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PRE_YEAR.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TXT_PRE_YEAR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRE_YEAR.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PRE_YEAR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRE_YEAR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PRE_YEAR.Properties.ReadOnly = True
        Me.TXT_PRE_YEAR.Size = New System.Drawing.Size(95, 22)
        Me.TXT_PRE_YEAR.StyleController = Me.LayoutControl3
        Me.TXT_PRE_YEAR.TabIndex = 41
        Me.TXT_PRE_YEAR.TabStop = False
        '
        'CHK_FIX_AMT
        '
        Me.CHK_FIX_AMT.Location = New System.Drawing.Point(834, 109)
        Me.CHK_FIX_AMT.Name = "CHK_FIX_AMT"
        Me.CHK_FIX_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_FIX_AMT.Properties.Appearance.Options.UseFont = True
        Me.CHK_FIX_AMT.Properties.Caption = "&Fixed Amount"
        Me.CHK_FIX_AMT.Size = New System.Drawing.Size(162, 21)
        Me.CHK_FIX_AMT.StyleController = Me.LayoutControl3
        Me.CHK_FIX_AMT.TabIndex = 40
        '
        'rbSetAmount
        '
        Me.rbSetAmount.EditValue = True
        Me.rbSetAmount.EnterMoveNextControl = True
        Me.rbSetAmount.Location = New System.Drawing.Point(4, 136)
        Me.rbSetAmount.Name = "rbSetAmount"
        Me.rbSetAmount.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbSetAmount.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSetAmount.Properties.Appearance.Options.UseBackColor = True
        Me.rbSetAmount.Properties.Appearance.Options.UseFont = True
        Me.rbSetAmount.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.rbSetAmount.Properties.Columns = 4
        Me.rbSetAmount.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Default"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "From &Master"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Man&ual")})
        Me.rbSetAmount.Size = New System.Drawing.Size(322, 25)
        Me.rbSetAmount.StyleController = Me.LayoutControl3
        Me.rbSetAmount.TabIndex = 5
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(4, 243)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(231, 13)
        Me.LabelControl1.StyleController = Me.LayoutControl3
        Me.LabelControl1.TabIndex = 39
        Me.LabelControl1.Text = "Add/Less Items (for Sale/Purchase only)"
        '
        'TXT_PROD_TOTAL
        '
        Me.TXT_PROD_TOTAL.EditValue = "0.00"
        Me.TXT_PROD_TOTAL.EnterMoveNextControl = True
        Me.TXT_PROD_TOTAL.Location = New System.Drawing.Point(105, 217)
        Me.TXT_PROD_TOTAL.Name = "TXT_PROD_TOTAL"
        Me.TXT_PROD_TOTAL.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PROD_TOTAL.Properties.Appearance.Options.UseFont = True
        Me.TXT_PROD_TOTAL.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PROD_TOTAL.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PROD_TOTAL.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_PROD_TOTAL.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TXT_PROD_TOTAL.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_PROD_TOTAL.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TXT_PROD_TOTAL.Properties.Mask.EditMask = "f"
        Me.TXT_PROD_TOTAL.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PROD_TOTAL.Properties.NullText = "0.00"
        Me.TXT_PROD_TOTAL.Properties.ReadOnly = True
        Me.TXT_PROD_TOTAL.Size = New System.Drawing.Size(122, 22)
        Me.TXT_PROD_TOTAL.StyleController = Me.LayoutControl3
        Me.TXT_PROD_TOTAL.TabIndex = 38
        Me.TXT_PROD_TOTAL.TabStop = False
        '
        'TXT_PREYR_TOTAL
        '
        Me.TXT_PREYR_TOTAL.EditValue = "0.00"
        Me.TXT_PREYR_TOTAL.EnterMoveNextControl = True
        Me.TXT_PREYR_TOTAL.Location = New System.Drawing.Point(105, 191)
        Me.TXT_PREYR_TOTAL.Name = "TXT_PREYR_TOTAL"
        Me.TXT_PREYR_TOTAL.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PREYR_TOTAL.Properties.Appearance.Options.UseFont = True
        Me.TXT_PREYR_TOTAL.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PREYR_TOTAL.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PREYR_TOTAL.Properties.DisplayFormat.FormatString = "0.00"
        Me.TXT_PREYR_TOTAL.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TXT_PREYR_TOTAL.Properties.EditFormat.FormatString = "0.00"
        Me.TXT_PREYR_TOTAL.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TXT_PREYR_TOTAL.Properties.Mask.EditMask = "f"
        Me.TXT_PREYR_TOTAL.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PREYR_TOTAL.Properties.NullText = "0.00"
        Me.TXT_PREYR_TOTAL.Properties.ReadOnly = True
        Me.TXT_PREYR_TOTAL.Size = New System.Drawing.Size(122, 22)
        Me.TXT_PREYR_TOTAL.StyleController = Me.LayoutControl3
        Me.TXT_PREYR_TOTAL.TabIndex = 37
        Me.TXT_PREYR_TOTAL.TabStop = False
        '
        'txtRate
        '
        Me.txtRate.EditValue = "0.000"
        Me.txtRate.EnterMoveNextControl = True
        Me.txtRate.Location = New System.Drawing.Point(619, 109)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRate.Properties.Appearance.Options.UseFont = True
        Me.txtRate.Properties.Appearance.Options.UseTextOptions = True
        Me.txtRate.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtRate.Properties.DisplayFormat.FormatString = "0.00"
        Me.txtRate.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.txtRate.Properties.EditFormat.FormatString = "0.00"
        Me.txtRate.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.txtRate.Properties.Mask.EditMask = "f3"
        Me.txtRate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtRate.Properties.NullText = "0.00"
        Me.txtRate.Size = New System.Drawing.Size(57, 22)
        Me.txtRate.StyleController = Me.LayoutControl3
        Me.txtRate.TabIndex = 36
        '
        'txtQty
        '
        Me.txtQty.EditValue = "0.00"
        Me.txtQty.EnterMoveNextControl = True
        Me.txtQty.Location = New System.Drawing.Point(523, 109)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQty.Properties.Appearance.Options.UseFont = True
        Me.txtQty.Properties.Appearance.Options.UseTextOptions = True
        Me.txtQty.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtQty.Properties.DisplayFormat.FormatString = "0.00"
        Me.txtQty.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.txtQty.Properties.EditFormat.FormatString = "0.00"
        Me.txtQty.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.txtQty.Properties.Mask.EditMask = "f"
        Me.txtQty.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtQty.Properties.NullText = "0.00"
        Me.txtQty.Size = New System.Drawing.Size(56, 22)
        Me.txtQty.StyleController = Me.LayoutControl3
        Me.txtQty.TabIndex = 35
        '
        'txtPayRecBal
        '
        Me.txtPayRecBal.EditValue = "0.00"
        Me.txtPayRecBal.EnterMoveNextControl = True
        Me.txtPayRecBal.Location = New System.Drawing.Point(897, 57)
        Me.txtPayRecBal.Name = "txtPayRecBal"
        Me.txtPayRecBal.Properties.AppearanceDisabled.Options.UseTextOptions = True
        Me.txtPayRecBal.Properties.AppearanceDisabled.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtPayRecBal.Properties.AppearanceDisabled.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.txtPayRecBal.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.txtPayRecBal.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtPayRecBal.Properties.AppearanceReadOnly.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.txtPayRecBal.Properties.ReadOnly = True
        Me.txtPayRecBal.Size = New System.Drawing.Size(99, 22)
        Me.txtPayRecBal.StyleController = Me.LayoutControl3
        Me.txtPayRecBal.TabIndex = 33
        Me.txtPayRecBal.TabStop = False
        '
        'txtPayRecAc
        '
        Me.txtPayRecAc.EnterMoveNextControl = True
        Me.txtPayRecAc.Location = New System.Drawing.Point(679, 57)
        Me.txtPayRecAc.Name = "txtPayRecAc"
        Me.txtPayRecAc.Properties.ReadOnly = True
        Me.txtPayRecAc.Size = New System.Drawing.Size(214, 22)
        Me.txtPayRecAc.StyleController = Me.LayoutControl3
        Me.txtPayRecAc.TabIndex = 32
        Me.txtPayRecAc.TabStop = False
        '
        'pBarCtrl
        '
        Me.pBarCtrl.Location = New System.Drawing.Point(4, 417)
        Me.pBarCtrl.Name = "pBarCtrl"
        Me.pBarCtrl.Properties.ShowTitle = True
        Me.pBarCtrl.Properties.Step = 1
        Me.pBarCtrl.Size = New System.Drawing.Size(322, 16)
        Me.pBarCtrl.StyleController = Me.LayoutControl3
        Me.pBarCtrl.TabIndex = 31
        Me.pBarCtrl.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        '
        'chkSelAll
        '
        Me.chkSelAll.EnterMoveNextControl = True
        Me.chkSelAll.Location = New System.Drawing.Point(679, 135)
        Me.chkSelAll.Name = "chkSelAll"
        Me.chkSelAll.Properties.Caption = "Select all Accoun&ts"
        Me.chkSelAll.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.chkSelAll.Size = New System.Drawing.Size(317, 21)
        Me.chkSelAll.StyleController = Me.LayoutControl3
        Me.chkSelAll.TabIndex = 29
        '
        'lbl_netAmt
        '
        Me.lbl_netAmt.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_netAmt.Location = New System.Drawing.Point(531, 390)
        Me.lbl_netAmt.Name = "lbl_netAmt"
        Me.lbl_netAmt.Size = New System.Drawing.Size(28, 16)
        Me.lbl_netAmt.StyleController = Me.LayoutControl3
        Me.lbl_netAmt.TabIndex = 28
        Me.lbl_netAmt.Text = "0.00"
        '
        'lbl_totAmt
        '
        Me.lbl_totAmt.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_totAmt.Location = New System.Drawing.Point(422, 390)
        Me.lbl_totAmt.Name = "lbl_totAmt"
        Me.lbl_totAmt.Size = New System.Drawing.Size(28, 16)
        Me.lbl_totAmt.StyleController = Me.LayoutControl3
        Me.lbl_totAmt.TabIndex = 27
        Me.lbl_totAmt.Text = "0.00"
        '
        'flx_AddLess
        '
        Me.flx_AddLess.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flx_AddLess.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_AddLess.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flx_AddLess.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_AddLess.ColumnInfo = "5,1,0,0,0,110,Columns:"
        Me.flx_AddLess.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_AddLess.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_AddLess.Location = New System.Drawing.Point(4, 260)
        Me.flx_AddLess.Name = "flx_AddLess"
        Me.flx_AddLess.Rows.DefaultSize = 22
        Me.flx_AddLess.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_AddLess.ShowCellLabels = True
        Me.flx_AddLess.ShowCursor = True
        Me.flx_AddLess.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_AddLess.Size = New System.Drawing.Size(322, 129)
        Me.flx_AddLess.StyleInfo = resources.GetString("flx_AddLess.StyleInfo")
        Me.flx_AddLess.TabIndex = 26
        Me.flx_AddLess.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'rbDrCr
        '
        Me.rbDrCr.EditValue = True
        Me.rbDrCr.EnterMoveNextControl = True
        Me.rbDrCr.Location = New System.Drawing.Point(832, 28)
        Me.rbDrCr.Name = "rbDrCr"
        Me.rbDrCr.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbDrCr.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDrCr.Properties.Appearance.Options.UseBackColor = True
        Me.rbDrCr.Properties.Appearance.Options.UseFont = True
        Me.rbDrCr.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.rbDrCr.Properties.Columns = 3
        Me.rbDrCr.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.rbDrCr.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Debit"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Credit")})
        Me.rbDrCr.Size = New System.Drawing.Size(164, 25)
        Me.rbDrCr.StyleController = Me.LayoutControl3
        Me.rbDrCr.TabIndex = 25
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(425, 161)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(571, 20)
        Me.txtRemarks.TabIndex = 24
        '
        'btnGenerate
        '
        Me.btnGenerate.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerate.Appearance.Options.UseFont = True
        Me.btnGenerate.Location = New System.Drawing.Point(654, 410)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(121, 23)
        Me.btnGenerate.StyleController = Me.LayoutControl3
        Me.btnGenerate.TabIndex = 23
        Me.btnGenerate.Text = "Generate [Ctrl+F8]"
        '
        'btnRefresh
        '
        Me.btnRefresh.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.Appearance.Options.UseFont = True
        Me.btnRefresh.Location = New System.Drawing.Point(511, 410)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(139, 23)
        Me.btnRefresh.StyleController = Me.LayoutControl3
        Me.btnRefresh.TabIndex = 22
        Me.btnRefresh.Text = "Refresh [F5]"
        '
        'flxEntry
        '
        Me.flxEntry.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flxEntry.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxEntry.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flxEntry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxEntry.ColumnInfo = "5,1,0,0,0,110,Columns:"
        Me.flxEntry.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxEntry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxEntry.Location = New System.Drawing.Point(332, 307)
        Me.flxEntry.Name = "flxEntry"
        Me.flxEntry.Rows.DefaultSize = 22
        Me.flxEntry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxEntry.ShowCellLabels = True
        Me.flxEntry.ShowCursor = True
        Me.flxEntry.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flxEntry.Size = New System.Drawing.Size(664, 79)
        Me.flxEntry.StyleInfo = resources.GetString("flxEntry.StyleInfo")
        Me.flxEntry.TabIndex = 21
        Me.flxEntry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'cmbMenuAc
        '
        Me.cmbMenuAc.EnterMoveNextControl = True
        Me.cmbMenuAc.Location = New System.Drawing.Point(425, 29)
        Me.cmbMenuAc.Name = "cmbMenuAc"
        Me.cmbMenuAc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMenuAc.Properties.HideSelection = False
        Me.cmbMenuAc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbMenuAc.Size = New System.Drawing.Size(403, 22)
        Me.cmbMenuAc.StyleController = Me.LayoutControl3
        Me.cmbMenuAc.TabIndex = 20
        '
        'cmbPayRecMenu
        '
        Me.cmbPayRecMenu.EnterMoveNextControl = True
        Me.cmbPayRecMenu.Location = New System.Drawing.Point(425, 57)
        Me.cmbPayRecMenu.Name = "cmbPayRecMenu"
        Me.cmbPayRecMenu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbPayRecMenu.Properties.HideSelection = False
        Me.cmbPayRecMenu.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbPayRecMenu.Size = New System.Drawing.Size(250, 22)
        Me.cmbPayRecMenu.StyleController = Me.LayoutControl3
        Me.cmbPayRecMenu.TabIndex = 19
        '
        'flxAccount
        '
        Me.flxAccount.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flxAccount.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxAccount.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flxAccount.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxAccount.ColumnInfo = "5,1,0,0,0,110,Columns:"
        Me.flxAccount.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxAccount.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxAccount.Location = New System.Drawing.Point(332, 185)
        Me.flxAccount.Name = "flxAccount"
        Me.flxAccount.Rows.DefaultSize = 22
        Me.flxAccount.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxAccount.ShowCellLabels = True
        Me.flxAccount.ShowCursor = True
        Me.flxAccount.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flxAccount.Size = New System.Drawing.Size(664, 118)
        Me.flxAccount.StyleInfo = resources.GetString("flxAccount.StyleInfo")
        Me.flxAccount.TabIndex = 5
        Me.flxAccount.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'cmbAcGrup
        '
        Me.cmbAcGrup.EnterMoveNextControl = True
        Me.cmbAcGrup.Location = New System.Drawing.Point(425, 135)
        Me.cmbAcGrup.Name = "cmbAcGrup"
        Me.cmbAcGrup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAcGrup.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbAcGrup.Size = New System.Drawing.Size(250, 22)
        Me.cmbAcGrup.StyleController = Me.LayoutControl3
        Me.cmbAcGrup.TabIndex = 8
        '
        'txtAmount
        '
        Me.txtAmount.EditValue = "0.00"
        Me.txtAmount.EnterMoveNextControl = True
        Me.txtAmount.Location = New System.Drawing.Point(737, 109)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmount.Properties.Appearance.Options.UseFont = True
        Me.txtAmount.Properties.Appearance.Options.UseTextOptions = True
        Me.txtAmount.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtAmount.Properties.DisplayFormat.FormatString = "0.00"
        Me.txtAmount.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.txtAmount.Properties.EditFormat.FormatString = "0.00"
        Me.txtAmount.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.txtAmount.Properties.Mask.EditMask = "f"
        Me.txtAmount.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtAmount.Properties.NullText = "0.00"
        Me.txtAmount.Size = New System.Drawing.Size(93, 22)
        Me.txtAmount.StyleController = Me.LayoutControl3
        Me.txtAmount.TabIndex = 18
        '
        'cmbOmtDay
        '
        Me.cmbOmtDay.EnterMoveNextControl = True
        Me.cmbOmtDay.Location = New System.Drawing.Point(894, 83)
        Me.cmbOmtDay.Name = "cmbOmtDay"
        Me.cmbOmtDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOmtDay.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbOmtDay.Size = New System.Drawing.Size(102, 22)
        Me.cmbOmtDay.StyleController = Me.LayoutControl3
        Me.cmbOmtDay.TabIndex = 6
        '
        'txtFrom
        '
        Me.txtFrom.BeepOnError = True
        Me.txtFrom.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtFrom.Location = New System.Drawing.Point(97, 54)
        Me.txtFrom.Mask = "00/00/0000"
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(100, 20)
        Me.txtFrom.TabIndex = 6
        Me.txtFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtFrom.ValidatingType = GetType(Date)
        '
        'cmbPerid
        '
        Me.cmbPerid.EnterMoveNextControl = True
        Me.cmbPerid.Location = New System.Drawing.Point(425, 83)
        Me.cmbPerid.Name = "cmbPerid"
        Me.cmbPerid.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbPerid.Properties.HideSelection = False
        Me.cmbPerid.Properties.Items.AddRange(New Object() {"Daily", "Weekly", "15 Days", "Monthly", "In 2 Months", "Quarterly", "Limited Entries"})
        Me.cmbPerid.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbPerid.Size = New System.Drawing.Size(154, 22)
        Me.cmbPerid.StyleController = Me.LayoutControl3
        Me.cmbPerid.TabIndex = 5
        '
        'txtTo
        '
        Me.txtTo.BeepOnError = True
        Me.txtTo.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtTo.Location = New System.Drawing.Point(226, 54)
        Me.txtTo.Mask = "00/00/0000"
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(100, 20)
        Me.txtTo.TabIndex = 7
        Me.txtTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTo.ValidatingType = GetType(Date)
        '
        'rbReverse
        '
        Me.rbReverse.EditValue = True
        Me.rbReverse.EnterMoveNextControl = True
        Me.rbReverse.Location = New System.Drawing.Point(4, 78)
        Me.rbReverse.Name = "rbReverse"
        Me.rbReverse.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbReverse.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbReverse.Properties.Appearance.Options.UseBackColor = True
        Me.rbReverse.Properties.Appearance.Options.UseFont = True
        Me.rbReverse.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.rbReverse.Properties.Columns = 3
        Me.rbReverse.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.rbReverse.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "None"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "With &Payment"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "With &Receipt")})
        Me.rbReverse.Size = New System.Drawing.Size(322, 25)
        Me.rbReverse.StyleController = Me.LayoutControl3
        Me.rbReverse.TabIndex = 3
        '
        'rbDayFilters
        '
        Me.rbDayFilters.EditValue = True
        Me.rbDayFilters.EnterMoveNextControl = True
        Me.rbDayFilters.Location = New System.Drawing.Point(4, 107)
        Me.rbDayFilters.Name = "rbDayFilters"
        Me.rbDayFilters.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbDayFilters.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDayFilters.Properties.Appearance.Options.UseBackColor = True
        Me.rbDayFilters.Properties.Appearance.Options.UseFont = True
        Me.rbDayFilters.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.rbDayFilters.Properties.Columns = 3
        Me.rbDayFilters.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Firs&t Day"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Last D&ay"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Cu&stom")})
        Me.rbDayFilters.Size = New System.Drawing.Size(322, 25)
        Me.rbDayFilters.StyleController = Me.LayoutControl3
        Me.rbDayFilters.TabIndex = 3
        '
        'spinCustDay
        '
        Me.spinCustDay.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spinCustDay.EnterMoveNextControl = True
        Me.spinCustDay.Location = New System.Drawing.Point(425, 109)
        Me.spinCustDay.Name = "spinCustDay"
        Me.spinCustDay.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spinCustDay.Properties.Appearance.Options.UseFont = True
        Me.spinCustDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spinCustDay.Properties.Mask.EditMask = "n0"
        Me.spinCustDay.Properties.MaxValue = New Decimal(New Integer() {28, 0, 0, 0})
        Me.spinCustDay.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spinCustDay.Properties.NullText = "1"
        Me.spinCustDay.Size = New System.Drawing.Size(61, 22)
        Me.spinCustDay.StyleController = Me.LayoutControl3
        Me.spinCustDay.TabIndex = 7
        '
        'lblMenuName
        '
        Me.lblMenuName.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMenuName.Location = New System.Drawing.Point(461, 4)
        Me.lblMenuName.Name = "lblMenuName"
        Me.lblMenuName.Size = New System.Drawing.Size(77, 18)
        Me.lblMenuName.StyleController = Me.LayoutControl3
        Me.lblMenuName.TabIndex = 17
        Me.lblMenuName.Text = "Purchases"
        '
        'cmbMenu
        '
        Me.cmbMenu.EnterMoveNextControl = True
        Me.cmbMenu.Location = New System.Drawing.Point(97, 28)
        Me.cmbMenu.Name = "cmbMenu"
        Me.cmbMenu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMenu.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbMenu.Size = New System.Drawing.Size(229, 22)
        Me.cmbMenu.StyleController = Me.LayoutControl3
        Me.cmbMenu.TabIndex = 14
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(779, 410)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(111, 23)
        Me.btnSave.StyleController = Me.LayoutControl3
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'CHK_CMB_COMP_AC
        '
        Me.CHK_CMB_COMP_AC.Location = New System.Drawing.Point(105, 165)
        Me.CHK_CMB_COMP_AC.Name = "CHK_CMB_COMP_AC"
        Me.CHK_CMB_COMP_AC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CHK_CMB_COMP_AC.Properties.HideSelection = False
        Me.CHK_CMB_COMP_AC.Size = New System.Drawing.Size(221, 22)
        Me.CHK_CMB_COMP_AC.StyleController = Me.LayoutControl3
        Me.CHK_CMB_COMP_AC.TabIndex = 37
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem19, Me.LayoutControlItem6, Me.LayoutControlItem4, Me.LayoutControlItem9, Me.LayoutControlItem7, Me.LayoutControlItem26, Me.LayoutControlItem30, Me.LayoutControlItem1, Me.LayoutControlItem10, Me.LayoutControlItem8, Me.LayoutControlItem20, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.LayoutControlItem14, Me.LayoutControlItem13, Me.LayoutControlItem22, Me.LayoutControlItem23, Me.LayoutControlItem32, Me.LayoutControlItem33, Me.LayoutControlItem21, Me.LayoutControlItem34, Me.LayoutControlItem18, Me.LayoutControlItem3, Me.LayoutControlItem27, Me.LayoutControlItem28, Me.LayoutControlItem5, Me.LayoutControlItem24, Me.LayoutControlItem25, Me.LayoutControlItem36, Me.LayoutControlItem37, Me.LayoutControlItem17, Me.LayoutControlItem29, Me.LayoutControlItem35, Me.LayoutControlItem15, Me.LayoutControlItem31, Me.LayoutControlItem38, Me.EmptySpaceItem1, Me.LayoutControlItem2, Me.LayoutControlItem16, Me.SimpleSeparator1, Me.SimpleSeparator2, Me.LayoutControlItem39, Me.LAYOUT_NOENTRIES})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "Root"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1000, 437)
        Me.LayoutControlGroup3.Text = "Root"
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem19.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem19.Control = Me.cmbMenu
        Me.LayoutControlItem19.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem19.CustomizationFormText = "Menu:"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(326, 26)
        Me.LayoutControlItem19.Text = "Menu:"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(90, 16)
        Me.LayoutControlItem19.TrimClientAreaToControl = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.rbDayFilters
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 103)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(0, 29)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(54, 29)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(326, 29)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.Text = "Day Selection:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextToControlDistance = 0
        Me.LayoutControlItem6.TextVisible = False
        Me.LayoutControlItem6.TrimClientAreaToControl = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.spinCustDay
        Me.LayoutControlItem4.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem4.CustomizationFormText = "Custom Day:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(328, 105)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(158, 26)
        Me.LayoutControlItem4.Text = "Custom Day:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(90, 16)
        Me.LayoutControlItem4.TrimClientAreaToControl = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.cmbMenuAc
        Me.LayoutControlItem9.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem9.CustomizationFormText = "Book Account:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(328, 24)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(500, 29)
        Me.LayoutControlItem9.Text = "Menu Account:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(90, 16)
        Me.LayoutControlItem9.TrimClientAreaToControl = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.rbReverse
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 74)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(0, 29)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(54, 29)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(326, 29)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.Text = "Reverse Entry:"
        Me.LayoutControlItem7.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextToControlDistance = 0
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem26.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem26.Control = Me.cmbPerid
        Me.LayoutControlItem26.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem26.CustomizationFormText = "Period:"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(328, 79)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(251, 26)
        Me.LayoutControlItem26.Text = "Period:"
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(90, 16)
        Me.LayoutControlItem26.TrimClientAreaToControl = False
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem30.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem30.Control = Me.cmbOmtDay
        Me.LayoutControlItem30.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem30.CustomizationFormText = "Skip Day:"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(830, 79)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(166, 26)
        Me.LayoutControlItem30.Text = "Skip Day:"
        Me.LayoutControlItem30.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(54, 16)
        Me.LayoutControlItem30.TextToControlDistance = 6
        Me.LayoutControlItem30.TrimClientAreaToControl = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.txtAmount
        Me.LayoutControlItem1.CustomizationFormText = "Amount:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(676, 105)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(154, 26)
        Me.LayoutControlItem1.Text = "Amount:"
        Me.LayoutControlItem1.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(49, 16)
        Me.LayoutControlItem1.TextToControlDistance = 8
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.flxEntry
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(328, 303)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(668, 83)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.Text = "LayoutControlItem10"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextToControlDistance = 0
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.lbl_totAmt
        Me.LayoutControlItem8.CustomizationFormText = "Total Amount:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(328, 386)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(122, 20)
        Me.LayoutControlItem8.Text = "Gross (Total):"
        Me.LayoutControlItem8.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(80, 16)
        Me.LayoutControlItem8.TextToControlDistance = 10
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem20.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem20.Control = Me.lbl_netAmt
        Me.LayoutControlItem20.CustomizationFormText = "Net (Total):"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(450, 386)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(546, 20)
        Me.LayoutControlItem20.Text = "Net (Total):"
        Me.LayoutControlItem20.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(67, 16)
        Me.LayoutControlItem20.TextToControlDistance = 10
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.btnRefresh
        Me.LayoutControlItem11.CustomizationFormText = "Refresh [F5]"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(507, 406)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(143, 27)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(143, 27)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(143, 27)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.Text = "Refresh [F5]"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextToControlDistance = 0
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.btnGenerate
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(650, 406)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.Text = "LayoutControlItem12"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextToControlDistance = 0
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.btnSave
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(775, 406)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(115, 27)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(115, 27)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(115, 27)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.Text = "LayoutControlItem14"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextToControlDistance = 0
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.btnClose
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(890, 406)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(106, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(106, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(106, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.Text = "LayoutControlItem13"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextToControlDistance = 0
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.pBarCtrl
        Me.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 413)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(326, 20)
        Me.LayoutControlItem22.Text = "LayoutControlItem22"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextToControlDistance = 0
        Me.LayoutControlItem22.TextVisible = False
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.lblMenuName
        Me.LayoutControlItem23.ControlAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.LayoutControlItem23.CustomizationFormText = "LayoutControlItem23"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(996, 22)
        Me.LayoutControlItem23.Text = "LayoutControlItem23"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextToControlDistance = 0
        Me.LayoutControlItem23.TextVisible = False
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem32.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem32.Control = Me.txtQty
        Me.LayoutControlItem32.CustomizationFormText = "Qty.:"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(486, 105)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(93, 26)
        Me.LayoutControlItem32.Text = "Qty.:"
        Me.LayoutControlItem32.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(28, 16)
        Me.LayoutControlItem32.TextToControlDistance = 5
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem33.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem33.Control = Me.txtRate
        Me.LayoutControlItem33.CustomizationFormText = "Rate:"
        Me.LayoutControlItem33.Location = New System.Drawing.Point(579, 105)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(97, 26)
        Me.LayoutControlItem33.Text = "Rate:"
        Me.LayoutControlItem33.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(31, 16)
        Me.LayoutControlItem33.TextToControlDistance = 5
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem21.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem21.Control = Me.CHK_CMB_COMP_AC
        Me.LayoutControlItem21.CustomizationFormText = "Comparing A/C.:"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 161)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(326, 26)
        Me.LayoutControlItem21.Text = "Comparing A/C.:"
        Me.LayoutControlItem21.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(96, 16)
        Me.LayoutControlItem21.TextToControlDistance = 5
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem34.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem34.Control = Me.TXT_PREYR_TOTAL
        Me.LayoutControlItem34.CustomizationFormText = "P.Y Total:"
        Me.LayoutControlItem34.Location = New System.Drawing.Point(0, 187)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(227, 26)
        Me.LayoutControlItem34.Text = "P. Year Total:"
        Me.LayoutControlItem34.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(81, 14)
        Me.LayoutControlItem34.TextToControlDistance = 20
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.flx_AddLess
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 256)
        Me.LayoutControlItem18.MaxSize = New System.Drawing.Size(326, 0)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(326, 24)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(326, 133)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.Text = "LayoutControlItem18"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextToControlDistance = 0
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.flxAccount
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(328, 181)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(0, 122)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(104, 122)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(668, 122)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.Text = "LayoutControlItem3"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextToControlDistance = 0
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem27.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem27.Control = Me.txtFrom
        Me.LayoutControlItem27.CustomizationFormText = "From Date:"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 50)
        Me.LayoutControlItem27.MaxSize = New System.Drawing.Size(0, 24)
        Me.LayoutControlItem27.MinSize = New System.Drawing.Size(197, 24)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(197, 24)
        Me.LayoutControlItem27.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem27.Text = "From:"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(90, 16)
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem28.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem28.Control = Me.txtTo
        Me.LayoutControlItem28.CustomizationFormText = "To Date:"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(197, 50)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(129, 24)
        Me.LayoutControlItem28.Text = "To:"
        Me.LayoutControlItem28.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(20, 16)
        Me.LayoutControlItem28.TextToControlDistance = 5
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.cmbPayRecMenu
        Me.LayoutControlItem5.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(328, 53)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(347, 26)
        Me.LayoutControlItem5.Text = "Pay/Rec. Menu:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(90, 16)
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.txtPayRecAc
        Me.LayoutControlItem24.CustomizationFormText = "LayoutControlItem24"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(675, 53)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(218, 26)
        Me.LayoutControlItem24.Text = "LayoutControlItem24"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextToControlDistance = 0
        Me.LayoutControlItem24.TextVisible = False
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.txtPayRecBal
        Me.LayoutControlItem25.CustomizationFormText = "LayoutControlItem25"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(893, 53)
        Me.LayoutControlItem25.MinSize = New System.Drawing.Size(54, 26)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(103, 26)
        Me.LayoutControlItem25.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem25.Text = "LayoutControlItem25"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextToControlDistance = 0
        Me.LayoutControlItem25.TextVisible = False
        '
        'LayoutControlItem36
        '
        Me.LayoutControlItem36.Control = Me.LabelControl1
        Me.LayoutControlItem36.CustomizationFormText = "LayoutControlItem36"
        Me.LayoutControlItem36.Location = New System.Drawing.Point(0, 239)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(326, 17)
        Me.LayoutControlItem36.Text = "LayoutControlItem36"
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem36.TextToControlDistance = 0
        Me.LayoutControlItem36.TextVisible = False
        '
        'LayoutControlItem37
        '
        Me.LayoutControlItem37.Control = Me.rbSetAmount
        Me.LayoutControlItem37.CustomizationFormText = "LayoutControlItem37"
        Me.LayoutControlItem37.Location = New System.Drawing.Point(0, 132)
        Me.LayoutControlItem37.MaxSize = New System.Drawing.Size(0, 29)
        Me.LayoutControlItem37.MinSize = New System.Drawing.Size(54, 29)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(326, 29)
        Me.LayoutControlItem37.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem37.Text = "LayoutControlItem37"
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem37.TextToControlDistance = 0
        Me.LayoutControlItem37.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.rbDrCr
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(828, 24)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(168, 29)
        Me.LayoutControlItem17.Text = "LayoutControlItem17"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextToControlDistance = 0
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.Control = Me.CHK_FIX_AMT
        Me.LayoutControlItem29.CustomizationFormText = "LayoutControlItem29"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(830, 105)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(166, 26)
        Me.LayoutControlItem29.Text = "LayoutControlItem29"
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextToControlDistance = 0
        Me.LayoutControlItem29.TextVisible = False
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem35.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem35.Control = Me.TXT_PROD_TOTAL
        Me.LayoutControlItem35.CustomizationFormText = "Period Total:"
        Me.LayoutControlItem35.Location = New System.Drawing.Point(0, 213)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(227, 26)
        Me.LayoutControlItem35.Text = "Period Total:"
        Me.LayoutControlItem35.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(78, 14)
        Me.LayoutControlItem35.TextToControlDistance = 23
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.chkSelAll
        Me.LayoutControlItem15.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(675, 131)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(134, 25)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(321, 26)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.Text = "LayoutControlItem15"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextToControlDistance = 0
        Me.LayoutControlItem15.TextVisible = False
        Me.LayoutControlItem15.TrimClientAreaToControl = False
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.Control = Me.TXT_PRE_YEAR
        Me.LayoutControlItem31.CustomizationFormText = "LayoutControlItem31"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(227, 187)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(99, 26)
        Me.LayoutControlItem31.Text = "LayoutControlItem31"
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem31.TextToControlDistance = 0
        Me.LayoutControlItem31.TextVisible = False
        '
        'LayoutControlItem38
        '
        Me.LayoutControlItem38.Control = Me.TXT_CURENT_YEAR
        Me.LayoutControlItem38.CustomizationFormText = "LayoutControlItem38"
        Me.LayoutControlItem38.Location = New System.Drawing.Point(227, 213)
        Me.LayoutControlItem38.Name = "LayoutControlItem38"
        Me.LayoutControlItem38.Size = New System.Drawing.Size(99, 26)
        Me.LayoutControlItem38.Text = "LayoutControlItem38"
        Me.LayoutControlItem38.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem38.TextToControlDistance = 0
        Me.LayoutControlItem38.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(328, 406)
        Me.EmptySpaceItem1.MinSize = New System.Drawing.Size(104, 24)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(179, 27)
        Me.EmptySpaceItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.cmbAcGrup
        Me.LayoutControlItem2.CustomizationFormText = "Account Group:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(328, 131)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(347, 26)
        Me.LayoutControlItem2.Text = "Account Group:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(90, 16)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.txtRemarks
        Me.LayoutControlItem16.CustomizationFormText = "Remarks [Use , to split items to shuffle]"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(328, 157)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(668, 24)
        Me.LayoutControlItem16.Text = "Remarks:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(90, 16)
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.CustomizationFormText = "SimpleSeparator1"
        Me.SimpleSeparator1.Location = New System.Drawing.Point(326, 24)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(2, 409)
        Me.SimpleSeparator1.Text = "SimpleSeparator1"
        '
        'SimpleSeparator2
        '
        Me.SimpleSeparator2.AllowHotTrack = False
        Me.SimpleSeparator2.CustomizationFormText = "SimpleSeparator2"
        Me.SimpleSeparator2.Location = New System.Drawing.Point(0, 22)
        Me.SimpleSeparator2.Name = "SimpleSeparator2"
        Me.SimpleSeparator2.Size = New System.Drawing.Size(996, 2)
        Me.SimpleSeparator2.Text = "SimpleSeparator2"
        '
        'LayoutControlItem39
        '
        Me.LayoutControlItem39.Control = Me.TXT_PRO_MSG
        Me.LayoutControlItem39.CustomizationFormText = "LayoutControlItem39"
        Me.LayoutControlItem39.Location = New System.Drawing.Point(0, 389)
        Me.LayoutControlItem39.Name = "LayoutControlItem39"
        Me.LayoutControlItem39.Size = New System.Drawing.Size(326, 24)
        Me.LayoutControlItem39.Text = "LayoutControlItem39"
        Me.LayoutControlItem39.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem39.TextToControlDistance = 0
        Me.LayoutControlItem39.TextVisible = False
        '
        'LAYOUT_NOENTRIES
        '
        Me.LAYOUT_NOENTRIES.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LAYOUT_NOENTRIES.AppearanceItemCaption.Options.UseFont = True
        Me.LAYOUT_NOENTRIES.Control = Me.TXT_ENTRY_CNT
        Me.LAYOUT_NOENTRIES.CustomizationFormText = "No. of Entries:"
        Me.LAYOUT_NOENTRIES.Location = New System.Drawing.Point(579, 79)
        Me.LAYOUT_NOENTRIES.Name = "LAYOUT_NOENTRIES"
        Me.LAYOUT_NOENTRIES.Size = New System.Drawing.Size(251, 26)
        Me.LAYOUT_NOENTRIES.Text = "No. of Entries:"
        Me.LAYOUT_NOENTRIES.TextSize = New System.Drawing.Size(90, 16)
        '
        'imgListMenus
        '
        Me.imgListMenus.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgListMenus.Appearance.Options.UseFont = True
        Me.imgListMenus.Appearance.Options.UseTextOptions = True
        Me.imgListMenus.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.imgListMenus.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.imgListMenus.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgListMenus.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.imgListMenus.ImageList = Me.imgList
        Me.imgListMenus.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageListBoxItem() {New DevExpress.XtraEditors.Controls.ImageListBoxItem("Purchases", 1), New DevExpress.XtraEditors.Controls.ImageListBoxItem("Sales", 1), New DevExpress.XtraEditors.Controls.ImageListBoxItem("Receipts", 1), New DevExpress.XtraEditors.Controls.ImageListBoxItem("Payments", 1), New DevExpress.XtraEditors.Controls.ImageListBoxItem("Journals", 1)})
        Me.imgListMenus.Location = New System.Drawing.Point(0, 0)
        Me.imgListMenus.Name = "imgListMenus"
        Me.imgListMenus.Size = New System.Drawing.Size(107, 437)
        Me.imgListMenus.TabIndex = 2
        '
        'ImgLstGrd
        '
        Me.ImgLstGrd.ImageStream = CType(resources.GetObject("ImgLstGrd.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgLstGrd.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgLstGrd.Images.SetKeyName(0, "001_01.png")
        Me.ImgLstGrd.Images.SetKeyName(1, "001_02.png")
        Me.ImgLstGrd.Images.SetKeyName(2, "001_09.png")
        '
        'xtraAutoEntries
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1107, 437)
        Me.Controls.Add(Me.LayoutControl3)
        Me.Controls.Add(Me.imgListMenus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.LookAndFeel.SkinName = "Office 2010 Silver"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraAutoEntries"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "multijnal"
        CType(Me.sControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.TXT_ENTRY_CNT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRO_MSG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CURENT_YEAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRE_YEAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FIX_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSetAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PROD_TOTAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PREYR_TOTAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayRecBal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayRecAc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pBarCtrl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSelAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_AddLess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbDrCr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxEntry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMenuAc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPayRecMenu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAcGrup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOmtDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPerid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbReverse.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbDayFilters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinCustDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMenu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CMB_COMP_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_NOENTRIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgListMenus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
