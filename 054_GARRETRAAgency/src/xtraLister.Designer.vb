Partial Class xtraLister
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraLister))
        Me.flxLister = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.grpCtrl = New DevExpress.XtraEditors.GroupControl()
        Me.LBL_PERSON = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_GSTIN = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_ALL_AC = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_FIELDS = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_PHONE = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_COMN_LEDGER = New DevExpress.XtraEditors.CheckEdit()
        Me.lblLedgerMsg = New DevExpress.XtraEditors.LabelControl()
        Me.btnLedger = New DevExpress.XtraEditors.SimpleButton()
        Me.btnaddNew = New DevExpress.XtraEditors.SimpleButton()
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
        Me.txtSearch = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.tabCtrl = New DevExpress.XtraTab.XtraTabControl()
        Me.tbPageList = New DevExpress.XtraTab.XtraTabPage()
        Me.tbPageAdNew = New DevExpress.XtraTab.XtraTabPage()
        Me.grdCtrlNew = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.picGroup = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.picNormal = New DevExpress.XtraEditors.PictureEdit()
        Me.CHK_COMM = New DevExpress.XtraEditors.CheckEdit()
        Me.btnaddnewGrp = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_BROK_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.LBLBROKERA = New DevExpress.XtraEditors.LabelControl()
        Me.txtPhone = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.lblpGrpAdd = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.lblNewType = New DevExpress.XtraEditors.LabelControl()
        Me.cmbTranpo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblTranpo = New DevExpress.XtraEditors.LabelControl()
        Me.cmbCompany = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblCompany = New DevExpress.XtraEditors.LabelControl()
        Me.txtRemTerms = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbState = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbCity = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtStreet = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.txtShop = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.lblAcGrp = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtCode = New DevExpress.XtraEditors.TextEdit()
        Me.lblAcCode = New DevExpress.XtraEditors.LabelControl()
        Me.txtAccount = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnBack = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbRefItem = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtAcGroups = New DevExpress.XtraEditors.TextEdit()
        Me.cmbPartyGrp = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.ImgList = New System.Windows.Forms.ImageList(Me.components)
        Me.tbPageacgrpNew = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.txtGrpPrefix = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbGrpType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.lblAcGrpName = New DevExpress.XtraEditors.LabelControl()
        Me.btnAcGrpBack = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAcgrpSave = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbAcGroupNew = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.tbPageLedger = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.flxTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flxLedger = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnLedgerBack = New DevExpress.XtraEditors.SimpleButton()
        Me.lblAcGroup = New DevExpress.XtraEditors.LabelControl()
        CType(Me.flxLister, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCtrl.SuspendLayout()
        CType(Me.CHK_ALL_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FIELDS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_COMN_LEDGER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCtrl.SuspendLayout()
        Me.tbPageList.SuspendLayout()
        Me.tbPageAdNew.SuspendLayout()
        CType(Me.grdCtrlNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grdCtrlNew.SuspendLayout()
        CType(Me.picGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNormal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_COMM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROK_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTranpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemTerms.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStreet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRefItem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAcGroups.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPartyGrp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPageacgrpNew.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtGrpPrefix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbGrpType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAcGroupNew.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPageLedger.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.flxTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flxLister
        '
        Me.flxLister.AllowEditing = False
        Me.flxLister.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxLister.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flxLister.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxLister.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flxLister.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxLister.Location = New System.Drawing.Point(5, 55)
        Me.flxLister.Name = "flxLister"
        Me.flxLister.Rows.DefaultSize = 20
        Me.flxLister.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxLister.ShowCellLabels = True
        Me.flxLister.Size = New System.Drawing.Size(984, 280)
        Me.flxLister.StyleInfo = resources.GetString("flxLister.StyleInfo")
        Me.flxLister.TabIndex = 1
        Me.flxLister.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'grpCtrl
        '
        Me.grpCtrl.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCtrl.AppearanceCaption.Options.UseFont = True
        Me.grpCtrl.Controls.Add(Me.lblAcGroup)
        Me.grpCtrl.Controls.Add(Me.LBL_PERSON)
        Me.grpCtrl.Controls.Add(Me.LBL_GSTIN)
        Me.grpCtrl.Controls.Add(Me.CHK_ALL_AC)
        Me.grpCtrl.Controls.Add(Me.CMB_FIELDS)
        Me.grpCtrl.Controls.Add(Me.LabelControl18)
        Me.grpCtrl.Controls.Add(Me.LBL_PHONE)
        Me.grpCtrl.Controls.Add(Me.CHK_COMN_LEDGER)
        Me.grpCtrl.Controls.Add(Me.lblLedgerMsg)
        Me.grpCtrl.Controls.Add(Me.btnLedger)
        Me.grpCtrl.Controls.Add(Me.btnaddNew)
        Me.grpCtrl.Controls.Add(Me.lblMessage)
        Me.grpCtrl.Controls.Add(Me.txtSearch)
        Me.grpCtrl.Controls.Add(Me.LabelControl1)
        Me.grpCtrl.Controls.Add(Me.btnOK)
        Me.grpCtrl.Controls.Add(Me.btnCancel)
        Me.grpCtrl.Controls.Add(Me.flxLister)
        Me.grpCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpCtrl.Location = New System.Drawing.Point(0, 0)
        Me.grpCtrl.Name = "grpCtrl"
        Me.grpCtrl.Size = New System.Drawing.Size(998, 432)
        Me.grpCtrl.TabIndex = 7
        Me.grpCtrl.Text = "GroupControl1"
        '
        'LBL_PERSON
        '
        Me.LBL_PERSON.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PERSON.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_PERSON.Appearance.Options.UseFont = True
        Me.LBL_PERSON.Appearance.Options.UseForeColor = True
        Me.LBL_PERSON.Location = New System.Drawing.Point(454, 339)
        Me.LBL_PERSON.Name = "LBL_PERSON"
        Me.LBL_PERSON.Size = New System.Drawing.Size(46, 14)
        Me.LBL_PERSON.TabIndex = 24
        Me.LBL_PERSON.Text = "Person:"
        '
        'LBL_GSTIN
        '
        Me.LBL_GSTIN.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_GSTIN.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_GSTIN.Appearance.Options.UseFont = True
        Me.LBL_GSTIN.Appearance.Options.UseForeColor = True
        Me.LBL_GSTIN.Location = New System.Drawing.Point(5, 356)
        Me.LBL_GSTIN.Name = "LBL_GSTIN"
        Me.LBL_GSTIN.Size = New System.Drawing.Size(36, 14)
        Me.LBL_GSTIN.TabIndex = 23
        Me.LBL_GSTIN.Text = "GSTIN"
        '
        'CHK_ALL_AC
        '
        Me.CHK_ALL_AC.EnterMoveNextControl = True
        Me.CHK_ALL_AC.Location = New System.Drawing.Point(660, 28)
        Me.CHK_ALL_AC.Name = "CHK_ALL_AC"
        Me.CHK_ALL_AC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ALL_AC.Properties.Appearance.Options.UseFont = True
        Me.CHK_ALL_AC.Properties.Caption = "All par&ties"
        Me.CHK_ALL_AC.Size = New System.Drawing.Size(92, 20)
        Me.CHK_ALL_AC.TabIndex = 22
        Me.CHK_ALL_AC.TabStop = False
        '
        'CMB_FIELDS
        '
        Me.CMB_FIELDS.EnterMoveNextControl = True
        Me.CMB_FIELDS.Location = New System.Drawing.Point(485, 28)
        Me.CMB_FIELDS.Name = "CMB_FIELDS"
        Me.CMB_FIELDS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_FIELDS.Properties.Appearance.Options.UseFont = True
        Me.CMB_FIELDS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_FIELDS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_FIELDS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_FIELDS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_FIELDS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_FIELDS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_FIELDS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_FIELDS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_FIELDS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FIELDS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_FIELDS.Properties.DropDownRows = 15
        Me.CMB_FIELDS.Properties.Items.AddRange(New Object() {"ACCOUNT", "FLAT/DOOR NO", "PHONE", "CITY"})
        Me.CMB_FIELDS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FIELDS.Size = New System.Drawing.Size(151, 22)
        Me.CMB_FIELDS.TabIndex = 21
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl18.Appearance.Options.UseFont = True
        Me.LabelControl18.Location = New System.Drawing.Point(363, 31)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(119, 16)
        Me.LabelControl18.TabIndex = 20
        Me.LabelControl18.Text = "Search On [Ctrl+E]):"
        '
        'LBL_PHONE
        '
        Me.LBL_PHONE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PHONE.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_PHONE.Appearance.Options.UseFont = True
        Me.LBL_PHONE.Appearance.Options.UseForeColor = True
        Me.LBL_PHONE.Location = New System.Drawing.Point(5, 339)
        Me.LBL_PHONE.Name = "LBL_PHONE"
        Me.LBL_PHONE.Size = New System.Drawing.Size(43, 14)
        Me.LBL_PHONE.TabIndex = 19
        Me.LBL_PHONE.Text = "Phone:"
        '
        'CHK_COMN_LEDGER
        '
        Me.CHK_COMN_LEDGER.EnterMoveNextControl = True
        Me.CHK_COMN_LEDGER.Location = New System.Drawing.Point(264, 358)
        Me.CHK_COMN_LEDGER.Name = "CHK_COMN_LEDGER"
        Me.CHK_COMN_LEDGER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_COMN_LEDGER.Properties.Appearance.Options.UseFont = True
        Me.CHK_COMN_LEDGER.Properties.Caption = "&Common Company Ledger"
        Me.CHK_COMN_LEDGER.Size = New System.Drawing.Size(184, 20)
        Me.CHK_COMN_LEDGER.TabIndex = 16
        '
        'lblLedgerMsg
        '
        Me.lblLedgerMsg.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLedgerMsg.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lblLedgerMsg.Appearance.Options.UseFont = True
        Me.lblLedgerMsg.Appearance.Options.UseForeColor = True
        Me.lblLedgerMsg.Location = New System.Drawing.Point(788, 31)
        Me.lblLedgerMsg.Name = "lblLedgerMsg"
        Me.lblLedgerMsg.Size = New System.Drawing.Size(99, 14)
        Me.lblLedgerMsg.TabIndex = 15
        Me.lblLedgerMsg.Text = "There is no data"
        '
        'btnLedger
        '
        Me.btnLedger.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLedger.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnLedger.Appearance.Options.UseFont = True
        Me.btnLedger.Appearance.Options.UseForeColor = True
        Me.btnLedger.Location = New System.Drawing.Point(454, 356)
        Me.btnLedger.Name = "btnLedger"
        Me.btnLedger.Size = New System.Drawing.Size(129, 23)
        Me.btnLedger.TabIndex = 14
        Me.btnLedger.Text = "Ledger [Ctrl+L]"
        '
        'btnaddNew
        '
        Me.btnaddNew.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaddNew.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnaddNew.Appearance.Options.UseFont = True
        Me.btnaddNew.Appearance.Options.UseForeColor = True
        Me.btnaddNew.Location = New System.Drawing.Point(589, 356)
        Me.btnaddNew.Name = "btnaddNew"
        Me.btnaddNew.Size = New System.Drawing.Size(129, 23)
        Me.btnaddNew.TabIndex = 13
        Me.btnaddNew.Text = "New Account [F2]"
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMessage.Appearance.Options.UseFont = True
        Me.lblMessage.Appearance.Options.UseForeColor = True
        Me.lblMessage.Location = New System.Drawing.Point(207, 31)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(79, 16)
        Me.lblMessage.TabIndex = 12
        Me.lblMessage.Text = "Search Result"
        '
        'txtSearch
        '
        Me.txtSearch.EditValue = " "
        Me.txtSearch.Location = New System.Drawing.Point(103, 28)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Properties.Appearance.Options.UseFont = True
        Me.txtSearch.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSearch.Size = New System.Drawing.Size(99, 22)
        Me.txtSearch.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 31)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(95, 16)
        Me.LabelControl1.TabIndex = 10
        Me.LabelControl1.Text = "Search [Ctrl+H]:"
        '
        'btnOK
        '
        Me.btnOK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Appearance.Options.UseFont = True
        Me.btnOK.Location = New System.Drawing.Point(724, 356)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(129, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Select [Enter]"
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.Location = New System.Drawing.Point(859, 356)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(129, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel [Esc]"
        '
        'tabCtrl
        '
        Me.tabCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCtrl.Location = New System.Drawing.Point(0, 0)
        Me.tabCtrl.Name = "tabCtrl"
        Me.tabCtrl.SelectedTabPage = Me.tbPageList
        Me.tabCtrl.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.[True]
        Me.tabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.tabCtrl.Size = New System.Drawing.Size(1000, 457)
        Me.tabCtrl.TabIndex = 8
        Me.tabCtrl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbPageList, Me.tbPageAdNew, Me.tbPageacgrpNew, Me.tbPageLedger})
        '
        'tbPageList
        '
        Me.tbPageList.Controls.Add(Me.grpCtrl)
        Me.tbPageList.Name = "tbPageList"
        Me.tbPageList.Size = New System.Drawing.Size(998, 432)
        Me.tbPageList.Text = "tbPageList"
        '
        'tbPageAdNew
        '
        Me.tbPageAdNew.Controls.Add(Me.grdCtrlNew)
        Me.tbPageAdNew.Name = "tbPageAdNew"
        Me.tbPageAdNew.Size = New System.Drawing.Size(998, 432)
        Me.tbPageAdNew.Text = "tbPageAdNew"
        '
        'grdCtrlNew
        '
        Me.grdCtrlNew.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCtrlNew.AppearanceCaption.Options.UseFont = True
        Me.grdCtrlNew.Controls.Add(Me.LabelControl17)
        Me.grdCtrlNew.Controls.Add(Me.picGroup)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl16)
        Me.grdCtrlNew.Controls.Add(Me.picNormal)
        Me.grdCtrlNew.Controls.Add(Me.CHK_COMM)
        Me.grdCtrlNew.Controls.Add(Me.btnaddnewGrp)
        Me.grdCtrlNew.Controls.Add(Me.TXT_BROK_PERC)
        Me.grdCtrlNew.Controls.Add(Me.LBLBROKERA)
        Me.grdCtrlNew.Controls.Add(Me.txtPhone)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl15)
        Me.grdCtrlNew.Controls.Add(Me.lblpGrpAdd)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl14)
        Me.grdCtrlNew.Controls.Add(Me.lblNewType)
        Me.grdCtrlNew.Controls.Add(Me.cmbTranpo)
        Me.grdCtrlNew.Controls.Add(Me.lblTranpo)
        Me.grdCtrlNew.Controls.Add(Me.cmbCompany)
        Me.grdCtrlNew.Controls.Add(Me.lblCompany)
        Me.grdCtrlNew.Controls.Add(Me.txtRemTerms)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl11)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl10)
        Me.grdCtrlNew.Controls.Add(Me.cmbState)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl9)
        Me.grdCtrlNew.Controls.Add(Me.cmbCity)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl8)
        Me.grdCtrlNew.Controls.Add(Me.txtStreet)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl7)
        Me.grdCtrlNew.Controls.Add(Me.txtShop)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl6)
        Me.grdCtrlNew.Controls.Add(Me.lblAcGrp)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl4)
        Me.grdCtrlNew.Controls.Add(Me.txtCode)
        Me.grdCtrlNew.Controls.Add(Me.lblAcCode)
        Me.grdCtrlNew.Controls.Add(Me.txtAccount)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl2)
        Me.grdCtrlNew.Controls.Add(Me.btnBack)
        Me.grdCtrlNew.Controls.Add(Me.btnSave)
        Me.grdCtrlNew.Controls.Add(Me.cmbRefItem)
        Me.grdCtrlNew.Controls.Add(Me.txtAcGroups)
        Me.grdCtrlNew.Controls.Add(Me.cmbPartyGrp)
        Me.grdCtrlNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCtrlNew.Location = New System.Drawing.Point(0, 0)
        Me.grdCtrlNew.Name = "grdCtrlNew"
        Me.grdCtrlNew.Size = New System.Drawing.Size(998, 432)
        Me.grdCtrlNew.TabIndex = 8
        '
        'LabelControl17
        '
        Me.LabelControl17.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl17.Appearance.Options.UseFont = True
        Me.LabelControl17.Location = New System.Drawing.Point(610, 40)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(67, 16)
        Me.LabelControl17.TabIndex = 38
        Me.LabelControl17.Text = "Party Group"
        '
        'picGroup
        '
        Me.picGroup.EditValue = resources.GetObject("picGroup.EditValue")
        Me.picGroup.Location = New System.Drawing.Point(553, 25)
        Me.picGroup.Name = "picGroup"
        Me.picGroup.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picGroup.Properties.Appearance.Options.UseBackColor = True
        Me.picGroup.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picGroup.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.picGroup.Size = New System.Drawing.Size(51, 45)
        Me.picGroup.TabIndex = 37
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl16.Appearance.Options.UseFont = True
        Me.LabelControl16.Location = New System.Drawing.Point(758, 40)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(29, 16)
        Me.LabelControl16.TabIndex = 36
        Me.LabelControl16.Text = "Party"
        '
        'picNormal
        '
        Me.picNormal.EditValue = resources.GetObject("picNormal.EditValue")
        Me.picNormal.Location = New System.Drawing.Point(701, 25)
        Me.picNormal.Name = "picNormal"
        Me.picNormal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picNormal.Properties.Appearance.Options.UseBackColor = True
        Me.picNormal.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picNormal.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.picNormal.Size = New System.Drawing.Size(51, 45)
        Me.picNormal.TabIndex = 35
        '
        'CHK_COMM
        '
        Me.CHK_COMM.EditValue = True
        Me.CHK_COMM.EnterMoveNextControl = True
        Me.CHK_COMM.Location = New System.Drawing.Point(727, 227)
        Me.CHK_COMM.Name = "CHK_COMM"
        Me.CHK_COMM.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_COMM.Properties.Appearance.Options.UseFont = True
        Me.CHK_COMM.Properties.Caption = "&Collect Commission while payment"
        Me.CHK_COMM.Size = New System.Drawing.Size(225, 20)
        Me.CHK_COMM.TabIndex = 13
        '
        'btnaddnewGrp
        '
        Me.btnaddnewGrp.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaddnewGrp.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnaddnewGrp.Appearance.Options.UseFont = True
        Me.btnaddnewGrp.Appearance.Options.UseForeColor = True
        Me.btnaddnewGrp.Location = New System.Drawing.Point(589, 356)
        Me.btnaddnewGrp.Name = "btnaddnewGrp"
        Me.btnaddnewGrp.Size = New System.Drawing.Size(129, 23)
        Me.btnaddnewGrp.TabIndex = 34
        Me.btnaddnewGrp.Text = "New Group [F2]"
        '
        'TXT_BROK_PERC
        '
        Me.TXT_BROK_PERC.EditValue = "2.00"
        Me.TXT_BROK_PERC.EnterMoveNextControl = True
        Me.TXT_BROK_PERC.Location = New System.Drawing.Point(646, 227)
        Me.TXT_BROK_PERC.Name = "TXT_BROK_PERC"
        Me.TXT_BROK_PERC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROK_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROK_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BROK_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BROK_PERC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BROK_PERC.Properties.Mask.EditMask = "f2"
        Me.TXT_BROK_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BROK_PERC.Properties.MaxLength = 30
        Me.TXT_BROK_PERC.Size = New System.Drawing.Size(75, 22)
        Me.TXT_BROK_PERC.TabIndex = 12
        '
        'LBLBROKERA
        '
        Me.LBLBROKERA.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLBROKERA.Appearance.Options.UseFont = True
        Me.LBLBROKERA.Location = New System.Drawing.Point(543, 230)
        Me.LBLBROKERA.Name = "LBLBROKERA"
        Me.LBLBROKERA.Size = New System.Drawing.Size(79, 16)
        Me.LBLBROKERA.TabIndex = 33
        Me.LBLBROKERA.Text = "Brokerage %:"
        '
        'txtPhone
        '
        Me.txtPhone.EnterMoveNextControl = True
        Me.txtPhone.Location = New System.Drawing.Point(107, 227)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone.Properties.Appearance.Options.UseFont = True
        Me.txtPhone.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPhone.Properties.MaxLength = 30
        Me.txtPhone.Size = New System.Drawing.Size(334, 22)
        Me.txtPhone.TabIndex = 11
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl15.Appearance.Options.UseFont = True
        Me.LabelControl15.Location = New System.Drawing.Point(7, 230)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(40, 16)
        Me.LabelControl15.TabIndex = 33
        Me.LabelControl15.Text = "Phone:"
        '
        'lblpGrpAdd
        '
        Me.lblpGrpAdd.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpGrpAdd.Appearance.Options.UseFont = True
        Me.lblpGrpAdd.Appearance.Options.UseTextOptions = True
        Me.lblpGrpAdd.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblpGrpAdd.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblpGrpAdd.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblpGrpAdd.Location = New System.Drawing.Point(107, 259)
        Me.lblpGrpAdd.Name = "lblpGrpAdd"
        Me.lblpGrpAdd.Size = New System.Drawing.Size(334, 69)
        Me.lblpGrpAdd.TabIndex = 31
        Me.lblpGrpAdd.Text = "Address"
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl14.Appearance.Options.UseFont = True
        Me.LabelControl14.Location = New System.Drawing.Point(7, 258)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(88, 16)
        Me.LabelControl14.TabIndex = 30
        Me.LabelControl14.Text = "Party Grp. Add:"
        '
        'lblNewType
        '
        Me.lblNewType.Appearance.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewType.Appearance.Options.UseFont = True
        Me.lblNewType.Location = New System.Drawing.Point(7, 36)
        Me.lblNewType.Name = "lblNewType"
        Me.lblNewType.Size = New System.Drawing.Size(143, 21)
        Me.lblNewType.TabIndex = 29
        Me.lblNewType.Text = "Add New Customer"
        '
        'cmbTranpo
        '
        Me.cmbTranpo.EnterMoveNextControl = True
        Me.cmbTranpo.Location = New System.Drawing.Point(107, 201)
        Me.cmbTranpo.Name = "cmbTranpo"
        Me.cmbTranpo.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTranpo.Properties.Appearance.Options.UseFont = True
        Me.cmbTranpo.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTranpo.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbTranpo.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTranpo.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbTranpo.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTranpo.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbTranpo.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTranpo.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbTranpo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTranpo.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbTranpo.Properties.DropDownRows = 15
        Me.cmbTranpo.Size = New System.Drawing.Size(334, 22)
        Me.cmbTranpo.TabIndex = 9
        '
        'lblTranpo
        '
        Me.lblTranpo.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTranpo.Appearance.Options.UseFont = True
        Me.lblTranpo.Location = New System.Drawing.Point(7, 204)
        Me.lblTranpo.Name = "lblTranpo"
        Me.lblTranpo.Size = New System.Drawing.Size(61, 16)
        Me.lblTranpo.TabIndex = 27
        Me.lblTranpo.Text = "Transport:"
        '
        'cmbCompany
        '
        Me.cmbCompany.EnterMoveNextControl = True
        Me.cmbCompany.Location = New System.Drawing.Point(646, 201)
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbCompany.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.Properties.Appearance.Options.UseFont = True
        Me.cmbCompany.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbCompany.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbCompany.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbCompany.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbCompany.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCompany.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbCompany.Properties.DropDownRows = 15
        Me.cmbCompany.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCompany.Size = New System.Drawing.Size(334, 22)
        Me.cmbCompany.TabIndex = 10
        '
        'lblCompany
        '
        Me.lblCompany.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.Appearance.Options.UseFont = True
        Me.lblCompany.Location = New System.Drawing.Point(543, 204)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(89, 16)
        Me.lblCompany.TabIndex = 25
        Me.lblCompany.Text = "Company/Firm:"
        '
        'txtRemTerms
        '
        Me.txtRemTerms.EnterMoveNextControl = True
        Me.txtRemTerms.Location = New System.Drawing.Point(646, 176)
        Me.txtRemTerms.Name = "txtRemTerms"
        Me.txtRemTerms.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemTerms.Properties.Appearance.Options.UseFont = True
        Me.txtRemTerms.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRemTerms.Properties.MaxLength = 100
        Me.txtRemTerms.Size = New System.Drawing.Size(334, 22)
        Me.txtRemTerms.TabIndex = 8
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Location = New System.Drawing.Point(543, 179)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl11.TabIndex = 24
        Me.LabelControl11.Text = "Remarks/Terms:"
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(7, 179)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(94, 16)
        Me.LabelControl10.TabIndex = 22
        Me.LabelControl10.Text = "Reference/Item:"
        '
        'cmbState
        '
        Me.cmbState.EnterMoveNextControl = True
        Me.cmbState.Location = New System.Drawing.Point(646, 151)
        Me.cmbState.Name = "cmbState"
        Me.cmbState.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbState.Properties.Appearance.Options.UseFont = True
        Me.cmbState.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbState.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbState.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbState.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbState.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbState.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbState.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbState.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbState.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbState.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbState.Properties.DropDownRows = 15
        Me.cmbState.Properties.Items.AddRange(New Object() {"", "DRESS", "GARMENTS", "SAREE"})
        Me.cmbState.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbState.Size = New System.Drawing.Size(334, 22)
        Me.cmbState.TabIndex = 6
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Location = New System.Drawing.Point(543, 154)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(35, 16)
        Me.LabelControl9.TabIndex = 19
        Me.LabelControl9.Text = "State:"
        '
        'cmbCity
        '
        Me.cmbCity.EnterMoveNextControl = True
        Me.cmbCity.Location = New System.Drawing.Point(107, 151)
        Me.cmbCity.Name = "cmbCity"
        Me.cmbCity.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCity.Properties.Appearance.Options.UseFont = True
        Me.cmbCity.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCity.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbCity.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCity.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbCity.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCity.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbCity.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCity.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbCity.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCity.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbCity.Properties.DropDownRows = 15
        Me.cmbCity.Properties.Items.AddRange(New Object() {"", "DRESS", "GARMENTS", "SAREE"})
        Me.cmbCity.Size = New System.Drawing.Size(334, 22)
        Me.cmbCity.TabIndex = 5
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(7, 154)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(26, 16)
        Me.LabelControl8.TabIndex = 17
        Me.LabelControl8.Text = "City:"
        '
        'txtStreet
        '
        Me.txtStreet.EnterMoveNextControl = True
        Me.txtStreet.Location = New System.Drawing.Point(646, 126)
        Me.txtStreet.Name = "txtStreet"
        Me.txtStreet.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStreet.Properties.Appearance.Options.UseFont = True
        Me.txtStreet.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStreet.Properties.MaxLength = 50
        Me.txtStreet.Size = New System.Drawing.Size(334, 22)
        Me.txtStreet.TabIndex = 4
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(543, 129)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(74, 16)
        Me.LabelControl7.TabIndex = 16
        Me.LabelControl7.Text = "Street/Road:"
        '
        'txtShop
        '
        Me.txtShop.EnterMoveNextControl = True
        Me.txtShop.Location = New System.Drawing.Point(107, 126)
        Me.txtShop.Name = "txtShop"
        Me.txtShop.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShop.Properties.Appearance.Options.UseFont = True
        Me.txtShop.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtShop.Properties.MaxLength = 50
        Me.txtShop.Size = New System.Drawing.Size(334, 22)
        Me.txtShop.TabIndex = 3
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(7, 129)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(74, 16)
        Me.LabelControl6.TabIndex = 14
        Me.LabelControl6.Text = "Shop/Buldg.:"
        '
        'lblAcGrp
        '
        Me.lblAcGrp.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcGrp.Appearance.Options.UseFont = True
        Me.lblAcGrp.Location = New System.Drawing.Point(7, 79)
        Me.lblAcGrp.Name = "lblAcGrp"
        Me.lblAcGrp.Size = New System.Drawing.Size(78, 16)
        Me.lblAcGrp.TabIndex = 10
        Me.lblAcGrp.Text = "Account Grp.:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(543, 104)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(72, 16)
        Me.LabelControl4.TabIndex = 9
        Me.LabelControl4.Text = "Party Group:"
        '
        'txtCode
        '
        Me.txtCode.EnterMoveNextControl = True
        Me.txtCode.Location = New System.Drawing.Point(646, 76)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCode.Properties.Appearance.Options.UseFont = True
        Me.txtCode.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCode.Properties.MaxLength = 50
        Me.txtCode.Properties.ReadOnly = True
        Me.txtCode.Size = New System.Drawing.Size(109, 22)
        Me.txtCode.TabIndex = 14
        Me.txtCode.TabStop = False
        '
        'lblAcCode
        '
        Me.lblAcCode.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcCode.Appearance.Options.UseFont = True
        Me.lblAcCode.Location = New System.Drawing.Point(543, 79)
        Me.lblAcCode.Name = "lblAcCode"
        Me.lblAcCode.Size = New System.Drawing.Size(34, 16)
        Me.lblAcCode.TabIndex = 7
        Me.lblAcCode.Text = "Code:"
        '
        'txtAccount
        '
        Me.txtAccount.EnterMoveNextControl = True
        Me.txtAccount.Location = New System.Drawing.Point(107, 101)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAccount.Properties.Appearance.Options.UseFont = True
        Me.txtAccount.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAccount.Properties.MaxLength = 50
        Me.txtAccount.Size = New System.Drawing.Size(334, 22)
        Me.txtAccount.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(7, 104)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(50, 16)
        Me.LabelControl2.TabIndex = 6
        Me.LabelControl2.Text = "Account:"
        '
        'btnBack
        '
        Me.btnBack.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Appearance.Options.UseFont = True
        Me.btnBack.Location = New System.Drawing.Point(859, 356)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(129, 23)
        Me.btnBack.TabIndex = 13
        Me.btnBack.Text = "Back [Esc]"
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(724, 356)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(129, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'cmbRefItem
        '
        Me.cmbRefItem.EnterMoveNextControl = True
        Me.cmbRefItem.Location = New System.Drawing.Point(107, 176)
        Me.cmbRefItem.Name = "cmbRefItem"
        Me.cmbRefItem.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRefItem.Properties.Appearance.Options.UseFont = True
        Me.cmbRefItem.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbRefItem.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbRefItem.Properties.Items.AddRange(New Object() {"", "DRESS", "GARMENTS", "SAREE"})
        Me.cmbRefItem.Properties.MaxLength = 100
        Me.cmbRefItem.Size = New System.Drawing.Size(334, 22)
        Me.cmbRefItem.TabIndex = 7
        '
        'txtAcGroups
        '
        Me.txtAcGroups.EnterMoveNextControl = True
        Me.txtAcGroups.Location = New System.Drawing.Point(107, 76)
        Me.txtAcGroups.Name = "txtAcGroups"
        Me.txtAcGroups.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcGroups.Properties.Appearance.Options.UseFont = True
        Me.txtAcGroups.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcGroups.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtAcGroups.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcGroups.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtAcGroups.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcGroups.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtAcGroups.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAcGroups.Size = New System.Drawing.Size(334, 22)
        Me.txtAcGroups.TabIndex = 0
        Me.txtAcGroups.TabStop = False
        '
        'cmbPartyGrp
        '
        Me.cmbPartyGrp.EnterMoveNextControl = True
        Me.cmbPartyGrp.Location = New System.Drawing.Point(646, 101)
        Me.cmbPartyGrp.Name = "cmbPartyGrp"
        Me.cmbPartyGrp.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPartyGrp.Properties.Appearance.Options.UseFont = True
        Me.cmbPartyGrp.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPartyGrp.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbPartyGrp.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmbPartyGrp.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbPartyGrp.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmbPartyGrp.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbPartyGrp.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmbPartyGrp.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbPartyGrp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbPartyGrp.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbPartyGrp.Properties.DropDownRows = 15
        Me.cmbPartyGrp.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", Nothing, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", Nothing, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", Nothing, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", Nothing, -1)})
        Me.cmbPartyGrp.Properties.LargeImages = Me.ImgList
        Me.cmbPartyGrp.Properties.SmallImages = Me.ImgList
        Me.cmbPartyGrp.Size = New System.Drawing.Size(334, 22)
        Me.cmbPartyGrp.TabIndex = 2
        '
        'ImgList
        '
        Me.ImgList.ImageStream = CType(resources.GetObject("ImgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgList.Images.SetKeyName(0, "user16.png")
        Me.ImgList.Images.SetKeyName(1, "16-Group-icon.png")
        '
        'tbPageacgrpNew
        '
        Me.tbPageacgrpNew.Controls.Add(Me.GroupControl1)
        Me.tbPageacgrpNew.Name = "tbPageacgrpNew"
        Me.tbPageacgrpNew.Size = New System.Drawing.Size(998, 432)
        Me.tbPageacgrpNew.Text = "tbPageAdNew"
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.LabelControl12)
        Me.GroupControl1.Controls.Add(Me.txtGrpPrefix)
        Me.GroupControl1.Controls.Add(Me.LabelControl5)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.cmbGrpType)
        Me.GroupControl1.Controls.Add(Me.LabelControl13)
        Me.GroupControl1.Controls.Add(Me.lblAcGrpName)
        Me.GroupControl1.Controls.Add(Me.btnAcGrpBack)
        Me.GroupControl1.Controls.Add(Me.btnAcgrpSave)
        Me.GroupControl1.Controls.Add(Me.cmbAcGroupNew)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(998, 432)
        Me.GroupControl1.TabIndex = 9
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Location = New System.Drawing.Point(377, 190)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(261, 13)
        Me.LabelControl12.TabIndex = 34
        Me.LabelControl12.Text = " Characters, which start with the account code"
        '
        'txtGrpPrefix
        '
        Me.txtGrpPrefix.EnterMoveNextControl = True
        Me.txtGrpPrefix.Location = New System.Drawing.Point(321, 185)
        Me.txtGrpPrefix.Name = "txtGrpPrefix"
        Me.txtGrpPrefix.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrpPrefix.Properties.Appearance.Options.UseFont = True
        Me.txtGrpPrefix.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGrpPrefix.Properties.MaxLength = 2
        Me.txtGrpPrefix.Size = New System.Drawing.Size(50, 22)
        Me.txtGrpPrefix.TabIndex = 2
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(221, 188)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(37, 16)
        Me.LabelControl5.TabIndex = 33
        Me.LabelControl5.Text = "Prefix:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(221, 163)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(71, 16)
        Me.LabelControl3.TabIndex = 31
        Me.LabelControl3.Text = "Group Type:"
        '
        'cmbGrpType
        '
        Me.cmbGrpType.EnterMoveNextControl = True
        Me.cmbGrpType.Location = New System.Drawing.Point(321, 160)
        Me.cmbGrpType.Name = "cmbGrpType"
        Me.cmbGrpType.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrpType.Properties.Appearance.Options.UseFont = True
        Me.cmbGrpType.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrpType.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbGrpType.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrpType.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbGrpType.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrpType.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbGrpType.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrpType.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbGrpType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbGrpType.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbGrpType.Properties.DropDownRows = 15
        Me.cmbGrpType.Properties.Items.AddRange(New Object() {"Trading Account", "Profit & Loss Account", "Balance Sheet"})
        Me.cmbGrpType.Properties.ReadOnly = True
        Me.cmbGrpType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbGrpType.Size = New System.Drawing.Size(334, 22)
        Me.cmbGrpType.TabIndex = 1
        Me.cmbGrpType.TabStop = False
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Location = New System.Drawing.Point(7, 36)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(181, 21)
        Me.LabelControl13.TabIndex = 29
        Me.LabelControl13.Text = "Add New Account Group"
        '
        'lblAcGrpName
        '
        Me.lblAcGrpName.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcGrpName.Appearance.Options.UseFont = True
        Me.lblAcGrpName.Location = New System.Drawing.Point(221, 138)
        Me.lblAcGrpName.Name = "lblAcGrpName"
        Me.lblAcGrpName.Size = New System.Drawing.Size(88, 16)
        Me.lblAcGrpName.TabIndex = 6
        Me.lblAcGrpName.Text = "Account Group:"
        '
        'btnAcGrpBack
        '
        Me.btnAcGrpBack.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAcGrpBack.Appearance.Options.UseFont = True
        Me.btnAcGrpBack.Location = New System.Drawing.Point(859, 356)
        Me.btnAcGrpBack.Name = "btnAcGrpBack"
        Me.btnAcGrpBack.Size = New System.Drawing.Size(129, 23)
        Me.btnAcGrpBack.TabIndex = 4
        Me.btnAcGrpBack.Text = "Back [Esc]"
        '
        'btnAcgrpSave
        '
        Me.btnAcgrpSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAcgrpSave.Appearance.Options.UseFont = True
        Me.btnAcgrpSave.Location = New System.Drawing.Point(724, 356)
        Me.btnAcgrpSave.Name = "btnAcgrpSave"
        Me.btnAcgrpSave.Size = New System.Drawing.Size(129, 23)
        Me.btnAcgrpSave.TabIndex = 3
        Me.btnAcgrpSave.Text = "Save [Ctrl+S]"
        '
        'cmbAcGroupNew
        '
        Me.cmbAcGroupNew.EnterMoveNextControl = True
        Me.cmbAcGroupNew.Location = New System.Drawing.Point(321, 135)
        Me.cmbAcGroupNew.Name = "cmbAcGroupNew"
        Me.cmbAcGroupNew.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAcGroupNew.Properties.Appearance.Options.UseFont = True
        Me.cmbAcGroupNew.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAcGroupNew.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbAcGroupNew.Properties.MaxLength = 35
        Me.cmbAcGroupNew.Size = New System.Drawing.Size(334, 22)
        Me.cmbAcGroupNew.TabIndex = 0
        '
        'tbPageLedger
        '
        Me.tbPageLedger.Controls.Add(Me.GroupControl2)
        Me.tbPageLedger.Name = "tbPageLedger"
        Me.tbPageLedger.Size = New System.Drawing.Size(998, 432)
        Me.tbPageLedger.Text = "tbPageLedger"
        '
        'GroupControl2
        '
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.Controls.Add(Me.flxTotal)
        Me.GroupControl2.Controls.Add(Me.flxLedger)
        Me.GroupControl2.Controls.Add(Me.btnLedgerBack)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl2.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(998, 432)
        Me.GroupControl2.TabIndex = 10
        Me.GroupControl2.Text = "General Ledger"
        '
        'flxTotal
        '
        Me.flxTotal.AllowEditing = False
        Me.flxTotal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxTotal.ColumnInfo = "1,1,0,0,0,105,Columns:"
        Me.flxTotal.Enabled = False
        Me.flxTotal.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxTotal.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flxTotal.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxTotal.Location = New System.Drawing.Point(5, 325)
        Me.flxTotal.Name = "flxTotal"
        Me.flxTotal.Rows.Count = 1
        Me.flxTotal.Rows.DefaultSize = 21
        Me.flxTotal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxTotal.ShowCellLabels = True
        Me.flxTotal.Size = New System.Drawing.Size(984, 25)
        Me.flxTotal.StyleInfo = resources.GetString("flxTotal.StyleInfo")
        Me.flxTotal.TabIndex = 6
        Me.flxTotal.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flxLedger
        '
        Me.flxLedger.AllowEditing = False
        Me.flxLedger.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxLedger.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flxLedger.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxLedger.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flxLedger.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxLedger.Location = New System.Drawing.Point(5, 26)
        Me.flxLedger.Name = "flxLedger"
        Me.flxLedger.Rows.DefaultSize = 21
        Me.flxLedger.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxLedger.ShowCellLabels = True
        Me.flxLedger.Size = New System.Drawing.Size(984, 297)
        Me.flxLedger.StyleInfo = resources.GetString("flxLedger.StyleInfo")
        Me.flxLedger.TabIndex = 5
        Me.flxLedger.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'btnLedgerBack
        '
        Me.btnLedgerBack.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLedgerBack.Appearance.Options.UseFont = True
        Me.btnLedgerBack.Location = New System.Drawing.Point(859, 356)
        Me.btnLedgerBack.Name = "btnLedgerBack"
        Me.btnLedgerBack.Size = New System.Drawing.Size(129, 23)
        Me.btnLedgerBack.TabIndex = 4
        Me.btnLedgerBack.Text = "Back [Esc]"
        '
        'lblAcGroup
        '
        Me.lblAcGroup.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcGroup.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblAcGroup.Appearance.Options.UseFont = True
        Me.lblAcGroup.Appearance.Options.UseForeColor = True
        Me.lblAcGroup.Location = New System.Drawing.Point(733, 339)
        Me.lblAcGroup.Name = "lblAcGroup"
        Me.lblAcGroup.Size = New System.Drawing.Size(10, 14)
        Me.lblAcGroup.TabIndex = 25
        Me.lblAcGroup.Text = "#"
        '
        'xtraLister
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1000, 457)
        Me.Controls.Add(Me.tabCtrl)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.IconOptions.ShowIcon = False
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraLister"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraLister"
        CType(Me.flxLister, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCtrl.ResumeLayout(False)
        Me.grpCtrl.PerformLayout()
        CType(Me.CHK_ALL_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FIELDS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_COMN_LEDGER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCtrl.ResumeLayout(False)
        Me.tbPageList.ResumeLayout(False)
        Me.tbPageAdNew.ResumeLayout(False)
        CType(Me.grdCtrlNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grdCtrlNew.ResumeLayout(False)
        Me.grdCtrlNew.PerformLayout()
        CType(Me.picGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNormal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_COMM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROK_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTranpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemTerms.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStreet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRefItem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAcGroups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPartyGrp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPageacgrpNew.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.txtGrpPrefix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbGrpType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAcGroupNew.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPageLedger.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.flxTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxLedger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
