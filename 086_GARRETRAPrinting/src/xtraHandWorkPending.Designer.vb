<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraHandWorkPending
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraHandWorkPending))
        Me.TABCTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.layoutMainCtrl = New DevExpress.XtraLayout.LayoutControl()
        Me.TXT_COND_TEXT2 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_FLDS2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_OPERATR = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_COND_TEXT1 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_FLDS1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TxtLotNo = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_BOOKAC = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_PRODUCT = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CHK_FIRST_ITEM_ONLY = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_PGRP = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_INWDATE = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_CHILD_TBLE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_PRNT_TBLE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_DESIGN = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_FITER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_MENU = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_REP_TITLE = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_DT_TO = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_DT_FROM = New C1.Win.C1Input.C1DateEdit()
        Me.CMB_PARTY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLECTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CHK_INWNETRY_DATE = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TABCTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutMainCtrl.SuspendLayout()
        CType(Me.TXT_COND_TEXT2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_TYPE2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_FLDS2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_OPERATR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_COND_TEXT1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_TYPE1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_FLDS1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLotNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_BOOKAC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PRODUCT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FIRST_ITEM_ONLY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PGRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_INWDATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CHILD_TBLE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PRNT_TBLE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DESIGN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FITER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REP_TITLE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLECTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_INWNETRY_DATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TABCTRL
        '
        Me.TABCTRL.Location = New System.Drawing.Point(3, 3)
        Me.TABCTRL.Name = "TABCTRL"
        Me.TABCTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TABCTRL.Size = New System.Drawing.Size(1042, 443)
        Me.TABCTRL.TabIndex = 0
        Me.TABCTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.layoutMainCtrl)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(1040, 418)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'layoutMainCtrl
        '
        Me.layoutMainCtrl.Controls.Add(Me.CHK_INWNETRY_DATE)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_OPERATR)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT1)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE1)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS1)
        Me.layoutMainCtrl.Controls.Add(Me.TxtLotNo)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_BOOKAC)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_PRODUCT)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_FIRST_ITEM_ONLY)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_PGRP)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_INWDATE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_CHILD_TBLE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_PRNT_TBLE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_DESIGN)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_FITER)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_MENU)
        Me.layoutMainCtrl.Controls.Add(Me.BTN_PREVIEW)
        Me.layoutMainCtrl.Controls.Add(Me.BTN_CLOSE)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_REP_TITLE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_LAYOUT)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COMPANY)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_DT_TO)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_DT_FROM)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_PARTY)
        Me.layoutMainCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutMainCtrl.Location = New System.Drawing.Point(0, 0)
        Me.layoutMainCtrl.Name = "layoutMainCtrl"
        Me.layoutMainCtrl.Root = Me.LayoutControlGroup1
        Me.layoutMainCtrl.Size = New System.Drawing.Size(1040, 418)
        Me.layoutMainCtrl.StyleController = Me.STYLECTRL
        Me.layoutMainCtrl.TabIndex = 0
        Me.layoutMainCtrl.Text = "LayoutControl1"
        '
        'TXT_COND_TEXT2
        '
        Me.TXT_COND_TEXT2.EnterMoveNextControl = True
        Me.TXT_COND_TEXT2.Location = New System.Drawing.Point(872, 163)
        Me.TXT_COND_TEXT2.Name = "TXT_COND_TEXT2"
        Me.TXT_COND_TEXT2.Size = New System.Drawing.Size(161, 22)
        Me.TXT_COND_TEXT2.StyleController = Me.layoutMainCtrl
        Me.TXT_COND_TEXT2.TabIndex = 25
        '
        'CMB_COND_TYPE2
        '
        Me.CMB_COND_TYPE2.EnterMoveNextControl = True
        Me.CMB_COND_TYPE2.Location = New System.Drawing.Point(769, 163)
        Me.CMB_COND_TYPE2.Name = "CMB_COND_TYPE2"
        Me.CMB_COND_TYPE2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_TYPE2.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.CMB_COND_TYPE2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_TYPE2.Size = New System.Drawing.Size(99, 22)
        Me.CMB_COND_TYPE2.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_TYPE2.TabIndex = 24
        '
        'CMB_COND_FLDS2
        '
        Me.CMB_COND_FLDS2.EnterMoveNextControl = True
        Me.CMB_COND_FLDS2.Location = New System.Drawing.Point(605, 163)
        Me.CMB_COND_FLDS2.Name = "CMB_COND_FLDS2"
        Me.CMB_COND_FLDS2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_FLDS2.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.CMB_COND_FLDS2.Properties.Sorted = True
        Me.CMB_COND_FLDS2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_FLDS2.Size = New System.Drawing.Size(160, 22)
        Me.CMB_COND_FLDS2.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_FLDS2.TabIndex = 37
        '
        'CMB_COND_OPERATR
        '
        Me.CMB_COND_OPERATR.EnterMoveNextControl = True
        Me.CMB_COND_OPERATR.Location = New System.Drawing.Point(402, 163)
        Me.CMB_COND_OPERATR.Name = "CMB_COND_OPERATR"
        Me.CMB_COND_OPERATR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_OPERATR.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.CMB_COND_OPERATR.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_OPERATR.Size = New System.Drawing.Size(115, 22)
        Me.CMB_COND_OPERATR.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_OPERATR.TabIndex = 36
        '
        'TXT_COND_TEXT1
        '
        Me.TXT_COND_TEXT1.EnterMoveNextControl = True
        Me.TXT_COND_TEXT1.Location = New System.Drawing.Point(286, 163)
        Me.TXT_COND_TEXT1.Name = "TXT_COND_TEXT1"
        Me.TXT_COND_TEXT1.Size = New System.Drawing.Size(112, 22)
        Me.TXT_COND_TEXT1.StyleController = Me.layoutMainCtrl
        Me.TXT_COND_TEXT1.TabIndex = 35
        '
        'CMB_COND_TYPE1
        '
        Me.CMB_COND_TYPE1.EnterMoveNextControl = True
        Me.CMB_COND_TYPE1.Location = New System.Drawing.Point(216, 163)
        Me.CMB_COND_TYPE1.Name = "CMB_COND_TYPE1"
        Me.CMB_COND_TYPE1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_TYPE1.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.CMB_COND_TYPE1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_TYPE1.Size = New System.Drawing.Size(66, 22)
        Me.CMB_COND_TYPE1.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_TYPE1.TabIndex = 34
        '
        'CMB_COND_FLDS1
        '
        Me.CMB_COND_FLDS1.EnterMoveNextControl = True
        Me.CMB_COND_FLDS1.Location = New System.Drawing.Point(91, 163)
        Me.CMB_COND_FLDS1.Name = "CMB_COND_FLDS1"
        Me.CMB_COND_FLDS1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_FLDS1.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.CMB_COND_FLDS1.Properties.Sorted = True
        Me.CMB_COND_FLDS1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_FLDS1.Size = New System.Drawing.Size(121, 22)
        Me.CMB_COND_FLDS1.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_FLDS1.TabIndex = 33
        '
        'TxtLotNo
        '
        Me.TxtLotNo.EnterMoveNextControl = True
        Me.TxtLotNo.Location = New System.Drawing.Point(863, 85)
        Me.TxtLotNo.Name = "TxtLotNo"
        Me.TxtLotNo.Size = New System.Drawing.Size(170, 22)
        Me.TxtLotNo.StyleController = Me.layoutMainCtrl
        Me.TxtLotNo.TabIndex = 29
        '
        'CHK_BOOKAC
        '
        Me.CHK_BOOKAC.EditValue = ""
        Me.CHK_BOOKAC.Location = New System.Drawing.Point(91, 111)
        Me.CHK_BOOKAC.Name = "CHK_BOOKAC"
        Me.CHK_BOOKAC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CHK_BOOKAC.Size = New System.Drawing.Size(426, 22)
        Me.CHK_BOOKAC.StyleController = Me.layoutMainCtrl
        Me.CHK_BOOKAC.TabIndex = 27
        '
        'CMB_PRODUCT
        '
        Me.CMB_PRODUCT.EnterMoveNextControl = True
        Me.CMB_PRODUCT.Location = New System.Drawing.Point(91, 85)
        Me.CMB_PRODUCT.Name = "CMB_PRODUCT"
        Me.CMB_PRODUCT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PRODUCT.Size = New System.Drawing.Size(426, 22)
        Me.CMB_PRODUCT.StyleController = Me.layoutMainCtrl
        Me.CMB_PRODUCT.TabIndex = 27
        '
        'CHK_FIRST_ITEM_ONLY
        '
        Me.CHK_FIRST_ITEM_ONLY.EnterMoveNextControl = True
        Me.CHK_FIRST_ITEM_ONLY.Location = New System.Drawing.Point(329, 33)
        Me.CHK_FIRST_ITEM_ONLY.Name = "CHK_FIRST_ITEM_ONLY"
        Me.CHK_FIRST_ITEM_ONLY.Properties.Caption = "Show Outward's &First Item Only"
        Me.CHK_FIRST_ITEM_ONLY.Size = New System.Drawing.Size(205, 20)
        Me.CHK_FIRST_ITEM_ONLY.StyleController = Me.layoutMainCtrl
        Me.CHK_FIRST_ITEM_ONLY.TabIndex = 32
        '
        'CHK_PGRP
        '
        Me.CHK_PGRP.Location = New System.Drawing.Point(950, 111)
        Me.CHK_PGRP.Name = "CHK_PGRP"
        Me.CHK_PGRP.Properties.Caption = "Groupwise"
        Me.CHK_PGRP.Size = New System.Drawing.Size(83, 20)
        Me.CHK_PGRP.StyleController = Me.layoutMainCtrl
        Me.CHK_PGRP.TabIndex = 32
        '
        'CHK_INWDATE
        '
        Me.CHK_INWDATE.EnterMoveNextControl = True
        Me.CHK_INWDATE.Location = New System.Drawing.Point(7, 33)
        Me.CHK_INWDATE.Name = "CHK_INWDATE"
        Me.CHK_INWDATE.Properties.Caption = "&Inward Datewise"
        Me.CHK_INWDATE.Size = New System.Drawing.Size(122, 20)
        Me.CHK_INWDATE.StyleController = Me.layoutMainCtrl
        Me.CHK_INWDATE.TabIndex = 31
        '
        'CMB_CHILD_TBLE
        '
        Me.CMB_CHILD_TBLE.EnterMoveNextControl = True
        Me.CMB_CHILD_TBLE.Location = New System.Drawing.Point(800, 33)
        Me.CMB_CHILD_TBLE.Name = "CMB_CHILD_TBLE"
        Me.CMB_CHILD_TBLE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CHILD_TBLE.Properties.Items.AddRange(New Object() {"BILL", "CHALLAN"})
        Me.CMB_CHILD_TBLE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_CHILD_TBLE.Size = New System.Drawing.Size(80, 22)
        Me.CMB_CHILD_TBLE.StyleController = Me.layoutMainCtrl
        Me.CMB_CHILD_TBLE.TabIndex = 30
        '
        'CMB_PRNT_TBLE
        '
        Me.CMB_PRNT_TBLE.EnterMoveNextControl = True
        Me.CMB_PRNT_TBLE.Location = New System.Drawing.Point(622, 33)
        Me.CMB_PRNT_TBLE.Name = "CMB_PRNT_TBLE"
        Me.CMB_PRNT_TBLE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PRNT_TBLE.Properties.Items.AddRange(New Object() {"BILL", "CHALLAN"})
        Me.CMB_PRNT_TBLE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_PRNT_TBLE.Size = New System.Drawing.Size(90, 22)
        Me.CMB_PRNT_TBLE.StyleController = Me.layoutMainCtrl
        Me.CMB_PRNT_TBLE.TabIndex = 29
        '
        'CMB_DESIGN
        '
        Me.CMB_DESIGN.EditValue = ""
        Me.CMB_DESIGN.Location = New System.Drawing.Point(605, 85)
        Me.CMB_DESIGN.Name = "CMB_DESIGN"
        Me.CMB_DESIGN.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DESIGN.Size = New System.Drawing.Size(170, 22)
        Me.CMB_DESIGN.StyleController = Me.layoutMainCtrl
        Me.CMB_DESIGN.TabIndex = 26
        '
        'CMB_FITER
        '
        Me.CMB_FITER.EnterMoveNextControl = True
        Me.CMB_FITER.Location = New System.Drawing.Point(511, 7)
        Me.CMB_FITER.Name = "CMB_FITER"
        Me.CMB_FITER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FITER.Properties.Items.AddRange(New Object() {"PENDING", "PAID", "PERIOD STOCK", "ALL"})
        Me.CMB_FITER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FITER.Size = New System.Drawing.Size(335, 22)
        Me.CMB_FITER.StyleController = Me.layoutMainCtrl
        Me.CMB_FITER.TabIndex = 28
        '
        'CMB_MENU
        '
        Me.CMB_MENU.EditValue = ""
        Me.CMB_MENU.Location = New System.Drawing.Point(605, 59)
        Me.CMB_MENU.Name = "CMB_MENU"
        Me.CMB_MENU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MENU.Size = New System.Drawing.Size(428, 22)
        Me.CMB_MENU.StyleController = Me.layoutMainCtrl
        Me.CMB_MENU.TabIndex = 26
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(706, 388)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(162, 23)
        Me.BTN_PREVIEW.StyleController = Me.layoutMainCtrl
        Me.BTN_PREVIEW.TabIndex = 30
        Me.BTN_PREVIEW.Text = "Preview [F5]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(872, 388)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(161, 23)
        Me.BTN_CLOSE.StyleController = Me.layoutMainCtrl
        Me.BTN_CLOSE.TabIndex = 29
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'TXT_REP_TITLE
        '
        Me.TXT_REP_TITLE.EnterMoveNextControl = True
        Me.TXT_REP_TITLE.Location = New System.Drawing.Point(91, 137)
        Me.TXT_REP_TITLE.Name = "TXT_REP_TITLE"
        Me.TXT_REP_TITLE.Size = New System.Drawing.Size(426, 22)
        Me.TXT_REP_TITLE.StyleController = Me.layoutMainCtrl
        Me.TXT_REP_TITLE.TabIndex = 28
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(605, 137)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(428, 22)
        Me.CMB_LAYOUT.StyleController = Me.layoutMainCtrl
        Me.CMB_LAYOUT.TabIndex = 27
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(91, 59)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Size = New System.Drawing.Size(426, 22)
        Me.CMB_COMPANY.StyleController = Me.layoutMainCtrl
        Me.CMB_COMPANY.TabIndex = 26
        '
        'TXT_DT_TO
        '
        Me.TXT_DT_TO.AllowSpinLoop = False
        Me.TXT_DT_TO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_TO.Calendar.DayNameLength = 1
        Me.TXT_DT_TO.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DT_TO.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DT_TO.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_TO.Location = New System.Drawing.Point(285, 7)
        Me.TXT_DT_TO.Name = "TXT_DT_TO"
        Me.TXT_DT_TO.Size = New System.Drawing.Size(138, 19)
        Me.TXT_DT_TO.TabIndex = 22
        Me.TXT_DT_TO.Tag = Nothing
        Me.TXT_DT_TO.Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_DT_TO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_DT_FROM
        '
        Me.TXT_DT_FROM.AllowSpinLoop = False
        Me.TXT_DT_FROM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_FROM.Calendar.DayNameLength = 1
        Me.TXT_DT_FROM.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DT_FROM.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DT_FROM.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_FROM.Location = New System.Drawing.Point(91, 7)
        Me.TXT_DT_FROM.Name = "TXT_DT_FROM"
        Me.TXT_DT_FROM.Size = New System.Drawing.Size(106, 19)
        Me.TXT_DT_FROM.TabIndex = 21
        Me.TXT_DT_FROM.Tag = Nothing
        Me.TXT_DT_FROM.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_FROM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'CMB_PARTY
        '
        Me.CMB_PARTY.EditValue = ""
        Me.CMB_PARTY.Location = New System.Drawing.Point(605, 111)
        Me.CMB_PARTY.Name = "CMB_PARTY"
        Me.CMB_PARTY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PARTY.Size = New System.Drawing.Size(341, 22)
        Me.CMB_PARTY.StyleController = Me.layoutMainCtrl
        Me.CMB_PARTY.TabIndex = 25
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem12, Me.EmptySpaceItem1, Me.LayoutControlItem13, Me.EmptySpaceItem2, Me.LayoutControlItem5, Me.LayoutControlItem9, Me.LayoutControlItem8, Me.LayoutControlItem7, Me.LayoutControlItem17, Me.LayoutControlItem16, Me.EmptySpaceItem4, Me.LayoutControlItem15, Me.EmptySpaceItem5, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem20, Me.LayoutControlItem6, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem21, Me.LayoutControlItem22, Me.LayoutControlItem23, Me.LayoutControlItem24, Me.LayoutControlItem25, Me.LayoutControlItem26, Me.LayoutControlItem27, Me.LayoutControlItem28, Me.LayoutControlItem29, Me.LayoutControlItem30})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1040, 418)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_DT_FROM
        Me.LayoutControlItem1.CustomizationFormText = "Date From:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(194, 26)
        Me.LayoutControlItem1.Text = "From Date:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.TXT_DT_TO
        Me.LayoutControlItem2.CustomizationFormText = "To:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(194, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(226, 26)
        Me.LayoutControlItem2.Text = "To Date:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.BTN_CLOSE
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(865, 381)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 182)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(1030, 199)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(699, 381)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(166, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(166, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(166, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 381)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(699, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.CMB_PARTY
        Me.LayoutControlItem5.CustomizationFormText = "Supplier:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(514, 104)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(429, 26)
        Me.LayoutControlItem5.Text = "Party:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.TXT_REP_TITLE
        Me.LayoutControlItem9.CustomizationFormText = "Title:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 130)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(514, 26)
        Me.LayoutControlItem9.Text = "Title:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem8.CustomizationFormText = "Layout:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(514, 130)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(516, 26)
        Me.LayoutControlItem8.Text = "Layout:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.CMB_FITER
        Me.LayoutControlItem7.CustomizationFormText = "Filter:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(420, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(423, 26)
        Me.LayoutControlItem7.Text = "Filter:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.CHK_INWDATE
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(126, 26)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.CMB_CHILD_TBLE
        Me.LayoutControlItem16.CustomizationFormText = "Child Table:"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(709, 26)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(168, 26)
        Me.LayoutControlItem16.Text = "Child Table:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(81, 16)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.CustomizationFormText = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(843, 0)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(187, 26)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem15.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem15.Control = Me.CMB_PRNT_TBLE
        Me.LayoutControlItem15.CustomizationFormText = "Parent Table:"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(531, 26)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(178, 26)
        Me.LayoutControlItem15.Text = "Parent Table:"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(81, 16)
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.CustomizationFormText = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(877, 26)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(153, 26)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.CHK_PGRP
        Me.LayoutControlItem18.Location = New System.Drawing.Point(943, 104)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(87, 26)
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.CHK_FIRST_ITEM_ONLY
        Me.LayoutControlItem19.Location = New System.Drawing.Point(322, 26)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(209, 26)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem20.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem20.Control = Me.CMB_PRODUCT
        Me.LayoutControlItem20.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(514, 26)
        Me.LayoutControlItem20.Text = "Product:"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.CMB_COMPANY
        Me.LayoutControlItem6.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem6.CustomizationFormText = "Company:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(514, 26)
        Me.LayoutControlItem6.Text = "Company:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(81, 16)
        Me.LayoutControlItem6.TrimClientAreaToControl = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.CMB_MENU
        Me.LayoutControlItem3.CustomizationFormText = "Menu:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(514, 52)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(516, 26)
        Me.LayoutControlItem3.Text = "Menu:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.CMB_DESIGN
        Me.LayoutControlItem4.CustomizationFormText = "Design:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(514, 78)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(258, 26)
        Me.LayoutControlItem4.Text = "Design:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem21.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem21.Control = Me.CHK_BOOKAC
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 104)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(514, 26)
        Me.LayoutControlItem21.Text = "Book Account:"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem22.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem22.Control = Me.TxtLotNo
        Me.LayoutControlItem22.Location = New System.Drawing.Point(772, 78)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(258, 26)
        Me.LayoutControlItem22.Text = "LOT No:"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(81, 16)
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem23.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem23.Control = Me.CMB_COND_FLDS1
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 156)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(209, 26)
        Me.LayoutControlItem23.Text = "Condition 1:"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(81, 17)
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.CMB_COND_TYPE1
        Me.LayoutControlItem24.Location = New System.Drawing.Point(209, 156)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(70, 26)
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextVisible = False
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.TXT_COND_TEXT1
        Me.LayoutControlItem25.Location = New System.Drawing.Point(279, 156)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(116, 26)
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextVisible = False
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.CMB_COND_OPERATR
        Me.LayoutControlItem26.Location = New System.Drawing.Point(395, 156)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(119, 26)
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem27.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem27.Control = Me.CMB_COND_FLDS2
        Me.LayoutControlItem27.Location = New System.Drawing.Point(514, 156)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(248, 26)
        Me.LayoutControlItem27.Text = "Condition 2:"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(81, 17)
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.CMB_COND_TYPE2
        Me.LayoutControlItem28.Location = New System.Drawing.Point(762, 156)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(103, 26)
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem28.TextVisible = False
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.Control = Me.TXT_COND_TEXT2
        Me.LayoutControlItem29.Location = New System.Drawing.Point(865, 156)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(165, 26)
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextVisible = False
        '
        'STYLECTRL
        '
        Me.STYLECTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.Appearance.Options.UseFont = True
        Me.STYLECTRL.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLECTRL.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLECTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLECTRL.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLECTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl3)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(1040, 418)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl3.Controls.Add(Me.SASPREVIEW)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.LayoutControlGroup3
        Me.LayoutControl3.Size = New System.Drawing.Size(1040, 418)
        Me.LayoutControl3.TabIndex = 0
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(876, 392)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(161, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl3
        Me.BTN_BACK.TabIndex = 31
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Location = New System.Drawing.Point(3, 3)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(1034, 385)
        Me.SASPREVIEW.TabIndex = 4
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem11, Me.LayoutControlItem14, Me.EmptySpaceItem3})
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1040, 418)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.SASPREVIEW
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(1038, 389)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.BTN_BACK
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(873, 389)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(165, 27)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 389)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(873, 27)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.TABCTRL)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(1048, 449)
        Me.LayoutControl2.TabIndex = 1
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem10})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1048, 449)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.TABCTRL
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(1046, 447)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'CHK_INWNETRY_DATE
        '
        Me.CHK_INWNETRY_DATE.EnterMoveNextControl = True
        Me.CHK_INWNETRY_DATE.Location = New System.Drawing.Point(133, 33)
        Me.CHK_INWNETRY_DATE.Name = "CHK_INWNETRY_DATE"
        Me.CHK_INWNETRY_DATE.Properties.Caption = "&Inward Entry Datewise"
        Me.CHK_INWNETRY_DATE.Size = New System.Drawing.Size(192, 20)
        Me.CHK_INWNETRY_DATE.StyleController = Me.layoutMainCtrl
        Me.CHK_INWNETRY_DATE.TabIndex = 32
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.Control = Me.CHK_INWNETRY_DATE
        Me.LayoutControlItem30.Location = New System.Drawing.Point(126, 26)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(196, 26)
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem30.TextVisible = False
        '
        'xtraHandWorkPending
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1048, 449)
        Me.Controls.Add(Me.LayoutControl2)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraHandWorkPending.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xtraHandWorkPending"
        Me.Text = "Inward Outward List"
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TABCTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutMainCtrl.ResumeLayout(False)
        CType(Me.TXT_COND_TEXT2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_TYPE2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_FLDS2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_OPERATR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_COND_TEXT1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_TYPE1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_FLDS1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLotNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_BOOKAC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PRODUCT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FIRST_ITEM_ONLY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PGRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_INWDATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CHILD_TBLE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PRNT_TBLE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DESIGN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FITER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REP_TITLE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLECTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_INWNETRY_DATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TABCTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents layoutMainCtrl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents STYLECTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents TXT_DT_FROM As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DT_TO As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_LAYOUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_REP_TITLE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl3 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SASPREVIEW As GARRETRA.Printer.GARRETRAPreviewCtrl
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_PREVIEW As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CMB_MENU As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_PARTY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_FITER As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_DESIGN As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_PRNT_TBLE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_CHILD_TBLE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_INWDATE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CHK_PGRP As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_FIRST_ITEM_ONLY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_PRODUCT As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_BOOKAC As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtLotNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COND_FLDS1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COND_TYPE1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_COND_TEXT1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COND_OPERATR As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COND_FLDS2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COND_TYPE2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_COND_TEXT2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_INWNETRY_DATE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
End Class
