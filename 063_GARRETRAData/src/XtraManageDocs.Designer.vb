<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraManageDocs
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraManageDocs))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.cmbBookAccount = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.hlnkLodData = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.chkSrchInvoice = New DevExpress.XtraEditors.CheckEdit()
        Me.txtSrchInvTo = New DevExpress.XtraEditors.TextEdit()
        Me.txtSrchInvFrom = New DevExpress.XtraEditors.TextEdit()
        Me.hlnkSearch = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.flxData = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.txtSrchAny = New DevExpress.XtraEditors.TextEdit()
        Me.chkSrchAny = New DevExpress.XtraEditors.CheckEdit()
        Me.txtSrchVouchrTo = New DevExpress.XtraEditors.TextEdit()
        Me.txtSrchVouchrFrom = New DevExpress.XtraEditors.TextEdit()
        Me.chkSrchVoucher = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSrchDate = New DevExpress.XtraEditors.CheckEdit()
        Me.txtDateTo = New DevExpress.XtraEditors.DateEdit()
        Me.txtDateFrom = New DevExpress.XtraEditors.DateEdit()
        Me.cmbMenu = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cmbCompany = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.StyleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.ImgCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.EmptySpaceItem7 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.cmbBookAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSrchInvoice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSrchInvTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSrchInvFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSrchAny.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSrchAny.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSrchVouchrTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSrchVouchrFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSrchVoucher.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSrchDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMenu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.cmbBookAccount)
        Me.LayoutControl1.Controls.Add(Me.hlnkLodData)
        Me.LayoutControl1.Controls.Add(Me.chkSrchInvoice)
        Me.LayoutControl1.Controls.Add(Me.txtSrchInvTo)
        Me.LayoutControl1.Controls.Add(Me.txtSrchInvFrom)
        Me.LayoutControl1.Controls.Add(Me.hlnkSearch)
        Me.LayoutControl1.Controls.Add(Me.flxData)
        Me.LayoutControl1.Controls.Add(Me.btnClose)
        Me.LayoutControl1.Controls.Add(Me.btnRemove)
        Me.LayoutControl1.Controls.Add(Me.txtSrchAny)
        Me.LayoutControl1.Controls.Add(Me.chkSrchAny)
        Me.LayoutControl1.Controls.Add(Me.txtSrchVouchrTo)
        Me.LayoutControl1.Controls.Add(Me.txtSrchVouchrFrom)
        Me.LayoutControl1.Controls.Add(Me.chkSrchVoucher)
        Me.LayoutControl1.Controls.Add(Me.chkSrchDate)
        Me.LayoutControl1.Controls.Add(Me.txtDateTo)
        Me.LayoutControl1.Controls.Add(Me.txtDateFrom)
        Me.LayoutControl1.Controls.Add(Me.cmbMenu)
        Me.LayoutControl1.Controls.Add(Me.cmbCompany)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsFocus.AllowFocusControlOnLabelClick = True
        Me.LayoutControl1.OptionsFocus.EnableAutoTabOrder = False
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1147, 428)
        Me.LayoutControl1.StyleController = Me.StyleCtrl
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'cmbBookAccount
        '
        Me.cmbBookAccount.EditValue = ""
        Me.cmbBookAccount.EnterMoveNextControl = True
        Me.cmbBookAccount.Location = New System.Drawing.Point(104, 88)
        Me.cmbBookAccount.Name = "cmbBookAccount"
        Me.cmbBookAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBookAccount.Size = New System.Drawing.Size(273, 24)
        Me.cmbBookAccount.StyleController = Me.LayoutControl1
        Me.cmbBookAccount.TabIndex = 20
        '
        'hlnkLodData
        '
        Me.hlnkLodData.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.hlnkLodData.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.hlnkLodData.ImageOptions.DisabledImage = My.Resources.Resources.loadtheme_16x16
        Me.hlnkLodData.ImageOptions.Image = My.Resources.Resources.loadtheme_16x161
        Me.hlnkLodData.Location = New System.Drawing.Point(270, 144)
        Me.hlnkLodData.Name = "hlnkLodData"
        Me.hlnkLodData.Size = New System.Drawing.Size(107, 20)
        Me.hlnkLodData.StyleController = Me.LayoutControl1
        Me.hlnkLodData.TabIndex = 4
        Me.hlnkLodData.Text = "Load data [F5]"
        '
        'chkSrchInvoice
        '
        Me.chkSrchInvoice.EnterMoveNextControl = True
        Me.chkSrchInvoice.Location = New System.Drawing.Point(391, 116)
        Me.chkSrchInvoice.Name = "chkSrchInvoice"
        Me.chkSrchInvoice.Properties.Caption = ""
        Me.chkSrchInvoice.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.chkSrchInvoice.Size = New System.Drawing.Size(22, 22)
        Me.chkSrchInvoice.StyleController = Me.LayoutControl1
        Me.chkSrchInvoice.TabIndex = 13
        '
        'txtSrchInvTo
        '
        Me.txtSrchInvTo.EnterMoveNextControl = True
        Me.txtSrchInvTo.Location = New System.Drawing.Point(709, 116)
        Me.txtSrchInvTo.Name = "txtSrchInvTo"
        Me.txtSrchInvTo.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSrchInvTo.Properties.MaxLength = 25
        Me.txtSrchInvTo.Size = New System.Drawing.Size(95, 24)
        Me.txtSrchInvTo.StyleController = Me.LayoutControl1
        Me.txtSrchInvTo.TabIndex = 15
        '
        'txtSrchInvFrom
        '
        Me.txtSrchInvFrom.EnterMoveNextControl = True
        Me.txtSrchInvFrom.Location = New System.Drawing.Point(585, 116)
        Me.txtSrchInvFrom.Name = "txtSrchInvFrom"
        Me.txtSrchInvFrom.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSrchInvFrom.Properties.MaxLength = 25
        Me.txtSrchInvFrom.Size = New System.Drawing.Size(99, 24)
        Me.txtSrchInvFrom.StyleController = Me.LayoutControl1
        Me.txtSrchInvFrom.TabIndex = 14
        '
        'hlnkSearch
        '
        Me.hlnkSearch.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.hlnkSearch.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.hlnkSearch.ImageOptions.DisabledImage = My.Resources.Resources.lookup_reference_16x164
        Me.hlnkSearch.ImageOptions.Image = My.Resources.Resources.lookup_reference_16x162
        Me.hlnkSearch.Location = New System.Drawing.Point(632, 144)
        Me.hlnkSearch.Name = "hlnkSearch"
        Me.hlnkSearch.Size = New System.Drawing.Size(172, 20)
        Me.hlnkSearch.StyleController = Me.LayoutControl1
        Me.hlnkSearch.TabIndex = 16
        Me.hlnkSearch.Text = "Search on filter basis [F3]"
        '
        'flxData
        '
        Me.flxData.ColumnInfo = "10,1,0,0,0,120,Columns:"
        Me.flxData.Location = New System.Drawing.Point(6, 173)
        Me.flxData.Name = "flxData"
        Me.flxData.Rows.DefaultSize = 24
        Me.flxData.Size = New System.Drawing.Size(1135, 223)
        Me.flxData.TabIndex = 17
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(1011, 400)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnClose.Size = New System.Drawing.Size(130, 22)
        Me.btnClose.StyleController = Me.LayoutControl1
        Me.btnClose.TabIndex = 19
        Me.btnClose.Text = "Close [F9]"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(877, 400)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnRemove.Size = New System.Drawing.Size(130, 22)
        Me.btnRemove.StyleController = Me.LayoutControl1
        Me.btnRemove.TabIndex = 18
        Me.btnRemove.Text = "Remove [Ctrl+Del]"
        '
        'txtSrchAny
        '
        Me.txtSrchAny.EnterMoveNextControl = True
        Me.txtSrchAny.Location = New System.Drawing.Point(585, 32)
        Me.txtSrchAny.Name = "txtSrchAny"
        Me.txtSrchAny.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSrchAny.Size = New System.Drawing.Size(99, 24)
        Me.txtSrchAny.StyleController = Me.LayoutControl1
        Me.txtSrchAny.TabIndex = 6
        '
        'chkSrchAny
        '
        Me.chkSrchAny.EnterMoveNextControl = True
        Me.chkSrchAny.Location = New System.Drawing.Point(391, 32)
        Me.chkSrchAny.Name = "chkSrchAny"
        Me.chkSrchAny.Properties.Caption = ""
        Me.chkSrchAny.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.chkSrchAny.Size = New System.Drawing.Size(22, 22)
        Me.chkSrchAny.StyleController = Me.LayoutControl1
        Me.chkSrchAny.TabIndex = 5
        '
        'txtSrchVouchrTo
        '
        Me.txtSrchVouchrTo.EditValue = "0"
        Me.txtSrchVouchrTo.EnterMoveNextControl = True
        Me.txtSrchVouchrTo.Location = New System.Drawing.Point(709, 88)
        Me.txtSrchVouchrTo.Name = "txtSrchVouchrTo"
        Me.txtSrchVouchrTo.Properties.Appearance.Options.UseTextOptions = True
        Me.txtSrchVouchrTo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtSrchVouchrTo.Properties.Mask.EditMask = "f0"
        Me.txtSrchVouchrTo.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtSrchVouchrTo.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtSrchVouchrTo.Size = New System.Drawing.Size(95, 24)
        Me.txtSrchVouchrTo.StyleController = Me.LayoutControl1
        Me.txtSrchVouchrTo.TabIndex = 12
        '
        'txtSrchVouchrFrom
        '
        Me.txtSrchVouchrFrom.EditValue = "0"
        Me.txtSrchVouchrFrom.EnterMoveNextControl = True
        Me.txtSrchVouchrFrom.Location = New System.Drawing.Point(585, 88)
        Me.txtSrchVouchrFrom.Name = "txtSrchVouchrFrom"
        Me.txtSrchVouchrFrom.Properties.Appearance.Options.UseTextOptions = True
        Me.txtSrchVouchrFrom.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtSrchVouchrFrom.Properties.Mask.EditMask = "f0"
        Me.txtSrchVouchrFrom.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtSrchVouchrFrom.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtSrchVouchrFrom.Size = New System.Drawing.Size(99, 24)
        Me.txtSrchVouchrFrom.StyleController = Me.LayoutControl1
        Me.txtSrchVouchrFrom.TabIndex = 11
        '
        'chkSrchVoucher
        '
        Me.chkSrchVoucher.EnterMoveNextControl = True
        Me.chkSrchVoucher.Location = New System.Drawing.Point(391, 88)
        Me.chkSrchVoucher.Name = "chkSrchVoucher"
        Me.chkSrchVoucher.Properties.Caption = ""
        Me.chkSrchVoucher.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.chkSrchVoucher.Size = New System.Drawing.Size(22, 22)
        Me.chkSrchVoucher.StyleController = Me.LayoutControl1
        Me.chkSrchVoucher.TabIndex = 10
        '
        'chkSrchDate
        '
        Me.chkSrchDate.EnterMoveNextControl = True
        Me.chkSrchDate.Location = New System.Drawing.Point(391, 60)
        Me.chkSrchDate.Name = "chkSrchDate"
        Me.chkSrchDate.Properties.Caption = ""
        Me.chkSrchDate.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.chkSrchDate.Size = New System.Drawing.Size(22, 22)
        Me.chkSrchDate.StyleController = Me.LayoutControl1
        Me.chkSrchDate.TabIndex = 7
        '
        'txtDateTo
        '
        Me.txtDateTo.EditValue = New Date(2023, 4, 7, 21, 4, 43, 964)
        Me.txtDateTo.EnterMoveNextControl = True
        Me.txtDateTo.Location = New System.Drawing.Point(709, 60)
        Me.txtDateTo.Name = "txtDateTo"
        Me.txtDateTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDateTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDateTo.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.txtDateTo.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDateTo.Size = New System.Drawing.Size(95, 24)
        Me.txtDateTo.StyleController = Me.LayoutControl1
        Me.txtDateTo.TabIndex = 9
        '
        'txtDateFrom
        '
        Me.txtDateFrom.EditValue = New Date(2023, 4, 7, 21, 4, 43, 964)
        Me.txtDateFrom.EnterMoveNextControl = True
        Me.txtDateFrom.Location = New System.Drawing.Point(585, 60)
        Me.txtDateFrom.Name = "txtDateFrom"
        Me.txtDateFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDateFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDateFrom.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.txtDateFrom.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDateFrom.Size = New System.Drawing.Size(99, 24)
        Me.txtDateFrom.StyleController = Me.LayoutControl1
        Me.txtDateFrom.TabIndex = 8
        '
        'cmbMenu
        '
        Me.cmbMenu.EditValue = ""
        Me.cmbMenu.EnterMoveNextControl = True
        Me.cmbMenu.Location = New System.Drawing.Point(104, 60)
        Me.cmbMenu.Name = "cmbMenu"
        Me.cmbMenu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMenu.Size = New System.Drawing.Size(273, 24)
        Me.cmbMenu.StyleController = Me.LayoutControl1
        Me.cmbMenu.TabIndex = 3
        '
        'cmbCompany
        '
        Me.cmbCompany.EditValue = ""
        Me.cmbCompany.EnterMoveNextControl = True
        Me.cmbCompany.Location = New System.Drawing.Point(104, 32)
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbCompany.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCompany.Size = New System.Drawing.Size(273, 24)
        Me.cmbCompany.StyleController = Me.LayoutControl1
        Me.cmbCompany.TabIndex = 1
        '
        'Root
        '
        Me.Root.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Root.AppearanceGroup.Options.UseFont = True
        Me.Root.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Root.AppearanceItemCaption.Options.UseFont = True
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup1, Me.LayoutControlItem13, Me.LayoutControlItem12, Me.EmptySpaceItem2, Me.LayoutControlGroup2, Me.EmptySpaceItem1, Me.LayoutControlItem14})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.Root.Size = New System.Drawing.Size(1147, 428)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CaptionImageOptions.Image = My.Resources.Resources.find_16x161
        Me.LayoutControlGroup1.GroupStyle = CType(1, DevExpress.Utils.GroupStyle)
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem8, Me.LayoutControlItem15, Me.EmptySpaceItem3, Me.LayoutControlItem16, Me.LayoutControlItem17, Me.LayoutControlItem4, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem18, Me.LayoutControlItem9, Me.EmptySpaceItem7, Me.LayoutControlItem5})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(380, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.OptionsTableLayoutItem.RowIndex = 2
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(427, 167)
        Me.LayoutControlGroup1.Text = "Search"
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.chkSrchAny
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.txtSrchAny
        Me.LayoutControlItem11.Location = New System.Drawing.Point(26, 0)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.Text = "Invoice [Ctrl+Num1]:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(165, 17)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.txtSrchVouchrFrom
        Me.LayoutControlItem8.Location = New System.Drawing.Point(26, 56)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.Text = "Voucher from [Ctrl+Num3]:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(165, 17)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.txtSrchVouchrTo
        Me.LayoutControlItem9.Location = New System.Drawing.Point(297, 56)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(120, 28)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(120, 28)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(120, 28)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.Text = "to:"
        Me.LayoutControlItem9.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(16, 17)
        Me.LayoutControlItem9.TextToControlDistance = 5
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.hlnkSearch
        Me.LayoutControlItem15.Location = New System.Drawing.Point(241, 112)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(176, 24)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 112)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(241, 24)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.txtSrchInvFrom
        Me.LayoutControlItem16.Location = New System.Drawing.Point(26, 84)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.Text = "Invoice from [Ctrl+Num4]:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(165, 17)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.txtSrchInvTo
        Me.LayoutControlItem17.Location = New System.Drawing.Point(297, 84)
        Me.LayoutControlItem17.MaxSize = New System.Drawing.Size(120, 28)
        Me.LayoutControlItem17.MinSize = New System.Drawing.Size(120, 28)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(120, 28)
        Me.LayoutControlItem17.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem17.Text = "to:"
        Me.LayoutControlItem17.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(16, 17)
        Me.LayoutControlItem17.TextToControlDistance = 5
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.txtDateFrom
        Me.LayoutControlItem4.Location = New System.Drawing.Point(26, 28)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(271, 28)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.Text = "Date from [Ctrl+Num2]:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(165, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.txtDateTo
        Me.LayoutControlItem5.Location = New System.Drawing.Point(297, 28)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(120, 28)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(120, 28)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(120, 28)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.Text = "to:"
        Me.LayoutControlItem5.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(16, 17)
        Me.LayoutControlItem5.TextToControlDistance = 5
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.chkSrchDate
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.chkSrchVoucher
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.chkSrchInvoice
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem18.MaxSize = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(26, 28)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.btnClose
        Me.LayoutControlItem13.Location = New System.Drawing.Point(1005, 394)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(134, 26)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(134, 26)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(134, 26)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.btnRemove
        Me.LayoutControlItem12.Location = New System.Drawing.Point(871, 394)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(134, 26)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(134, 26)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(134, 26)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 394)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(871, 26)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CaptionImageOptions.Image = My.Resources.Resources.masterfilter_16x16
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem3, Me.LayoutControlItem19, Me.EmptySpaceItem4, Me.LayoutControlItem20, Me.EmptySpaceItem5})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(380, 167)
        Me.LayoutControlGroup2.Text = "Filter"
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.cmbCompany
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(370, 28)
        Me.LayoutControlItem1.Text = "Company:"
        Me.LayoutControlItem1.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(61, 17)
        Me.LayoutControlItem1.TextToControlDistance = 32
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.cmbMenu
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.OptionsTableLayoutItem.RowIndex = 1
        Me.LayoutControlItem3.Size = New System.Drawing.Size(370, 28)
        Me.LayoutControlItem3.Text = "Menu:"
        Me.LayoutControlItem3.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(38, 17)
        Me.LayoutControlItem3.TextToControlDistance = 55
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.hlnkLodData
        Me.LayoutControlItem19.Location = New System.Drawing.Point(259, 112)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(111, 24)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(0, 112)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(259, 24)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.cmbBookAccount
        Me.LayoutControlItem20.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(370, 28)
        Me.LayoutControlItem20.Text = "Book Account:"
        Me.LayoutControlItem20.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(88, 17)
        Me.LayoutControlItem20.TextToControlDistance = 5
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(0, 84)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(370, 28)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(807, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(332, 167)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.flxData
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 167)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(1139, 227)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'StyleCtrl
        '
        Me.StyleCtrl.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StyleCtrl.Appearance.Options.UseFont = True
        Me.StyleCtrl.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDisabled.Options.UseFont = True
        Me.StyleCtrl.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDropDown.Options.UseFont = True
        Me.StyleCtrl.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDropDownHeader.Options.UseFont = True
        Me.StyleCtrl.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceFocused.Options.UseFont = True
        Me.StyleCtrl.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceReadOnly.Options.UseFont = True
        '
        'ImgCollection
        '
        Me.ImgCollection.ImageStream = CType(resources.GetObject("ImgCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'EmptySpaceItem7
        '
        Me.EmptySpaceItem7.AllowHotTrack = False
        Me.EmptySpaceItem7.Location = New System.Drawing.Point(297, 0)
        Me.EmptySpaceItem7.MaxSize = New System.Drawing.Size(120, 28)
        Me.EmptySpaceItem7.MinSize = New System.Drawing.Size(120, 28)
        Me.EmptySpaceItem7.Name = "EmptySpaceItem7"
        Me.EmptySpaceItem7.Size = New System.Drawing.Size(120, 28)
        Me.EmptySpaceItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem7.TextSize = New System.Drawing.Size(0, 0)
        '
        'XtraManageDocs
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1147, 428)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("XtraManageDocs.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "XtraManageDocs"
        Me.ShowInTaskbar = False
        Me.Text = "XtraManageDocs"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.cmbBookAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSrchInvoice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSrchInvTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSrchInvFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSrchAny.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSrchAny.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSrchVouchrTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSrchVouchrFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSrchVoucher.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSrchDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMenu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents StyleCtrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbMenu As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ImgCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents txtDateFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDateTo As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkSrchVoucher As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSrchDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSrchVouchrFrom As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSrchVouchrTo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkSrchAny As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSrchAny As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents btnRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents flxData As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents hlnkSearch As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents hlnkLodData As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents chkSrchInvoice As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtSrchInvTo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSrchInvFrom As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbBookAccount As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem7 As DevExpress.XtraLayout.EmptySpaceItem
End Class
