Partial Class xtraPurchdetails
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraPurchdetails))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.TXT_BROKER = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_MOVE = New DevExpress.XtraEditors.CheckEdit()
        Me.FLXADDLESS = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnPrevious = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNew = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.TXT_SDAYS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DHARA = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_NET_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.txtRemarks = New DevExpress.XtraEditors.TextEdit()
        Me.txtDest = New DevExpress.XtraEditors.TextEdit()
        Me.cmbItems = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtCases = New DevExpress.XtraEditors.TextEdit()
        Me.cmbTransp = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtLRDt = New C1.Win.C1Input.C1DateEdit()
        Me.txtLRNo = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.flxTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flxEntry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_ORDER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BIL_DT = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_BILNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_VHNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SLIPNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CUSTOMER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_SUPPLIER = New DevExpress.XtraEditors.TextEdit()
        Me.CMBTerms = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LAYOUT_ITM_SUPP = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layCtrlItm_Vhno = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.loItemSlip = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.TXT_BROKER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MOVE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLXADDLESS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.TXT_SDAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DHARA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_NET_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCases.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTransp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLRDt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLRNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ORDER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BIL_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BILNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SLIPNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBTerms.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_ITM_SUPP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layCtrlItm_Vhno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.loItemSlip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.GroupControl1)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1030, 480)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LayoutControl2)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(1022, 472)
        Me.GroupControl1.TabIndex = 4
        Me.GroupControl1.Text = "GroupControl1"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.TXT_BROKER)
        Me.LayoutControl2.Controls.Add(Me.BTN_PRINT)
        Me.LayoutControl2.Controls.Add(Me.CHK_MOVE)
        Me.LayoutControl2.Controls.Add(Me.FLXADDLESS)
        Me.LayoutControl2.Controls.Add(Me.btnPrevious)
        Me.LayoutControl2.Controls.Add(Me.btnNext)
        Me.LayoutControl2.Controls.Add(Me.btnNew)
        Me.LayoutControl2.Controls.Add(Me.btnSave)
        Me.LayoutControl2.Controls.Add(Me.btnClose)
        Me.LayoutControl2.Controls.Add(Me.GroupControl2)
        Me.LayoutControl2.Controls.Add(Me.flxTotal)
        Me.LayoutControl2.Controls.Add(Me.flxEntry)
        Me.LayoutControl2.Controls.Add(Me.TXT_ORDER)
        Me.LayoutControl2.Controls.Add(Me.TXT_BIL_DT)
        Me.LayoutControl2.Controls.Add(Me.TXT_BILNO)
        Me.LayoutControl2.Controls.Add(Me.TXT_VHNO)
        Me.LayoutControl2.Controls.Add(Me.TXT_SLIPNO)
        Me.LayoutControl2.Controls.Add(Me.TXT_CUSTOMER)
        Me.LayoutControl2.Controls.Add(Me.TXT_SUPPLIER)
        Me.LayoutControl2.Controls.Add(Me.CMBTerms)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(2, 2)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(358, 293, 250, 350)
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(1018, 468)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'TXT_BROKER
        '
        Me.TXT_BROKER.Location = New System.Drawing.Point(919, 29)
        Me.TXT_BROKER.Name = "TXT_BROKER"
        Me.TXT_BROKER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROKER.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROKER.Size = New System.Drawing.Size(96, 22)
        Me.TXT_BROKER.StyleController = Me.LayoutControl2
        Me.TXT_BROKER.TabIndex = 7
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(779, 442)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.Size = New System.Drawing.Size(107, 23)
        Me.BTN_PRINT.StyleController = Me.LayoutControl2
        Me.BTN_PRINT.TabIndex = 4
        Me.BTN_PRINT.TabStop = False
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'CHK_MOVE
        '
        Me.CHK_MOVE.Location = New System.Drawing.Point(56, 443)
        Me.CHK_MOVE.Name = "CHK_MOVE"
        Me.CHK_MOVE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_MOVE.Properties.Appearance.Options.UseFont = True
        Me.CHK_MOVE.Properties.Caption = "&Move only with this Supplier"
        Me.CHK_MOVE.Size = New System.Drawing.Size(183, 20)
        Me.CHK_MOVE.StyleController = Me.LayoutControl2
        Me.CHK_MOVE.TabIndex = 11
        Me.CHK_MOVE.TabStop = False
        '
        'FLXADDLESS
        '
        Me.FLXADDLESS.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLXADDLESS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLXADDLESS.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.FLXADDLESS.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLXADDLESS.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLXADDLESS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLXADDLESS.Location = New System.Drawing.Point(3, 212)
        Me.FLXADDLESS.Name = "FLXADDLESS"
        Me.FLXADDLESS.Rows.Count = 1
        Me.FLXADDLESS.Rows.DefaultSize = 22
        Me.FLXADDLESS.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.FLXADDLESS.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.FLXADDLESS.ShowCellLabels = True
        Me.FLXADDLESS.ShowCursor = True
        Me.FLXADDLESS.ShowErrors = True
        Me.FLXADDLESS.Size = New System.Drawing.Size(644, 202)
        Me.FLXADDLESS.StyleInfo = resources.GetString("FLXADDLESS.StyleInfo")
        Me.FLXADDLESS.TabIndex = 8
        Me.FLXADDLESS.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'btnPrevious
        '
        Me.btnPrevious.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrevious.Appearance.Options.UseFont = True
        Me.btnPrevious.Location = New System.Drawing.Point(377, 442)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(130, 23)
        Me.btnPrevious.StyleController = Me.LayoutControl2
        Me.btnPrevious.TabIndex = 4
        Me.btnPrevious.Text = "Previous [Ctrl+PgDn]"
        '
        'btnNext
        '
        Me.btnNext.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Appearance.Options.UseFont = True
        Me.btnNext.Location = New System.Drawing.Point(511, 442)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(130, 23)
        Me.btnNext.StyleController = Me.LayoutControl2
        Me.btnNext.TabIndex = 3
        Me.btnNext.Text = "Next [Ctrl+PgUp]"
        '
        'btnNew
        '
        Me.btnNew.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.Appearance.Options.UseFont = True
        Me.btnNew.Location = New System.Drawing.Point(645, 442)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(130, 23)
        Me.btnNew.StyleController = Me.LayoutControl2
        Me.btnNew.TabIndex = 2
        Me.btnNew.Text = "New [Ctrl+N]"
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(243, 442)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(130, 23)
        Me.btnSave.StyleController = Me.LayoutControl2
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(890, 442)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(125, 23)
        Me.btnClose.StyleController = Me.LayoutControl2
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close [F9]"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.LayoutControl3)
        Me.GroupControl2.Location = New System.Drawing.Point(651, 212)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(364, 202)
        Me.GroupControl2.TabIndex = 10
        Me.GroupControl2.Text = "GroupControl2"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.TXT_SDAYS)
        Me.LayoutControl3.Controls.Add(Me.TXT_DHARA)
        Me.LayoutControl3.Controls.Add(Me.TXT_NET_AMT)
        Me.LayoutControl3.Controls.Add(Me.txtRemarks)
        Me.LayoutControl3.Controls.Add(Me.txtDest)
        Me.LayoutControl3.Controls.Add(Me.cmbItems)
        Me.LayoutControl3.Controls.Add(Me.txtCases)
        Me.LayoutControl3.Controls.Add(Me.cmbTransp)
        Me.LayoutControl3.Controls.Add(Me.txtLRDt)
        Me.LayoutControl3.Controls.Add(Me.txtLRNo)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(2, 2)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(186, 216, 250, 350)
        Me.LayoutControl3.Root = Me.LayoutControlGroup3
        Me.LayoutControl3.Size = New System.Drawing.Size(360, 198)
        Me.LayoutControl3.TabIndex = 0
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'TXT_SDAYS
        '
        Me.TXT_SDAYS.EditValue = "0"
        Me.TXT_SDAYS.EnterMoveNextControl = True
        Me.TXT_SDAYS.Location = New System.Drawing.Point(246, 107)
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
        Me.TXT_SDAYS.Size = New System.Drawing.Size(111, 22)
        Me.TXT_SDAYS.StyleController = Me.LayoutControl3
        Me.TXT_SDAYS.TabIndex = 10
        '
        'TXT_DHARA
        '
        Me.TXT_DHARA.EditValue = "0"
        Me.TXT_DHARA.EnterMoveNextControl = True
        Me.TXT_DHARA.Location = New System.Drawing.Point(78, 107)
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
        Me.TXT_DHARA.Size = New System.Drawing.Size(89, 22)
        Me.TXT_DHARA.StyleController = Me.LayoutControl3
        Me.TXT_DHARA.TabIndex = 9
        '
        'TXT_NET_AMT
        '
        Me.TXT_NET_AMT.EditValue = "0.00"
        Me.TXT_NET_AMT.EnterMoveNextControl = True
        Me.TXT_NET_AMT.Location = New System.Drawing.Point(78, 160)
        Me.TXT_NET_AMT.Name = "TXT_NET_AMT"
        Me.TXT_NET_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_NET_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_NET_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_NET_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_NET_AMT.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.TXT_NET_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_NET_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_NET_AMT.Properties.ReadOnly = True
        Me.TXT_NET_AMT.Size = New System.Drawing.Size(279, 30)
        Me.TXT_NET_AMT.StyleController = Me.LayoutControl3
        Me.TXT_NET_AMT.TabIndex = 7
        Me.TXT_NET_AMT.TabStop = False
        '
        'txtRemarks
        '
        Me.txtRemarks.EnterMoveNextControl = True
        Me.txtRemarks.Location = New System.Drawing.Point(78, 133)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Properties.Appearance.Options.UseFont = True
        Me.txtRemarks.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRemarks.Size = New System.Drawing.Size(279, 22)
        Me.txtRemarks.StyleController = Me.LayoutControl3
        Me.txtRemarks.TabIndex = 8
        '
        'txtDest
        '
        Me.txtDest.EnterMoveNextControl = True
        Me.txtDest.Location = New System.Drawing.Point(78, 81)
        Me.txtDest.Name = "txtDest"
        Me.txtDest.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDest.Properties.Appearance.Options.UseFont = True
        Me.txtDest.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDest.Size = New System.Drawing.Size(279, 22)
        Me.txtDest.StyleController = Me.LayoutControl3
        Me.txtDest.TabIndex = 6
        '
        'cmbItems
        '
        Me.cmbItems.EnterMoveNextControl = True
        Me.cmbItems.Location = New System.Drawing.Point(246, 55)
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
        Me.cmbItems.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbItems.Size = New System.Drawing.Size(111, 22)
        Me.cmbItems.StyleController = Me.LayoutControl3
        Me.cmbItems.TabIndex = 5
        '
        'txtCases
        '
        Me.txtCases.EnterMoveNextControl = True
        Me.txtCases.Location = New System.Drawing.Point(78, 55)
        Me.txtCases.Name = "txtCases"
        Me.txtCases.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCases.Properties.Appearance.Options.UseFont = True
        Me.txtCases.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCases.Size = New System.Drawing.Size(89, 22)
        Me.txtCases.StyleController = Me.LayoutControl3
        Me.txtCases.TabIndex = 4
        '
        'cmbTransp
        '
        Me.cmbTransp.EnterMoveNextControl = True
        Me.cmbTransp.Location = New System.Drawing.Point(78, 29)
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
        Me.cmbTransp.Size = New System.Drawing.Size(279, 22)
        Me.cmbTransp.StyleController = Me.LayoutControl3
        Me.cmbTransp.TabIndex = 3
        '
        'txtLRDt
        '
        Me.txtLRDt.AllowSpinLoop = False
        Me.txtLRDt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLRDt.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLRDt.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtLRDt.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtLRDt.DropDownFormAlign = C1.Win.C1Input.DropDownFormAlignmentEnum.Right
        Me.txtLRDt.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtLRDt.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtLRDt.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtLRDt.Location = New System.Drawing.Point(247, 3)
        Me.txtLRDt.MaxLength = 10
        Me.txtLRDt.Name = "txtLRDt"
        Me.txtLRDt.Size = New System.Drawing.Size(110, 19)
        Me.txtLRDt.TabIndex = 9
        Me.txtLRDt.Tag = Nothing
        Me.txtLRDt.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'txtLRNo
        '
        Me.txtLRNo.EnterMoveNextControl = True
        Me.txtLRNo.Location = New System.Drawing.Point(78, 3)
        Me.txtLRNo.Name = "txtLRNo"
        Me.txtLRNo.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLRNo.Properties.Appearance.Options.UseFont = True
        Me.txtLRNo.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLRNo.Size = New System.Drawing.Size(90, 22)
        Me.txtLRNo.StyleController = Me.LayoutControl3
        Me.txtLRNo.TabIndex = 1
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem21, Me.LayoutControlItem22, Me.LayoutControlItem20, Me.LayoutControlItem23, Me.LayoutControlItem27, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem25, Me.SimpleSeparator1})
        Me.LayoutControlGroup3.Name = "Root"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(360, 198)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.txtLRNo
        Me.LayoutControlItem18.CustomizationFormText = "LR No.:"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(169, 26)
        Me.LayoutControlItem18.Text = "LR No.:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(72, 16)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem19.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem19.Control = Me.txtLRDt
        Me.LayoutControlItem19.CustomizationFormText = "LR Date:"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(169, 0)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(189, 26)
        Me.LayoutControlItem19.Text = "LR Date:"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(72, 16)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem21.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem21.Control = Me.txtCases
        Me.LayoutControlItem21.CustomizationFormText = "Cases:"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(168, 26)
        Me.LayoutControlItem21.Text = "Cases:"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(72, 16)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem22.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem22.Control = Me.cmbItems
        Me.LayoutControlItem22.CustomizationFormText = "Item:"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(168, 52)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(190, 26)
        Me.LayoutControlItem22.Text = "Item:"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(72, 16)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem20.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem20.Control = Me.cmbTransp
        Me.LayoutControlItem20.CustomizationFormText = "Transport:"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(358, 26)
        Me.LayoutControlItem20.Text = "Transport:"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(72, 16)
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem23.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem23.Control = Me.txtDest
        Me.LayoutControlItem23.CustomizationFormText = "Destination:"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(358, 26)
        Me.LayoutControlItem23.Text = "Destination:"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(72, 16)
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem27.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem27.Control = Me.TXT_NET_AMT
        Me.LayoutControlItem27.CustomizationFormText = "Net Amount:"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 157)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(358, 39)
        Me.LayoutControlItem27.Text = "Net Amount:"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(72, 16)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.TXT_DHARA
        Me.LayoutControlItem4.CustomizationFormText = "Dhara:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 104)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(168, 26)
        Me.LayoutControlItem4.Text = "Dhara:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(72, 16)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.TXT_SDAYS
        Me.LayoutControlItem5.CustomizationFormText = "Side:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(168, 104)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(190, 26)
        Me.LayoutControlItem5.Text = "Side:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(72, 16)
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem25.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem25.Control = Me.txtRemarks
        Me.LayoutControlItem25.CustomizationFormText = "Remarks:"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(0, 130)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(358, 26)
        Me.LayoutControlItem25.Text = "Remarks:"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(72, 16)
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.CustomizationFormText = "SimpleSeparator1"
        Me.SimpleSeparator1.Location = New System.Drawing.Point(0, 156)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(358, 1)
        '
        'flxTotal
        '
        Me.flxTotal.AllowEditing = False
        Me.flxTotal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxTotal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxTotal.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.flxTotal.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxTotal.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flxTotal.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxTotal.Location = New System.Drawing.Point(3, 184)
        Me.flxTotal.Name = "flxTotal"
        Me.flxTotal.Rows.Count = 1
        Me.flxTotal.Rows.DefaultSize = 22
        Me.flxTotal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxTotal.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.flxTotal.ShowCellLabels = True
        Me.flxTotal.ShowCursor = True
        Me.flxTotal.ShowErrors = True
        Me.flxTotal.Size = New System.Drawing.Size(1012, 24)
        Me.flxTotal.StyleInfo = resources.GetString("flxTotal.StyleInfo")
        Me.flxTotal.TabIndex = 4
        Me.flxTotal.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flxEntry
        '
        Me.flxEntry.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxEntry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxEntry.ColumnInfo = "5,1,0,0,0,110,Columns:"
        Me.flxEntry.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxEntry.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flxEntry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxEntry.Location = New System.Drawing.Point(3, 55)
        Me.flxEntry.Name = "flxEntry"
        Me.flxEntry.Rows.Count = 1
        Me.flxEntry.Rows.DefaultSize = 22
        Me.flxEntry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flxEntry.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.flxEntry.ShowCellLabels = True
        Me.flxEntry.ShowCursor = True
        Me.flxEntry.ShowErrors = True
        Me.flxEntry.Size = New System.Drawing.Size(1012, 125)
        Me.flxEntry.StyleInfo = resources.GetString("flxEntry.StyleInfo")
        Me.flxEntry.TabIndex = 7
        Me.flxEntry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'TXT_ORDER
        '
        Me.TXT_ORDER.Location = New System.Drawing.Point(760, 29)
        Me.TXT_ORDER.Name = "TXT_ORDER"
        Me.TXT_ORDER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ORDER.Properties.Appearance.Options.UseFont = True
        Me.TXT_ORDER.Size = New System.Drawing.Size(92, 22)
        Me.TXT_ORDER.StyleController = Me.LayoutControl2
        Me.TXT_ORDER.TabIndex = 6
        '
        'TXT_BIL_DT
        '
        Me.TXT_BIL_DT.AllowSpinLoop = False
        Me.TXT_BIL_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_BIL_DT.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BIL_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_BIL_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_BIL_DT.DropDownFormAlign = C1.Win.C1Input.DropDownFormAlignmentEnum.Right
        Me.TXT_BIL_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_BIL_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_BIL_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_BIL_DT.Location = New System.Drawing.Point(590, 29)
        Me.TXT_BIL_DT.MaxLength = 10
        Me.TXT_BIL_DT.Name = "TXT_BIL_DT"
        Me.TXT_BIL_DT.Size = New System.Drawing.Size(103, 19)
        Me.TXT_BIL_DT.TabIndex = 5
        Me.TXT_BIL_DT.Tag = Nothing
        Me.TXT_BIL_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_BILNO
        '
        Me.TXT_BILNO.EnterMoveNextControl = True
        Me.TXT_BILNO.Location = New System.Drawing.Point(384, 29)
        Me.TXT_BILNO.Name = "TXT_BILNO"
        Me.TXT_BILNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BILNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_BILNO.Size = New System.Drawing.Size(139, 22)
        Me.TXT_BILNO.StyleController = Me.LayoutControl2
        Me.TXT_BILNO.TabIndex = 4
        '
        'TXT_VHNO
        '
        Me.TXT_VHNO.EnterMoveNextControl = True
        Me.TXT_VHNO.Location = New System.Drawing.Point(66, 29)
        Me.TXT_VHNO.Name = "TXT_VHNO"
        Me.TXT_VHNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VHNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_VHNO.Size = New System.Drawing.Size(92, 22)
        Me.TXT_VHNO.StyleController = Me.LayoutControl2
        Me.TXT_VHNO.TabIndex = 2
        '
        'TXT_SLIPNO
        '
        Me.TXT_SLIPNO.Enabled = False
        Me.TXT_SLIPNO.EnterMoveNextControl = True
        Me.TXT_SLIPNO.Location = New System.Drawing.Point(225, 29)
        Me.TXT_SLIPNO.Name = "TXT_SLIPNO"
        Me.TXT_SLIPNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SLIPNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_SLIPNO.Size = New System.Drawing.Size(92, 22)
        Me.TXT_SLIPNO.StyleController = Me.LayoutControl2
        Me.TXT_SLIPNO.TabIndex = 3
        '
        'TXT_CUSTOMER
        '
        Me.TXT_CUSTOMER.Location = New System.Drawing.Point(590, 3)
        Me.TXT_CUSTOMER.Name = "TXT_CUSTOMER"
        Me.TXT_CUSTOMER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CUSTOMER.Properties.Appearance.Options.UseFont = True
        Me.TXT_CUSTOMER.Size = New System.Drawing.Size(425, 22)
        Me.TXT_CUSTOMER.StyleController = Me.LayoutControl2
        Me.TXT_CUSTOMER.TabIndex = 1
        '
        'TXT_SUPPLIER
        '
        Me.TXT_SUPPLIER.Location = New System.Drawing.Point(66, 3)
        Me.TXT_SUPPLIER.Name = "TXT_SUPPLIER"
        Me.TXT_SUPPLIER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SUPPLIER.Properties.Appearance.Options.UseFont = True
        Me.TXT_SUPPLIER.Size = New System.Drawing.Size(457, 22)
        Me.TXT_SUPPLIER.StyleController = Me.LayoutControl2
        Me.TXT_SUPPLIER.TabIndex = 0
        '
        'CMBTerms
        '
        Me.CMBTerms.EnterMoveNextControl = True
        Me.CMBTerms.Location = New System.Drawing.Point(66, 418)
        Me.CMBTerms.Name = "CMBTerms"
        Me.CMBTerms.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBTerms.Properties.Appearance.Options.UseFont = True
        Me.CMBTerms.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CMBTerms.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMBTerms.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CMBTerms.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMBTerms.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CMBTerms.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMBTerms.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CMBTerms.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMBTerms.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMBTerms.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMBTerms.Properties.MaxLength = 200
        Me.CMBTerms.Size = New System.Drawing.Size(949, 20)
        Me.CMBTerms.StyleController = Me.LayoutControl2
        Me.CMBTerms.TabIndex = 12
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LAYOUT_ITM_SUPP, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem13, Me.LayoutControlItem15, Me.LayoutControlItem16, Me.LayoutControlItem17, Me.LayoutControlItem14, Me.LayoutControlItem12, Me.LayoutControlItem26, Me.layCtrlItm_Vhno, Me.LayoutControlItem6, Me.loItemSlip, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem3, Me.EmptySpaceItem1, Me.LayoutControlItem2, Me.LayoutControlItem9, Me.LayoutControlItem24, Me.LayoutControlItem28})
        Me.LayoutControlGroup2.Name = "Root"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1018, 468)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LAYOUT_ITM_SUPP
        '
        Me.LAYOUT_ITM_SUPP.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LAYOUT_ITM_SUPP.AppearanceItemCaption.Options.UseFont = True
        Me.LAYOUT_ITM_SUPP.Control = Me.TXT_SUPPLIER
        Me.LAYOUT_ITM_SUPP.CustomizationFormText = "Cutomer:"
        Me.LAYOUT_ITM_SUPP.Location = New System.Drawing.Point(0, 0)
        Me.LAYOUT_ITM_SUPP.Name = "LAYOUT_ITM_SUPP"
        Me.LAYOUT_ITM_SUPP.Size = New System.Drawing.Size(524, 26)
        Me.LAYOUT_ITM_SUPP.Text = "Supplier:"
        Me.LAYOUT_ITM_SUPP.TextSize = New System.Drawing.Size(60, 16)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.flxEntry
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(1016, 129)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.flxTotal
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 181)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(0, 28)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(104, 28)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(1016, 28)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.btnClose
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(887, 439)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(129, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(129, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(129, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextToControlDistance = 0
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.btnNew
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(642, 439)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextToControlDistance = 0
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.btnNext
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(508, 439)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextToControlDistance = 0
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.btnPrevious
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(374, 439)
        Me.LayoutControlItem17.MaxSize = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem17.MinSize = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem17.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem17.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextToControlDistance = 0
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.btnSave
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(240, 439)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextToControlDistance = 0
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.GroupControl2
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(648, 209)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(368, 206)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(368, 206)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(368, 206)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.FLXADDLESS
        Me.LayoutControlItem26.CustomizationFormText = "LayoutControlItem26"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(0, 209)
        Me.LayoutControlItem26.MaxSize = New System.Drawing.Size(0, 206)
        Me.LayoutControlItem26.MinSize = New System.Drawing.Size(104, 206)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(648, 206)
        Me.LayoutControlItem26.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'layCtrlItm_Vhno
        '
        Me.layCtrlItm_Vhno.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.layCtrlItm_Vhno.AppearanceItemCaption.Options.UseFont = True
        Me.layCtrlItm_Vhno.Control = Me.TXT_VHNO
        Me.layCtrlItm_Vhno.CustomizationFormText = "Voucher:"
        Me.layCtrlItm_Vhno.Location = New System.Drawing.Point(0, 26)
        Me.layCtrlItm_Vhno.Name = "layCtrlItm_Vhno"
        Me.layCtrlItm_Vhno.Size = New System.Drawing.Size(159, 26)
        Me.layCtrlItm_Vhno.Text = "Voucher:"
        Me.layCtrlItm_Vhno.TextSize = New System.Drawing.Size(60, 16)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.TXT_BILNO
        Me.LayoutControlItem6.CustomizationFormText = "Bill:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(318, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(206, 26)
        Me.LayoutControlItem6.Text = "Bill:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(60, 16)
        '
        'loItemSlip
        '
        Me.loItemSlip.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.loItemSlip.AppearanceItemCaption.Options.UseFont = True
        Me.loItemSlip.Control = Me.TXT_SLIPNO
        Me.loItemSlip.CustomizationFormText = "Slip No.:"
        Me.loItemSlip.Location = New System.Drawing.Point(159, 26)
        Me.loItemSlip.Name = "loItemSlip"
        Me.loItemSlip.Size = New System.Drawing.Size(159, 26)
        Me.loItemSlip.Text = "Slip No.:"
        Me.loItemSlip.TextSize = New System.Drawing.Size(60, 16)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.TXT_BIL_DT
        Me.LayoutControlItem7.CustomizationFormText = "Date:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(524, 26)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(170, 26)
        Me.LayoutControlItem7.Text = "Date:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(60, 16)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.TXT_ORDER
        Me.LayoutControlItem8.CustomizationFormText = "Order:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(694, 26)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(159, 26)
        Me.LayoutControlItem8.Text = "Order:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(60, 16)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.TXT_CUSTOMER
        Me.LayoutControlItem3.CustomizationFormText = "Supplier:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(524, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(492, 26)
        Me.LayoutControlItem3.Text = "Customer:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(60, 16)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 439)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(53, 27)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.CHK_MOVE
        Me.LayoutControlItem2.ControlAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(53, 439)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(187, 27)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        Me.LayoutControlItem2.TrimClientAreaToControl = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem9.Control = Me.CMBTerms
        Me.LayoutControlItem9.CustomizationFormText = "Terms:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 415)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(1016, 24)
        Me.LayoutControlItem9.Text = "Terms:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(60, 16)
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.BTN_PRINT
        Me.LayoutControlItem24.CustomizationFormText = "LayoutControlItem24"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(776, 439)
        Me.LayoutControlItem24.MaxSize = New System.Drawing.Size(111, 27)
        Me.LayoutControlItem24.MinSize = New System.Drawing.Size(111, 27)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(111, 27)
        Me.LayoutControlItem24.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextVisible = False
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem28.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem28.Control = Me.TXT_BROKER
        Me.LayoutControlItem28.CustomizationFormText = "Broker:"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(853, 26)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(163, 26)
        Me.LayoutControlItem28.Text = "Broker:"
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(60, 16)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1030, 480)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.GroupControl1
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(1026, 476)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'xtraPurchdetails
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1030, 480)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraPurchdetails.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "xtraPurchdetails"
        Me.ShowInTaskbar = False
        Me.Text = "xtraPurchdetails"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.TXT_BROKER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MOVE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLXADDLESS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.TXT_SDAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DHARA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_NET_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCases.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTransp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLRDt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLRNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxEntry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ORDER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BIL_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BILNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SLIPNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUSTOMER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SUPPLIER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBTerms.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_ITM_SUPP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layCtrlItm_Vhno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.loItemSlip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
