<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraProLister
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraProLister))
        Me.flxLister = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.grpCtrl = New DevExpress.XtraEditors.GroupControl()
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
        Me.lblDuplMsg = New DevExpress.XtraEditors.LabelControl()
        Me.btnSelect = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.flxProducts = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.txtDisPerc = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.txtRate = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_PER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtCut = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtCode = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtProduct = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblNewType = New DevExpress.XtraEditors.LabelControl()
        Me.btnBack = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.flxLister, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCtrl.SuspendLayout()
        CType(Me.txtSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCtrl.SuspendLayout()
        Me.tbPageList.SuspendLayout()
        Me.tbPageAdNew.SuspendLayout()
        CType(Me.grdCtrlNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grdCtrlNew.SuspendLayout()
        CType(Me.flxProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisPerc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProduct.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flxLister
        '
        Me.flxLister.AllowEditing = False
        Me.flxLister.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxLister.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flxLister.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxLister.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flxLister.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxLister.Location = New System.Drawing.Point(5, 55)
        Me.flxLister.Name = "flxLister"
        Me.flxLister.Rows.DefaultSize = 21
        Me.flxLister.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxLister.ShowCellLabels = True
        Me.flxLister.Size = New System.Drawing.Size(884, 295)
        Me.flxLister.StyleInfo = resources.GetString("flxLister.StyleInfo")
        Me.flxLister.TabIndex = 1
        Me.flxLister.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'grpCtrl
        '
        Me.grpCtrl.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCtrl.AppearanceCaption.Options.UseFont = True
        Me.grpCtrl.Controls.Add(Me.flxLister)
        Me.grpCtrl.Controls.Add(Me.btnaddNew)
        Me.grpCtrl.Controls.Add(Me.lblMessage)
        Me.grpCtrl.Controls.Add(Me.txtSearch)
        Me.grpCtrl.Controls.Add(Me.LabelControl1)
        Me.grpCtrl.Controls.Add(Me.btnOK)
        Me.grpCtrl.Controls.Add(Me.btnCancel)
        Me.grpCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpCtrl.Location = New System.Drawing.Point(0, 0)
        Me.grpCtrl.Name = "grpCtrl"
        Me.grpCtrl.Size = New System.Drawing.Size(894, 429)
        Me.grpCtrl.TabIndex = 7
        Me.grpCtrl.Text = "GroupControl1"
        '
        'btnaddNew
        '
        Me.btnaddNew.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaddNew.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnaddNew.Appearance.Options.UseFont = True
        Me.btnaddNew.Appearance.Options.UseForeColor = True
        Me.btnaddNew.Location = New System.Drawing.Point(470, 356)
        Me.btnaddNew.Name = "btnaddNew"
        Me.btnaddNew.Size = New System.Drawing.Size(147, 23)
        Me.btnaddNew.TabIndex = 13
        Me.btnaddNew.Text = "New Product [Ctrl+F2]"
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(263, 31)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(79, 16)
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
        Me.txtSearch.Size = New System.Drawing.Size(201, 22)
        Me.txtSearch.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(5, 31)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(45, 16)
        Me.LabelControl1.TabIndex = 10
        Me.LabelControl1.Text = "Search:"
        '
        'btnOK
        '
        Me.btnOK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Appearance.Options.UseFont = True
        Me.btnOK.Location = New System.Drawing.Point(623, 356)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(129, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Select [Enter]"
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.Location = New System.Drawing.Point(758, 356)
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
        Me.tabCtrl.Size = New System.Drawing.Size(900, 457)
        Me.tabCtrl.TabIndex = 8
        Me.tabCtrl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbPageList, Me.tbPageAdNew})
        '
        'tbPageList
        '
        Me.tbPageList.Controls.Add(Me.grpCtrl)
        Me.tbPageList.Name = "tbPageList"
        Me.tbPageList.Size = New System.Drawing.Size(894, 429)
        Me.tbPageList.Text = "tbPageList"
        '
        'tbPageAdNew
        '
        Me.tbPageAdNew.Controls.Add(Me.grdCtrlNew)
        Me.tbPageAdNew.Name = "tbPageAdNew"
        Me.tbPageAdNew.Size = New System.Drawing.Size(894, 429)
        Me.tbPageAdNew.Text = "tbPageAdNew"
        '
        'grdCtrlNew
        '
        Me.grdCtrlNew.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCtrlNew.AppearanceCaption.Options.UseFont = True
        Me.grdCtrlNew.Controls.Add(Me.lblDuplMsg)
        Me.grdCtrlNew.Controls.Add(Me.btnSelect)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl8)
        Me.grdCtrlNew.Controls.Add(Me.flxProducts)
        Me.grdCtrlNew.Controls.Add(Me.txtDisPerc)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl7)
        Me.grdCtrlNew.Controls.Add(Me.txtRate)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl6)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl5)
        Me.grdCtrlNew.Controls.Add(Me.CMB_PER)
        Me.grdCtrlNew.Controls.Add(Me.txtCut)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl4)
        Me.grdCtrlNew.Controls.Add(Me.txtCode)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl3)
        Me.grdCtrlNew.Controls.Add(Me.txtProduct)
        Me.grdCtrlNew.Controls.Add(Me.LabelControl2)
        Me.grdCtrlNew.Controls.Add(Me.lblNewType)
        Me.grdCtrlNew.Controls.Add(Me.btnBack)
        Me.grdCtrlNew.Controls.Add(Me.btnSave)
        Me.grdCtrlNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCtrlNew.Location = New System.Drawing.Point(0, 0)
        Me.grdCtrlNew.Name = "grdCtrlNew"
        Me.grdCtrlNew.Size = New System.Drawing.Size(894, 429)
        Me.grdCtrlNew.TabIndex = 8
        '
        'lblDuplMsg
        '
        Me.lblDuplMsg.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuplMsg.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblDuplMsg.Location = New System.Drawing.Point(252, 53)
        Me.lblDuplMsg.Name = "lblDuplMsg"
        Me.lblDuplMsg.Size = New System.Drawing.Size(127, 13)
        Me.lblDuplMsg.TabIndex = 44
        Me.lblDuplMsg.Text = "Product already exist !"
        '
        'btnSelect
        '
        Me.btnSelect.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelect.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnSelect.Appearance.Options.UseFont = True
        Me.btnSelect.Appearance.Options.UseForeColor = True
        Me.btnSelect.Location = New System.Drawing.Point(470, 356)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(147, 23)
        Me.btnSelect.TabIndex = 43
        Me.btnSelect.Text = "Select for Update [F8]"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LabelControl8.Location = New System.Drawing.Point(396, 53)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(214, 13)
        Me.LabelControl8.TabIndex = 42
        Me.LabelControl8.Text = "Existed products from Product Master"
        '
        'flxProducts
        '
        Me.flxProducts.AllowEditing = False
        Me.flxProducts.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxProducts.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flxProducts.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxProducts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flxProducts.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxProducts.Location = New System.Drawing.Point(396, 72)
        Me.flxProducts.Name = "flxProducts"
        Me.flxProducts.Rows.DefaultSize = 21
        Me.flxProducts.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxProducts.ShowCellLabels = True
        Me.flxProducts.Size = New System.Drawing.Size(491, 278)
        Me.flxProducts.StyleInfo = resources.GetString("flxProducts.StyleInfo")
        Me.flxProducts.TabIndex = 41
        Me.flxProducts.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'txtDisPerc
        '
        Me.txtDisPerc.EditValue = "0.00"
        Me.txtDisPerc.EnterMoveNextControl = True
        Me.txtDisPerc.Location = New System.Drawing.Point(288, 144)
        Me.txtDisPerc.Name = "txtDisPerc"
        Me.txtDisPerc.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisPerc.Properties.Appearance.Options.UseFont = True
        Me.txtDisPerc.Properties.Appearance.Options.UseTextOptions = True
        Me.txtDisPerc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtDisPerc.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtDisPerc.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtDisPerc.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtDisPerc.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtDisPerc.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtDisPerc.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtDisPerc.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDisPerc.Properties.DisplayFormat.FormatString = "f"
        Me.txtDisPerc.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtDisPerc.Properties.EditFormat.FormatString = "f"
        Me.txtDisPerc.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtDisPerc.Properties.Mask.EditMask = "f"
        Me.txtDisPerc.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtDisPerc.Properties.MaxLength = 2
        Me.txtDisPerc.Size = New System.Drawing.Size(91, 22)
        Me.txtDisPerc.TabIndex = 5
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Location = New System.Drawing.Point(213, 147)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(69, 16)
        Me.LabelControl7.TabIndex = 40
        Me.LabelControl7.Text = "Discount %:"
        '
        'txtRate
        '
        Me.txtRate.EditValue = "0.00"
        Me.txtRate.EnterMoveNextControl = True
        Me.txtRate.Location = New System.Drawing.Point(83, 144)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRate.Properties.Appearance.Options.UseFont = True
        Me.txtRate.Properties.Appearance.Options.UseTextOptions = True
        Me.txtRate.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtRate.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtRate.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtRate.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtRate.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtRate.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtRate.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtRate.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRate.Properties.DisplayFormat.FormatString = "f"
        Me.txtRate.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtRate.Properties.EditFormat.FormatString = "f"
        Me.txtRate.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtRate.Properties.Mask.EditMask = "f"
        Me.txtRate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtRate.Size = New System.Drawing.Size(124, 22)
        Me.txtRate.TabIndex = 4
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Location = New System.Drawing.Point(11, 147)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(31, 16)
        Me.LabelControl6.TabIndex = 38
        Me.LabelControl6.Text = "Rate:"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Location = New System.Drawing.Point(213, 122)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(27, 16)
        Me.LabelControl5.TabIndex = 36
        Me.LabelControl5.Text = "PER:"
        '
        'CMB_PER
        '
        Me.CMB_PER.EnterMoveNextControl = True
        Me.CMB_PER.Location = New System.Drawing.Point(288, 119)
        Me.CMB_PER.Name = "CMB_PER"
        Me.CMB_PER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_PER.Properties.Appearance.Options.UseFont = True
        Me.CMB_PER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_PER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_PER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_PER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_PER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_PER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PER.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_PER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_PER.Size = New System.Drawing.Size(91, 22)
        Me.CMB_PER.TabIndex = 3
        '
        'txtCut
        '
        Me.txtCut.EditValue = "0.00"
        Me.txtCut.EnterMoveNextControl = True
        Me.txtCut.Location = New System.Drawing.Point(83, 119)
        Me.txtCut.Name = "txtCut"
        Me.txtCut.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCut.Properties.Appearance.Options.UseFont = True
        Me.txtCut.Properties.Appearance.Options.UseTextOptions = True
        Me.txtCut.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtCut.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtCut.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtCut.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtCut.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtCut.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtCut.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtCut.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCut.Properties.DisplayFormat.FormatString = "f"
        Me.txtCut.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtCut.Properties.EditFormat.FormatString = "f"
        Me.txtCut.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtCut.Properties.Mask.EditMask = "f"
        Me.txtCut.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtCut.Size = New System.Drawing.Size(124, 22)
        Me.txtCut.TabIndex = 2
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Location = New System.Drawing.Point(11, 122)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(24, 16)
        Me.LabelControl4.TabIndex = 34
        Me.LabelControl4.Text = "Cut:"
        '
        'txtCode
        '
        Me.txtCode.EnterMoveNextControl = True
        Me.txtCode.Location = New System.Drawing.Point(83, 69)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCode.Properties.Appearance.Options.UseFont = True
        Me.txtCode.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCode.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtCode.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCode.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtCode.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCode.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtCode.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCode.Properties.MaxLength = 40
        Me.txtCode.Properties.ReadOnly = True
        Me.txtCode.Size = New System.Drawing.Size(92, 22)
        Me.txtCode.TabIndex = 1
        Me.txtCode.TabStop = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(11, 72)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(34, 16)
        Me.LabelControl3.TabIndex = 32
        Me.LabelControl3.Text = "Code:"
        '
        'txtProduct
        '
        Me.txtProduct.EnterMoveNextControl = True
        Me.txtProduct.Location = New System.Drawing.Point(83, 94)
        Me.txtProduct.Name = "txtProduct"
        Me.txtProduct.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProduct.Properties.Appearance.Options.UseFont = True
        Me.txtProduct.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtProduct.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtProduct.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtProduct.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtProduct.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtProduct.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtProduct.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProduct.Properties.MaxLength = 40
        Me.txtProduct.Size = New System.Drawing.Size(296, 22)
        Me.txtProduct.TabIndex = 0
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(11, 97)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(48, 16)
        Me.LabelControl2.TabIndex = 30
        Me.LabelControl2.Text = "Product:"
        '
        'lblNewType
        '
        Me.lblNewType.Appearance.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewType.Location = New System.Drawing.Point(7, 36)
        Me.lblNewType.Name = "lblNewType"
        Me.lblNewType.Size = New System.Drawing.Size(128, 21)
        Me.lblNewType.TabIndex = 29
        Me.lblNewType.Text = "Add New Product"
        '
        'btnBack
        '
        Me.btnBack.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Appearance.Options.UseFont = True
        Me.btnBack.Location = New System.Drawing.Point(758, 356)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(129, 23)
        Me.btnBack.TabIndex = 7
        Me.btnBack.Text = "Back [Esc]"
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(623, 356)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(129, 23)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'xtraProLister
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(900, 457)
        Me.Controls.Add(Me.tabCtrl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraProLister"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "xtraLister"
        CType(Me.flxLister, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCtrl.ResumeLayout(False)
        Me.grpCtrl.PerformLayout()
        CType(Me.txtSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCtrl.ResumeLayout(False)
        Me.tbPageList.ResumeLayout(False)
        Me.tbPageAdNew.ResumeLayout(False)
        CType(Me.grdCtrlNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grdCtrlNew.ResumeLayout(False)
        Me.grdCtrlNew.PerformLayout()
        CType(Me.flxProducts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisPerc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProduct.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flxLister As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents grpCtrl As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtSearch As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tabCtrl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tbPageList As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbPageAdNew As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnaddNew As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grdCtrlNew As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnBack As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblNewType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtProduct As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCut As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_PER As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtDisPerc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents flxProducts As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSelect As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblDuplMsg As DevExpress.XtraEditors.LabelControl
End Class
