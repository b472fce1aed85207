Partial Class acLister
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(acLister))
        Me.flxLister = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.grpCtrl = New DevExpress.XtraEditors.GroupControl()
        Me.LBL_ACGRP = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_SRC_FILTER = New DevExpress.XtraEditors.LabelControl()
        Me.RB_FILTER = New DevExpress.XtraEditors.RadioGroup()
        Me.CHK_SRC_CONTAIN = New DevExpress.XtraEditors.CheckEdit()
        Me.LBL_BALANCE = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_CST = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_PAN = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_TRANP = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_BROK_ADD = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_BROKER = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_PHONE = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_GROUP = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_COMN_LEDGER = New DevExpress.XtraEditors.CheckEdit()
        Me.BTN_LEDGER = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_ADD_NEW = New DevExpress.XtraEditors.SimpleButton()
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
        Me.txtSearch = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_SELECT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.tabCtrl = New DevExpress.XtraTab.XtraTabControl()
        Me.tbPageList = New DevExpress.XtraTab.XtraTabPage()
        Me.tbPageAdNew = New DevExpress.XtraTab.XtraTabPage()
        Me.grdCtrlNew = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.picGroup = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.picNormal = New DevExpress.XtraEditors.PictureEdit()
        Me.btnaddnewGrp = New DevExpress.XtraEditors.SimpleButton()
        Me.txtPhone = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.lblpGrpAdd = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.lblNewType = New DevExpress.XtraEditors.LabelControl()
        Me.cmbTranpo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblTranpo = New DevExpress.XtraEditors.LabelControl()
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
        Me.cmbPartyGrp = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.ImgList = New System.Windows.Forms.ImageList(Me.components)
        Me.txtAcGroups = New DevExpress.XtraEditors.ComboBoxEdit()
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
        CType(Me.flxLister, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCtrl.SuspendLayout()
        CType(Me.RB_FILTER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SRC_CONTAIN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTranpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStreet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRefItem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPartyGrp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAcGroups.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.flxLister.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flxLister.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxLister.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flxLister.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxLister.Location = New System.Drawing.Point(5, 55)
        Me.flxLister.Name = "flxLister"
        Me.flxLister.Rows.DefaultSize = 21
        Me.flxLister.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxLister.ShowCellLabels = True
        Me.flxLister.Size = New System.Drawing.Size(884, 301)
        Me.flxLister.TabIndex = 1
        '
        'grpCtrl
        '
        Me.grpCtrl.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCtrl.AppearanceCaption.Options.UseFont = True
        Me.grpCtrl.Controls.Add(Me.LBL_ACGRP)
        Me.grpCtrl.Controls.Add(Me.LBL_SRC_FILTER)
        Me.grpCtrl.Controls.Add(Me.RB_FILTER)
        Me.grpCtrl.Controls.Add(Me.CHK_SRC_CONTAIN)
        Me.grpCtrl.Controls.Add(Me.LBL_BALANCE)
        Me.grpCtrl.Controls.Add(Me.LabelControl22)
        Me.grpCtrl.Controls.Add(Me.LabelControl11)
        Me.grpCtrl.Controls.Add(Me.LabelControl24)
        Me.grpCtrl.Controls.Add(Me.LBL_CST)
        Me.grpCtrl.Controls.Add(Me.LBL_PAN)
        Me.grpCtrl.Controls.Add(Me.LabelControl23)
        Me.grpCtrl.Controls.Add(Me.LBL_TRANP)
        Me.grpCtrl.Controls.Add(Me.LabelControl18)
        Me.grpCtrl.Controls.Add(Me.LabelControl21)
        Me.grpCtrl.Controls.Add(Me.LabelControl20)
        Me.grpCtrl.Controls.Add(Me.LabelControl19)
        Me.grpCtrl.Controls.Add(Me.LBL_BROK_ADD)
        Me.grpCtrl.Controls.Add(Me.LBL_BROKER)
        Me.grpCtrl.Controls.Add(Me.LBL_PHONE)
        Me.grpCtrl.Controls.Add(Me.LBL_GROUP)
        Me.grpCtrl.Controls.Add(Me.CHK_COMN_LEDGER)
        Me.grpCtrl.Controls.Add(Me.BTN_LEDGER)
        Me.grpCtrl.Controls.Add(Me.BTN_ADD_NEW)
        Me.grpCtrl.Controls.Add(Me.lblMessage)
        Me.grpCtrl.Controls.Add(Me.txtSearch)
        Me.grpCtrl.Controls.Add(Me.LabelControl1)
        Me.grpCtrl.Controls.Add(Me.BTN_SELECT)
        Me.grpCtrl.Controls.Add(Me.BTN_CANCEL)
        Me.grpCtrl.Controls.Add(Me.flxLister)
        Me.grpCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpCtrl.Location = New System.Drawing.Point(0, 0)
        Me.grpCtrl.Name = "grpCtrl"
        Me.grpCtrl.Size = New System.Drawing.Size(898, 478)
        Me.grpCtrl.TabIndex = 7
        Me.grpCtrl.Text = "GroupControl1"
        '
        'LBL_ACGRP
        '
        Me.LBL_ACGRP.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ACGRP.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_ACGRP.Appearance.Options.UseFont = True
        Me.LBL_ACGRP.Appearance.Options.UseForeColor = True
        Me.LBL_ACGRP.Location = New System.Drawing.Point(5, 453)
        Me.LBL_ACGRP.Name = "LBL_ACGRP"
        Me.LBL_ACGRP.Size = New System.Drawing.Size(11, 18)
        Me.LBL_ACGRP.TabIndex = 30
        Me.LBL_ACGRP.Text = "#"
        '
        'LBL_SRC_FILTER
        '
        Me.LBL_SRC_FILTER.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_SRC_FILTER.Appearance.Options.UseFont = True
        Me.LBL_SRC_FILTER.Location = New System.Drawing.Point(528, 31)
        Me.LBL_SRC_FILTER.Name = "LBL_SRC_FILTER"
        Me.LBL_SRC_FILTER.Size = New System.Drawing.Size(103, 16)
        Me.LBL_SRC_FILTER.TabIndex = 29
        Me.LBL_SRC_FILTER.Text = "Search filter [F4]:"
        '
        'RB_FILTER
        '
        Me.RB_FILTER.EditValue = True
        Me.RB_FILTER.Location = New System.Drawing.Point(636, 28)
        Me.RB_FILTER.Name = "RB_FILTER"
        Me.RB_FILTER.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RB_FILTER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_FILTER.Properties.Appearance.Options.UseBackColor = True
        Me.RB_FILTER.Properties.Appearance.Options.UseFont = True
        Me.RB_FILTER.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RB_FILTER.Properties.Columns = 3
        Me.RB_FILTER.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "in Name"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "in City"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "in Address")})
        Me.RB_FILTER.Size = New System.Drawing.Size(253, 23)
        Me.RB_FILTER.TabIndex = 18
        '
        'CHK_SRC_CONTAIN
        '
        Me.CHK_SRC_CONTAIN.Location = New System.Drawing.Point(378, 29)
        Me.CHK_SRC_CONTAIN.Name = "CHK_SRC_CONTAIN"
        Me.CHK_SRC_CONTAIN.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_SRC_CONTAIN.Properties.Appearance.Options.UseFont = True
        Me.CHK_SRC_CONTAIN.Properties.Caption = "Contain Search [F3]"
        Me.CHK_SRC_CONTAIN.Size = New System.Drawing.Size(139, 20)
        Me.CHK_SRC_CONTAIN.TabIndex = 17
        Me.CHK_SRC_CONTAIN.TabStop = False
        '
        'LBL_BALANCE
        '
        Me.LBL_BALANCE.Appearance.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_BALANCE.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LBL_BALANCE.Appearance.Options.UseFont = True
        Me.LBL_BALANCE.Appearance.Options.UseForeColor = True
        Me.LBL_BALANCE.Appearance.Options.UseTextOptions = True
        Me.LBL_BALANCE.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LBL_BALANCE.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBL_BALANCE.Location = New System.Drawing.Point(747, 363)
        Me.LBL_BALANCE.Name = "LBL_BALANCE"
        Me.LBL_BALANCE.Size = New System.Drawing.Size(142, 34)
        Me.LBL_BALANCE.TabIndex = 28
        Me.LBL_BALANCE.Text = "#"
        '
        'LabelControl22
        '
        Me.LabelControl22.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl22.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl22.Appearance.Options.UseFont = True
        Me.LabelControl22.Appearance.Options.UseForeColor = True
        Me.LabelControl22.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl22.Location = New System.Drawing.Point(686, 363)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(55, 34)
        Me.LabelControl22.TabIndex = 27
        Me.LabelControl22.Text = "Balance:"
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Appearance.Options.UseForeColor = True
        Me.LabelControl11.Location = New System.Drawing.Point(395, 403)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(39, 14)
        Me.LabelControl11.TabIndex = 26
        Me.LabelControl11.Text = "GSTIN:"
        '
        'LabelControl24
        '
        Me.LabelControl24.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl24.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl24.Appearance.Options.UseFont = True
        Me.LabelControl24.Appearance.Options.UseForeColor = True
        Me.LabelControl24.Location = New System.Drawing.Point(395, 383)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(27, 14)
        Me.LabelControl24.TabIndex = 24
        Me.LabelControl24.Text = "PAN:"
        '
        'LBL_CST
        '
        Me.LBL_CST.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_CST.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LBL_CST.Appearance.Options.UseFont = True
        Me.LBL_CST.Appearance.Options.UseForeColor = True
        Me.LBL_CST.Location = New System.Drawing.Point(456, 403)
        Me.LBL_CST.Name = "LBL_CST"
        Me.LBL_CST.Size = New System.Drawing.Size(43, 14)
        Me.LBL_CST.TabIndex = 25
        Me.LBL_CST.Text = "Phone:"
        '
        'LBL_PAN
        '
        Me.LBL_PAN.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PAN.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LBL_PAN.Appearance.Options.UseFont = True
        Me.LBL_PAN.Appearance.Options.UseForeColor = True
        Me.LBL_PAN.Location = New System.Drawing.Point(456, 383)
        Me.LBL_PAN.Name = "LBL_PAN"
        Me.LBL_PAN.Size = New System.Drawing.Size(43, 14)
        Me.LBL_PAN.TabIndex = 25
        Me.LBL_PAN.Text = "Phone:"
        '
        'LabelControl23
        '
        Me.LabelControl23.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl23.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl23.Appearance.Options.UseFont = True
        Me.LabelControl23.Appearance.Options.UseForeColor = True
        Me.LabelControl23.Location = New System.Drawing.Point(395, 363)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(57, 14)
        Me.LabelControl23.TabIndex = 23
        Me.LabelControl23.Text = "Transport:"
        '
        'LBL_TRANP
        '
        Me.LBL_TRANP.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TRANP.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LBL_TRANP.Appearance.Options.UseFont = True
        Me.LBL_TRANP.Appearance.Options.UseForeColor = True
        Me.LBL_TRANP.Location = New System.Drawing.Point(456, 363)
        Me.LBL_TRANP.Name = "LBL_TRANP"
        Me.LBL_TRANP.Size = New System.Drawing.Size(39, 14)
        Me.LBL_TRANP.TabIndex = 21
        Me.LBL_TRANP.Text = "Phone:"
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl18.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl18.Appearance.Options.UseFont = True
        Me.LabelControl18.Appearance.Options.UseForeColor = True
        Me.LabelControl18.Location = New System.Drawing.Point(6, 362)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(41, 14)
        Me.LabelControl18.TabIndex = 20
        Me.LabelControl18.Text = "Group:"
        '
        'LabelControl21
        '
        Me.LabelControl21.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl21.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl21.Appearance.Options.UseFont = True
        Me.LabelControl21.Appearance.Options.UseForeColor = True
        Me.LabelControl21.Location = New System.Drawing.Point(6, 423)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(47, 14)
        Me.LabelControl21.TabIndex = 19
        Me.LabelControl21.Text = "Address:"
        '
        'LabelControl20
        '
        Me.LabelControl20.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl20.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl20.Appearance.Options.UseFont = True
        Me.LabelControl20.Appearance.Options.UseForeColor = True
        Me.LabelControl20.Location = New System.Drawing.Point(5, 403)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(44, 14)
        Me.LabelControl20.TabIndex = 19
        Me.LabelControl20.Text = "Broker:"
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl19.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl19.Appearance.Options.UseFont = True
        Me.LabelControl19.Appearance.Options.UseForeColor = True
        Me.LabelControl19.Location = New System.Drawing.Point(5, 383)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(39, 14)
        Me.LabelControl19.TabIndex = 19
        Me.LabelControl19.Text = "Phone:"
        '
        'LBL_BROK_ADD
        '
        Me.LBL_BROK_ADD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_BROK_ADD.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LBL_BROK_ADD.Appearance.Options.UseFont = True
        Me.LBL_BROK_ADD.Appearance.Options.UseForeColor = True
        Me.LBL_BROK_ADD.Location = New System.Drawing.Point(57, 423)
        Me.LBL_BROK_ADD.Name = "LBL_BROK_ADD"
        Me.LBL_BROK_ADD.Size = New System.Drawing.Size(39, 14)
        Me.LBL_BROK_ADD.TabIndex = 19
        Me.LBL_BROK_ADD.Text = "Phone:"
        '
        'LBL_BROKER
        '
        Me.LBL_BROKER.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_BROKER.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LBL_BROKER.Appearance.Options.UseFont = True
        Me.LBL_BROKER.Appearance.Options.UseForeColor = True
        Me.LBL_BROKER.Location = New System.Drawing.Point(57, 403)
        Me.LBL_BROKER.Name = "LBL_BROKER"
        Me.LBL_BROKER.Size = New System.Drawing.Size(39, 14)
        Me.LBL_BROKER.TabIndex = 19
        Me.LBL_BROKER.Text = "Phone:"
        '
        'LBL_PHONE
        '
        Me.LBL_PHONE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PHONE.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LBL_PHONE.Appearance.Options.UseFont = True
        Me.LBL_PHONE.Appearance.Options.UseForeColor = True
        Me.LBL_PHONE.Location = New System.Drawing.Point(56, 383)
        Me.LBL_PHONE.Name = "LBL_PHONE"
        Me.LBL_PHONE.Size = New System.Drawing.Size(39, 14)
        Me.LBL_PHONE.TabIndex = 19
        Me.LBL_PHONE.Text = "Phone:"
        '
        'LBL_GROUP
        '
        Me.LBL_GROUP.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_GROUP.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LBL_GROUP.Appearance.Options.UseFont = True
        Me.LBL_GROUP.Appearance.Options.UseForeColor = True
        Me.LBL_GROUP.Location = New System.Drawing.Point(57, 362)
        Me.LBL_GROUP.Name = "LBL_GROUP"
        Me.LBL_GROUP.Size = New System.Drawing.Size(39, 14)
        Me.LBL_GROUP.TabIndex = 19
        Me.LBL_GROUP.Text = "Phone:"
        '
        'CHK_COMN_LEDGER
        '
        Me.CHK_COMN_LEDGER.Location = New System.Drawing.Point(214, 454)
        Me.CHK_COMN_LEDGER.Name = "CHK_COMN_LEDGER"
        Me.CHK_COMN_LEDGER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_COMN_LEDGER.Properties.Appearance.Options.UseFont = True
        Me.CHK_COMN_LEDGER.Properties.Caption = "All Companies [F6]"
        Me.CHK_COMN_LEDGER.Size = New System.Drawing.Size(133, 20)
        Me.CHK_COMN_LEDGER.TabIndex = 16
        '
        'BTN_LEDGER
        '
        Me.BTN_LEDGER.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LEDGER.Appearance.ForeColor = System.Drawing.Color.Black
        Me.BTN_LEDGER.Appearance.Options.UseFont = True
        Me.BTN_LEDGER.Appearance.Options.UseForeColor = True
        Me.BTN_LEDGER.Location = New System.Drawing.Point(353, 454)
        Me.BTN_LEDGER.Name = "BTN_LEDGER"
        Me.BTN_LEDGER.Size = New System.Drawing.Size(129, 23)
        Me.BTN_LEDGER.TabIndex = 14
        Me.BTN_LEDGER.Text = "Ledger [Ctrl+L]"
        '
        'BTN_ADD_NEW
        '
        Me.BTN_ADD_NEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_ADD_NEW.Appearance.ForeColor = System.Drawing.Color.Black
        Me.BTN_ADD_NEW.Appearance.Options.UseFont = True
        Me.BTN_ADD_NEW.Appearance.Options.UseForeColor = True
        Me.BTN_ADD_NEW.Location = New System.Drawing.Point(488, 454)
        Me.BTN_ADD_NEW.Name = "BTN_ADD_NEW"
        Me.BTN_ADD_NEW.Size = New System.Drawing.Size(129, 23)
        Me.BTN_ADD_NEW.TabIndex = 13
        Me.BTN_ADD_NEW.Text = "New Account [F2]"
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Appearance.Options.UseFont = True
        Me.lblMessage.Appearance.Options.UseForeColor = True
        Me.lblMessage.Location = New System.Drawing.Point(182, 31)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(90, 16)
        Me.lblMessage.TabIndex = 12
        Me.lblMessage.Text = "Search Result"
        '
        'txtSearch
        '
        Me.txtSearch.EditValue = " "
        Me.txtSearch.Location = New System.Drawing.Point(56, 28)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Properties.Appearance.Options.UseFont = True
        Me.txtSearch.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSearch.Size = New System.Drawing.Size(120, 22)
        Me.txtSearch.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 31)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(45, 16)
        Me.LabelControl1.TabIndex = 10
        Me.LabelControl1.Text = "Search:"
        '
        'BTN_SELECT
        '
        Me.BTN_SELECT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SELECT.Appearance.Options.UseFont = True
        Me.BTN_SELECT.Location = New System.Drawing.Point(623, 454)
        Me.BTN_SELECT.Name = "BTN_SELECT"
        Me.BTN_SELECT.Size = New System.Drawing.Size(129, 23)
        Me.BTN_SELECT.TabIndex = 2
        Me.BTN_SELECT.Text = "Select [Enter]"
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(758, 454)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(129, 23)
        Me.BTN_CANCEL.TabIndex = 3
        Me.BTN_CANCEL.Text = "Cancel [Esc]"
        '
        'tabCtrl
        '
        Me.tabCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCtrl.Location = New System.Drawing.Point(0, 0)
        Me.tabCtrl.Name = "tabCtrl"
        Me.tabCtrl.SelectedTabPage = Me.tbPageList
        Me.tabCtrl.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.[True]
        Me.tabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.tabCtrl.Size = New System.Drawing.Size(900, 503)
        Me.tabCtrl.TabIndex = 8
        Me.tabCtrl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbPageList, Me.tbPageAdNew, Me.tbPageacgrpNew, Me.tbPageLedger})
        '
        'tbPageList
        '
        Me.tbPageList.Controls.Add(Me.grpCtrl)
        Me.tbPageList.Name = "tbPageList"
        Me.tbPageList.Size = New System.Drawing.Size(898, 478)
        Me.tbPageList.Text = "tbPageList"
        '
        'tbPageAdNew
        '
        Me.tbPageAdNew.Controls.Add(Me.grdCtrlNew)
        Me.tbPageAdNew.Name = "tbPageAdNew"
        Me.tbPageAdNew.Size = New System.Drawing.Size(898, 478)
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
        Me.grdCtrlNew.Controls.Add(Me.btnaddnewGrp)
        Me.grdCtrlNew.Controls.Add(Me.txtPhone)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl15)
        Me.grdCtrlNew.Controls.Add(Me.lblpGrpAdd)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl14)
        Me.grdCtrlNew.Controls.Add(Me.lblNewType)
        Me.grdCtrlNew.Controls.Add(Me.cmbTranpo)
        Me.grdCtrlNew.Controls.Add(Me.lblTranpo)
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
        Me.grdCtrlNew.Controls.Add(Me.cmbPartyGrp)
        Me.grdCtrlNew.Controls.Add(Me.txtAcGroups)
        Me.grdCtrlNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCtrlNew.Location = New System.Drawing.Point(0, 0)
        Me.grdCtrlNew.Name = "grdCtrlNew"
        Me.grdCtrlNew.Size = New System.Drawing.Size(898, 478)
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
        Me.picGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.picGroup.EditValue = CType(resources.GetObject("picGroup.EditValue"), Object)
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
        Me.picNormal.Cursor = System.Windows.Forms.Cursors.Default
        Me.picNormal.EditValue = CType(resources.GetObject("picNormal.EditValue"), Object)
        Me.picNormal.Location = New System.Drawing.Point(701, 25)
        Me.picNormal.Name = "picNormal"
        Me.picNormal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picNormal.Properties.Appearance.Options.UseBackColor = True
        Me.picNormal.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picNormal.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.picNormal.Size = New System.Drawing.Size(51, 45)
        Me.picNormal.TabIndex = 35
        '
        'btnaddnewGrp
        '
        Me.btnaddnewGrp.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaddnewGrp.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnaddnewGrp.Appearance.Options.UseFont = True
        Me.btnaddnewGrp.Appearance.Options.UseForeColor = True
        Me.btnaddnewGrp.Location = New System.Drawing.Point(488, 454)
        Me.btnaddnewGrp.Name = "btnaddnewGrp"
        Me.btnaddnewGrp.Size = New System.Drawing.Size(129, 23)
        Me.btnaddnewGrp.TabIndex = 34
        Me.btnaddnewGrp.Text = "New Group [F2]"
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
        Me.lblpGrpAdd.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.cmbState.Location = New System.Drawing.Point(553, 151)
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
        Me.LabelControl9.Location = New System.Drawing.Point(450, 154)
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
        Me.txtStreet.Location = New System.Drawing.Point(553, 126)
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
        Me.LabelControl7.Location = New System.Drawing.Point(450, 129)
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
        Me.LabelControl4.Location = New System.Drawing.Point(450, 104)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(72, 16)
        Me.LabelControl4.TabIndex = 9
        Me.LabelControl4.Text = "Party Group:"
        '
        'txtCode
        '
        Me.txtCode.EnterMoveNextControl = True
        Me.txtCode.Location = New System.Drawing.Point(553, 76)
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
        Me.lblAcCode.Location = New System.Drawing.Point(450, 79)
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
        Me.btnBack.Location = New System.Drawing.Point(758, 454)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(129, 23)
        Me.btnBack.TabIndex = 13
        Me.btnBack.Text = "Back [Esc]"
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(623, 454)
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
        'cmbPartyGrp
        '
        Me.cmbPartyGrp.EnterMoveNextControl = True
        Me.cmbPartyGrp.Location = New System.Drawing.Point(553, 101)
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
        'txtAcGroups
        '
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
        Me.txtAcGroups.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtAcGroups.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAcGroups.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtAcGroups.Size = New System.Drawing.Size(334, 22)
        Me.txtAcGroups.TabIndex = 0
        Me.txtAcGroups.TabStop = False
        '
        'tbPageacgrpNew
        '
        Me.tbPageacgrpNew.Controls.Add(Me.GroupControl1)
        Me.tbPageacgrpNew.Name = "tbPageacgrpNew"
        Me.tbPageacgrpNew.Size = New System.Drawing.Size(898, 478)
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
        Me.GroupControl1.Size = New System.Drawing.Size(898, 478)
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
        Me.btnAcGrpBack.Location = New System.Drawing.Point(758, 454)
        Me.btnAcGrpBack.Name = "btnAcGrpBack"
        Me.btnAcGrpBack.Size = New System.Drawing.Size(129, 23)
        Me.btnAcGrpBack.TabIndex = 4
        Me.btnAcGrpBack.Text = "Back [Esc]"
        '
        'btnAcgrpSave
        '
        Me.btnAcgrpSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAcgrpSave.Appearance.Options.UseFont = True
        Me.btnAcgrpSave.Location = New System.Drawing.Point(623, 454)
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
        Me.tbPageLedger.Size = New System.Drawing.Size(898, 478)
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
        Me.GroupControl2.Size = New System.Drawing.Size(898, 478)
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
        Me.flxTotal.Location = New System.Drawing.Point(5, 423)
        Me.flxTotal.Name = "flxTotal"
        Me.flxTotal.Rows.Count = 1
        Me.flxTotal.Rows.DefaultSize = 21
        Me.flxTotal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxTotal.ShowCellLabels = True
        Me.flxTotal.Size = New System.Drawing.Size(884, 25)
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
        Me.flxLedger.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flxLedger.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxLedger.Location = New System.Drawing.Point(5, 27)
        Me.flxLedger.Name = "flxLedger"
        Me.flxLedger.Rows.DefaultSize = 21
        Me.flxLedger.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxLedger.ShowCellLabels = True
        Me.flxLedger.Size = New System.Drawing.Size(884, 395)
        Me.flxLedger.TabIndex = 5
        '
        'btnLedgerBack
        '
        Me.btnLedgerBack.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLedgerBack.Appearance.Options.UseFont = True
        Me.btnLedgerBack.Location = New System.Drawing.Point(758, 454)
        Me.btnLedgerBack.Name = "btnLedgerBack"
        Me.btnLedgerBack.Size = New System.Drawing.Size(129, 23)
        Me.btnLedgerBack.TabIndex = 4
        Me.btnLedgerBack.Text = "Back [Esc]"
        '
        'acLister
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(900, 503)
        Me.Controls.Add(Me.tabCtrl)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.IconOptions.ShowIcon = False
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "acLister"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraLister"
        CType(Me.flxLister, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCtrl.ResumeLayout(False)
        Me.grpCtrl.PerformLayout()
        CType(Me.RB_FILTER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SRC_CONTAIN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTranpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStreet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRefItem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPartyGrp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAcGroups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
