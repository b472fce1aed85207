Partial Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Purchasefrm))
        Me.styCtrls = New DevExpress.XtraEditors.StyleController()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.btnBarcode = New DevExpress.XtraEditors.SimpleButton()
        Me.flx_Entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.luAgent = New DevExpress.XtraEditors.LookUpEdit()
        Me.txtRemarks = New DevExpress.XtraEditors.TextEdit()
        Me.flx_MRP = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.chkbxSelMve = New DevExpress.XtraEditors.CheckEdit()
        Me.btnPrevious = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbTransport = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtLRDt = New System.Windows.Forms.MaskedTextBox()
        Me.txtLRNO = New DevExpress.XtraEditors.TextEdit()
        Me.flx_ETotals = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_AddLess = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lueParty = New DevExpress.XtraEditors.LookUpEdit()
        Me.lueAccount = New DevExpress.XtraEditors.LookUpEdit()
        Me.txtBDT = New System.Windows.Forms.MaskedTextBox()
        Me.txtVHNO = New DevExpress.XtraEditors.TextEdit()
        Me.txtBNO = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator5 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.MRP_GROUP = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ADDLESS_GRP = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lbl_NetAmt = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.SimpleLabelItem3 = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.flx_ItemList = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.txt_GrdEditor = New System.Windows.Forms.TextBox()
        Me.dckMnger = New DevExpress.XtraBars.Docking.DockManager()
        Me.dckPanel = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.grdPurchases = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dtEdit = New DevExpress.XtraEditors.DateEdit()
        Me.rbgrp_purchases = New DevExpress.XtraEditors.RadioGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.styCtrls, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.luAgent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_MRP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkbxSelMve.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTransport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLRNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_AddLess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueParty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MRP_GROUP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADDLESS_GRP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_NetAmt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dckMnger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dckPanel.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.grdPurchases, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbgrp_purchases.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'styCtrls
        '
        Me.styCtrls.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styCtrls.Appearance.Options.UseFont = True
        Me.styCtrls.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styCtrls.AppearanceDisabled.ForeColor = System.Drawing.Color.DarkGray
        Me.styCtrls.AppearanceDisabled.Options.UseFont = True
        Me.styCtrls.AppearanceDisabled.Options.UseForeColor = True
        Me.styCtrls.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.styCtrls.AppearanceDropDown.Options.UseFont = True
        Me.styCtrls.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.styCtrls.AppearanceDropDownHeader.Options.UseFont = True
        Me.styCtrls.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.styCtrls.AppearanceFocused.ForeColor = System.Drawing.Color.Black
        Me.styCtrls.AppearanceFocused.Options.UseFont = True
        Me.styCtrls.AppearanceFocused.Options.UseForeColor = True
        Me.styCtrls.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.styCtrls.AppearanceReadOnly.Options.UseFont = True
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.btnBarcode)
        Me.LayoutControl1.Controls.Add(Me.flx_Entry)
        Me.LayoutControl1.Controls.Add(Me.luAgent)
        Me.LayoutControl1.Controls.Add(Me.txtRemarks)
        Me.LayoutControl1.Controls.Add(Me.flx_MRP)
        Me.LayoutControl1.Controls.Add(Me.chkbxSelMve)
        Me.LayoutControl1.Controls.Add(Me.btnPrevious)
        Me.LayoutControl1.Controls.Add(Me.btnNext)
        Me.LayoutControl1.Controls.Add(Me.btnSave)
        Me.LayoutControl1.Controls.Add(Me.btnClose)
        Me.LayoutControl1.Controls.Add(Me.cmbTransport)
        Me.LayoutControl1.Controls.Add(Me.txtLRDt)
        Me.LayoutControl1.Controls.Add(Me.txtLRNO)
        Me.LayoutControl1.Controls.Add(Me.flx_ETotals)
        Me.LayoutControl1.Controls.Add(Me.flx_AddLess)
        Me.LayoutControl1.Controls.Add(Me.lueParty)
        Me.LayoutControl1.Controls.Add(Me.lueAccount)
        Me.LayoutControl1.Controls.Add(Me.txtBDT)
        Me.LayoutControl1.Controls.Add(Me.txtVHNO)
        Me.LayoutControl1.Controls.Add(Me.txtBNO)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(195, 246, 250, 350)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1108, 677)
        Me.LayoutControl1.StyleController = Me.styCtrls
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'btnBarcode
        '
        Me.btnBarcode.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarcode.Appearance.Options.UseFont = True
        Me.btnBarcode.Location = New System.Drawing.Point(626, 647)
        Me.btnBarcode.Name = "btnBarcode"
        Me.btnBarcode.Size = New System.Drawing.Size(206, 23)
        Me.btnBarcode.StyleController = Me.LayoutControl1
        Me.btnBarcode.TabIndex = 23
        Me.btnBarcode.Text = "Print Barcode [Ctrl+P]"
        '
        'flx_Entry
        '
        Me.flx_Entry.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Entry.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.flx_Entry.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flx_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_Entry.Location = New System.Drawing.Point(12, 138)
        Me.flx_Entry.Name = "flx_Entry"
        Me.flx_Entry.Rows.DefaultSize = 22
        Me.flx_Entry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_Entry.ShowCellLabels = True
        Me.flx_Entry.ShowCursor = True
        Me.flx_Entry.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_Entry.Size = New System.Drawing.Size(1084, 194)
        Me.flx_Entry.StyleInfo = resources.GetString("flx_Entry.StyleInfo")
        Me.flx_Entry.TabIndex = 5
        Me.flx_Entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'luAgent
        '
        Me.luAgent.EnterMoveNextControl = True
        Me.luAgent.Location = New System.Drawing.Point(241, 83)
        Me.luAgent.Name = "luAgent"
        Me.luAgent.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.luAgent.Properties.NullText = "Select Agent Name"
        Me.luAgent.Size = New System.Drawing.Size(438, 22)
        Me.luAgent.StyleController = Me.LayoutControl1
        Me.luAgent.TabIndex = 9
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(776, 575)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(320, 22)
        Me.txtRemarks.StyleController = Me.LayoutControl1
        Me.txtRemarks.TabIndex = 22
        '
        'flx_MRP
        '
        Me.flx_MRP.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_MRP.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_MRP.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_MRP.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_MRP.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_MRP.Location = New System.Drawing.Point(12, 394)
        Me.flx_MRP.Name = "flx_MRP"
        Me.flx_MRP.Rows.DefaultSize = 21
        Me.flx_MRP.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_MRP.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_MRP.Size = New System.Drawing.Size(1084, 96)
        Me.flx_MRP.StyleInfo = resources.GetString("flx_MRP.StyleInfo")
        Me.flx_MRP.TabIndex = 9
        Me.flx_MRP.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'chkbxSelMve
        '
        Me.chkbxSelMve.EnterMoveNextControl = True
        Me.chkbxSelMve.Location = New System.Drawing.Point(7, 647)
        Me.chkbxSelMve.Name = "chkbxSelMve"
        Me.chkbxSelMve.Properties.Caption = "Selective Move"
        Me.chkbxSelMve.Size = New System.Drawing.Size(185, 20)
        Me.chkbxSelMve.StyleController = Me.LayoutControl1
        Me.chkbxSelMve.TabIndex = 18
        Me.chkbxSelMve.TabStop = False
        '
        'btnPrevious
        '
        Me.btnPrevious.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrevious.Appearance.Options.UseFont = True
        Me.btnPrevious.Location = New System.Drawing.Point(196, 647)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(229, 23)
        Me.btnPrevious.StyleController = Me.LayoutControl1
        Me.btnPrevious.TabIndex = 17
        Me.btnPrevious.Text = "Previous [Ctrl+PgDn]"
        '
        'btnNext
        '
        Me.btnNext.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Appearance.Options.UseFont = True
        Me.btnNext.Location = New System.Drawing.Point(429, 647)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(193, 23)
        Me.btnNext.StyleController = Me.LayoutControl1
        Me.btnNext.TabIndex = 16
        Me.btnNext.Text = "Next [Ctrl+PgUp]"
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(836, 647)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(156, 23)
        Me.btnSave.StyleController = Me.LayoutControl1
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(996, 647)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(105, 23)
        Me.btnClose.StyleController = Me.LayoutControl1
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "Close [F9]"
        '
        'cmbTransport
        '
        Me.cmbTransport.EnterMoveNextControl = True
        Me.cmbTransport.Location = New System.Drawing.Point(774, 549)
        Me.cmbTransport.Name = "cmbTransport"
        Me.cmbTransport.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTransport.Size = New System.Drawing.Size(322, 22)
        Me.cmbTransport.StyleController = Me.LayoutControl1
        Me.cmbTransport.TabIndex = 12
        '
        'txtLRDt
        '
        Me.txtLRDt.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLRDt.Location = New System.Drawing.Point(933, 523)
        Me.txtLRDt.Mask = "00/00/0000"
        Me.txtLRDt.Name = "txtLRDt"
        Me.txtLRDt.Size = New System.Drawing.Size(163, 22)
        Me.txtLRDt.TabIndex = 11
        Me.txtLRDt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLRDt.ValidatingType = GetType(Date)
        '
        'txtLRNO
        '
        Me.txtLRNO.EnterMoveNextControl = True
        Me.txtLRNO.Location = New System.Drawing.Point(775, 523)
        Me.txtLRNO.Name = "txtLRNO"
        Me.txtLRNO.Size = New System.Drawing.Size(100, 22)
        Me.txtLRNO.StyleController = Me.LayoutControl1
        Me.txtLRNO.TabIndex = 10
        '
        'flx_ETotals
        '
        Me.flx_ETotals.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_ETotals.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_ETotals.ColumnInfo = "5,1,0,0,0,105,Columns:"
        Me.flx_ETotals.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_ETotals.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_ETotals.Location = New System.Drawing.Point(12, 336)
        Me.flx_ETotals.Name = "flx_ETotals"
        Me.flx_ETotals.Rows.Count = 1
        Me.flx_ETotals.Rows.DefaultSize = 21
        Me.flx_ETotals.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_ETotals.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_ETotals.Size = New System.Drawing.Size(1084, 25)
        Me.flx_ETotals.StyleInfo = resources.GetString("flx_ETotals.StyleInfo")
        Me.flx_ETotals.TabIndex = 9
        Me.flx_ETotals.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flx_AddLess
        '
        Me.flx_AddLess.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_AddLess.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_AddLess.ColumnInfo = "10,1,0,0,0,115,Columns:"
        Me.flx_AddLess.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.flx_AddLess.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_AddLess.Location = New System.Drawing.Point(12, 523)
        Me.flx_AddLess.Name = "flx_AddLess"
        Me.flx_AddLess.Rows.DefaultSize = 23
        Me.flx_AddLess.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_AddLess.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_AddLess.Size = New System.Drawing.Size(692, 113)
        Me.flx_AddLess.StyleInfo = resources.GetString("flx_AddLess.StyleInfo")
        Me.flx_AddLess.TabIndex = 6
        Me.flx_AddLess.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'lueParty
        '
        Me.lueParty.EnterMoveNextControl = True
        Me.lueParty.Location = New System.Drawing.Point(242, 57)
        Me.lueParty.Name = "lueParty"
        Me.lueParty.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueParty.Properties.NullText = "Select Party Name"
        Me.lueParty.Size = New System.Drawing.Size(437, 22)
        Me.lueParty.StyleController = Me.LayoutControl1
        Me.lueParty.TabIndex = 4
        '
        'lueAccount
        '
        Me.lueAccount.EnterMoveNextControl = True
        Me.lueAccount.Location = New System.Drawing.Point(242, 31)
        Me.lueAccount.Name = "lueAccount"
        Me.lueAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueAccount.Properties.NullText = "Select Account Book"
        Me.lueAccount.Size = New System.Drawing.Size(437, 22)
        Me.lueAccount.StyleController = Me.LayoutControl1
        Me.lueAccount.TabIndex = 3
        '
        'txtBDT
        '
        Me.txtBDT.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtBDT.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtBDT.Location = New System.Drawing.Point(75, 57)
        Me.txtBDT.Mask = "00/00/0000"
        Me.txtBDT.Name = "txtBDT"
        Me.txtBDT.Size = New System.Drawing.Size(100, 22)
        Me.txtBDT.TabIndex = 2
        Me.txtBDT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtBDT.ValidatingType = GetType(Date)
        '
        'txtVHNO
        '
        Me.txtVHNO.EnterMoveNextControl = True
        Me.txtVHNO.Location = New System.Drawing.Point(75, 31)
        Me.txtVHNO.Name = "txtVHNO"
        Me.txtVHNO.Properties.Mask.EditMask = "f0"
        Me.txtVHNO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtVHNO.Size = New System.Drawing.Size(100, 22)
        Me.txtVHNO.StyleController = Me.LayoutControl1
        Me.txtVHNO.TabIndex = 0
        Me.txtVHNO.TabStop = False
        '
        'txtBNO
        '
        Me.txtBNO.EnterMoveNextControl = True
        Me.txtBNO.Location = New System.Drawing.Point(75, 83)
        Me.txtBNO.Name = "txtBNO"
        Me.txtBNO.Size = New System.Drawing.Size(100, 22)
        Me.txtBNO.StyleController = Me.LayoutControl1
        Me.txtBNO.TabIndex = 1
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem15, Me.LayoutControlItem16, Me.LayoutControlItem17, Me.SimpleSeparator5, Me.LayoutControlGroup3, Me.LayoutControlGroup4, Me.LayoutControlItem19, Me.MRP_GROUP, Me.ADDLESS_GRP})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1108, 677)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.btnClose
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(989, 640)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(109, 27)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.btnSave
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(829, 640)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(160, 27)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.btnNext
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(422, 640)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(197, 27)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.btnPrevious
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(189, 640)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(233, 27)
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.chkbxSelMve
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 640)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(189, 27)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'SimpleSeparator5
        '
        Me.SimpleSeparator5.AllowHotTrack = False
        Me.SimpleSeparator5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleSeparator5.AppearanceItemCaption.Options.UseFont = True
        Me.SimpleSeparator5.CustomizationFormText = "Add/Less Descriptions"
        Me.SimpleSeparator5.Location = New System.Drawing.Point(0, 638)
        Me.SimpleSeparator5.Name = "SimpleSeparator5"
        Me.SimpleSeparator5.Size = New System.Drawing.Size(1098, 2)
        Me.SimpleSeparator5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SimpleSeparator5.Text = "Add/Less Descriptions"
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup3.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup3.CustomizationFormText = "Product Details"
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem6, Me.LayoutControlItem8})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 107)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1098, 256)
        Me.LayoutControlGroup3.Text = "Product Details"
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.flx_Entry
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(1088, 198)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.flx_ETotals
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 198)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(0, 29)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(104, 29)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(1088, 29)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup4.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup4.CustomizationFormText = "Voucher Details"
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem1, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.EmptySpaceItem2, Me.LayoutControlItem3, Me.LayoutControlItem20})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(1098, 107)
        Me.LayoutControlGroup4.Text = "Voucher Details"
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.txtVHNO
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(167, 26)
        Me.LayoutControlItem2.Text = "Voucher:"
        Me.LayoutControlItem2.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(58, 18)
        Me.LayoutControlItem2.TextToControlDistance = 5
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.txtBNO
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(167, 26)
        Me.LayoutControlItem1.Text = "Bill No.:"
        Me.LayoutControlItem1.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(58, 18)
        Me.LayoutControlItem1.TextToControlDistance = 5
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.lueAccount
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(167, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(504, 26)
        Me.LayoutControlItem4.Text = "Account:"
        Me.LayoutControlItem4.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(58, 18)
        Me.LayoutControlItem4.TextToControlDistance = 5
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.lueParty
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(167, 26)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(504, 26)
        Me.LayoutControlItem5.Text = "Party:"
        Me.LayoutControlItem5.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(58, 18)
        Me.LayoutControlItem5.TextToControlDistance = 5
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(671, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(417, 78)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.txtBDT
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(167, 26)
        Me.LayoutControlItem3.Text = "Bill Date:"
        Me.LayoutControlItem3.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(58, 18)
        Me.LayoutControlItem3.TextToControlDistance = 5
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem20.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem20.Control = Me.luAgent
        Me.LayoutControlItem20.CustomizationFormText = "Agent:"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(167, 52)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(504, 26)
        Me.LayoutControlItem20.Text = "Agent:"
        Me.LayoutControlItem20.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(50, 20)
        Me.LayoutControlItem20.TextToControlDistance = 12
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.btnBarcode
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(619, 640)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(210, 27)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'MRP_GROUP
        '
        Me.MRP_GROUP.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MRP_GROUP.AppearanceGroup.Options.UseFont = True
        Me.MRP_GROUP.CustomizationFormText = "MRP"
        Me.MRP_GROUP.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem14})
        Me.MRP_GROUP.Location = New System.Drawing.Point(0, 363)
        Me.MRP_GROUP.Name = "MRP_GROUP"
        Me.MRP_GROUP.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.MRP_GROUP.Size = New System.Drawing.Size(1098, 129)
        Me.MRP_GROUP.Text = "MRP Generator [Press Esc to select]"
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.flx_MRP
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(1088, 100)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'ADDLESS_GRP
        '
        Me.ADDLESS_GRP.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ADDLESS_GRP.AppearanceGroup.Options.UseFont = True
        Me.ADDLESS_GRP.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ADDLESS_GRP.AppearanceItemCaption.Options.UseFont = True
        Me.ADDLESS_GRP.CustomizationFormText = "Add/Less"
        Me.ADDLESS_GRP.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem7, Me.LayoutControlGroup5})
        Me.ADDLESS_GRP.Location = New System.Drawing.Point(0, 492)
        Me.ADDLESS_GRP.Name = "ADDLESS_GRP"
        Me.ADDLESS_GRP.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.ADDLESS_GRP.Size = New System.Drawing.Size(1098, 146)
        Me.ADDLESS_GRP.Text = "Add/Less Description and Mis. Details"
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.flx_AddLess
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(696, 117)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup5.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup5.CustomizationFormText = "Misc. Details"
        Me.LayoutControlGroup5.GroupBordersVisible = False
        Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem18, Me.lbl_NetAmt, Me.SimpleLabelItem3})
        Me.LayoutControlGroup5.Location = New System.Drawing.Point(696, 0)
        Me.LayoutControlGroup5.Name = "LayoutControlGroup5"
        Me.LayoutControlGroup5.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup5.Size = New System.Drawing.Size(392, 117)
        Me.LayoutControlGroup5.Text = "Misc. Details"
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.txtLRNO
        Me.LayoutControlItem9.CustomizationFormText = "LR No.:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(171, 26)
        Me.LayoutControlItem9.Text = "LR No.:"
        Me.LayoutControlItem9.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(42, 16)
        Me.LayoutControlItem9.TextToControlDistance = 25
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.txtLRDt
        Me.LayoutControlItem10.CustomizationFormText = "LR Date:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(171, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(221, 26)
        Me.LayoutControlItem10.Text = "LR Date:"
        Me.LayoutControlItem10.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(49, 16)
        Me.LayoutControlItem10.TextToControlDistance = 5
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.cmbTransport
        Me.LayoutControlItem11.CustomizationFormText = "Transport:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(392, 26)
        Me.LayoutControlItem11.Text = "Transport:"
        Me.LayoutControlItem11.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(61, 16)
        Me.LayoutControlItem11.TextToControlDistance = 5
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.txtRemarks
        Me.LayoutControlItem18.CustomizationFormText = "Remark:"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(392, 26)
        Me.LayoutControlItem18.Text = "Remark:"
        Me.LayoutControlItem18.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(49, 16)
        Me.LayoutControlItem18.TextToControlDistance = 19
        '
        'lbl_NetAmt
        '
        Me.lbl_NetAmt.AllowHotTrack = False
        Me.lbl_NetAmt.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NetAmt.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.lbl_NetAmt.AppearanceItemCaption.Options.UseFont = True
        Me.lbl_NetAmt.AppearanceItemCaption.Options.UseForeColor = True
        Me.lbl_NetAmt.AppearanceItemCaption.Options.UseTextOptions = True
        Me.lbl_NetAmt.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbl_NetAmt.CustomizationFormText = "0.00"
        Me.lbl_NetAmt.Location = New System.Drawing.Point(128, 78)
        Me.lbl_NetAmt.MinSize = New System.Drawing.Size(83, 39)
        Me.lbl_NetAmt.Name = "lbl_NetAmt"
        Me.lbl_NetAmt.Size = New System.Drawing.Size(264, 39)
        Me.lbl_NetAmt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.lbl_NetAmt.Text = "0.00"
        Me.lbl_NetAmt.TextSize = New System.Drawing.Size(67, 35)
        '
        'SimpleLabelItem3
        '
        Me.SimpleLabelItem3.AllowHotTrack = False
        Me.SimpleLabelItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleLabelItem3.AppearanceItemCaption.Options.UseFont = True
        Me.SimpleLabelItem3.CustomizationFormText = "Net Amount"
        Me.SimpleLabelItem3.Location = New System.Drawing.Point(0, 78)
        Me.SimpleLabelItem3.Name = "SimpleLabelItem3"
        Me.SimpleLabelItem3.Size = New System.Drawing.Size(128, 39)
        Me.SimpleLabelItem3.Text = "Net Amount"
        Me.SimpleLabelItem3.TextSize = New System.Drawing.Size(67, 16)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(0, 323)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(1098, 10)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'flx_ItemList
        '
        Me.flx_ItemList.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_ItemList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_ItemList.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_ItemList.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_ItemList.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_ItemList.Location = New System.Drawing.Point(242, 263)
        Me.flx_ItemList.Name = "flx_ItemList"
        Me.flx_ItemList.Rows.DefaultSize = 21
        Me.flx_ItemList.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_ItemList.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_ItemList.Size = New System.Drawing.Size(625, 151)
        Me.flx_ItemList.StyleInfo = resources.GetString("flx_ItemList.StyleInfo")
        Me.flx_ItemList.TabIndex = 7
        Me.flx_ItemList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'txt_GrdEditor
        '
        Me.txt_GrdEditor.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_GrdEditor.Location = New System.Drawing.Point(469, 324)
        Me.txt_GrdEditor.Name = "txt_GrdEditor"
        Me.txt_GrdEditor.Size = New System.Drawing.Size(182, 26)
        Me.txt_GrdEditor.TabIndex = 8
        Me.txt_GrdEditor.Visible = False
        '
        'dckMnger
        '
        Me.dckMnger.DockingOptions.ShowCloseButton = False
        Me.dckMnger.Form = Me
        Me.dckMnger.HiddenPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.dckPanel})
        Me.dckMnger.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'dckPanel
        '
        Me.dckPanel.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.dckPanel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dckPanel.Appearance.Options.UseBackColor = True
        Me.dckPanel.Appearance.Options.UseFont = True
        Me.dckPanel.Controls.Add(Me.DockPanel1_Container)
        Me.dckPanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dckPanel.ID = New System.Guid("b8f492a8-4c26-40ff-98c9-0a081f5d86c3")
        Me.dckPanel.Location = New System.Drawing.Point(847, 0)
        Me.dckPanel.Name = "dckPanel"
        Me.dckPanel.Options.ShowCloseButton = False
        Me.dckPanel.Options.ShowMaximizeButton = False
        Me.dckPanel.OriginalSize = New System.Drawing.Size(261, 200)
        Me.dckPanel.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dckPanel.SavedIndex = 0
        Me.dckPanel.Size = New System.Drawing.Size(261, 677)
        Me.dckPanel.Text = "Purchases"
        Me.dckPanel.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.LayoutControl2)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(4, 23)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(253, 650)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.grdPurchases)
        Me.LayoutControl2.Controls.Add(Me.dtEdit)
        Me.LayoutControl2.Controls.Add(Me.rbgrp_purchases)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(253, 650)
        Me.LayoutControl2.StyleController = Me.styCtrls
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'grdPurchases
        '
        Me.grdPurchases.Location = New System.Drawing.Point(6, 86)
        Me.grdPurchases.MainView = Me.GridView1
        Me.grdPurchases.Name = "grdPurchases"
        Me.grdPurchases.Size = New System.Drawing.Size(241, 558)
        Me.grdPurchases.TabIndex = 6
        Me.grdPurchases.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.grdPurchases
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        '
        'dtEdit
        '
        Me.dtEdit.EditValue = New Date(2012, 8, 2, 14, 54, 3, 901)
        Me.dtEdit.EnterMoveNextControl = True
        Me.dtEdit.Location = New System.Drawing.Point(6, 58)
        Me.dtEdit.Name = "dtEdit"
        Me.dtEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtEdit.Size = New System.Drawing.Size(241, 22)
        Me.dtEdit.StyleController = Me.LayoutControl2
        Me.dtEdit.TabIndex = 5
        '
        'rbgrp_purchases
        '
        Me.rbgrp_purchases.EditValue = True
        Me.rbgrp_purchases.Location = New System.Drawing.Point(6, 6)
        Me.rbgrp_purchases.Name = "rbgrp_purchases"
        Me.rbgrp_purchases.Properties.Columns = 1
        Me.rbgrp_purchases.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Today"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Custom")})
        Me.rbgrp_purchases.Size = New System.Drawing.Size(241, 48)
        Me.rbgrp_purchases.StyleController = Me.LayoutControl2
        Me.rbgrp_purchases.TabIndex = 4
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem21, Me.LayoutControlItem22, Me.LayoutControlItem23})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(253, 650)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.rbgrp_purchases
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem21.MaxSize = New System.Drawing.Size(0, 52)
        Me.LayoutControlItem21.MinSize = New System.Drawing.Size(54, 52)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(245, 52)
        Me.LayoutControlItem21.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.dtEdit
        Me.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem22.MaxSize = New System.Drawing.Size(0, 28)
        Me.LayoutControlItem22.MinSize = New System.Drawing.Size(54, 28)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(245, 28)
        Me.LayoutControlItem22.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.grdPurchases
        Me.LayoutControlItem23.CustomizationFormText = "LayoutControlItem23"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 80)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(245, 562)
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'Purchasefrm
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1108, 677)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Controls.Add(Me.txt_GrdEditor)
        Me.Controls.Add(Me.flx_ItemList)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Purchasefrm"
        Me.ShowInTaskbar = False
        Me.Text = "PurchasefrmRetail"
        CType(Me.styCtrls, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.luAgent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_MRP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkbxSelMve.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTransport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLRNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_AddLess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueParty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MRP_GROUP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADDLESS_GRP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_NetAmt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dckMnger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dckPanel.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.grdPurchases, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbgrp_purchases.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
