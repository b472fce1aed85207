Partial Class xtraPurchase
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraPurchase))
        Me.layoutEntry = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_SMS = New DevExpress.XtraEditors.SimpleButton()
        Me.ImgLst = New System.Windows.Forms.ImageList(Me.components)
        Me.flxTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lblKeys = New DevExpress.XtraEditors.LabelControl()
        Me.btnoldbills = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.flxEntry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.txt_vhno = New DevExpress.XtraEditors.TextEdit()
        Me.msktxt_EDate = New System.Windows.Forms.MaskedTextBox()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.txtbilldt = New System.Windows.Forms.MaskedTextBox()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.NUM_EDIT_PCS = New C1.Win.C1Input.C1NumericEdit()
        Me.NUM_EDIT_QTY = New C1.Win.C1Input.C1NumericEdit()
        CType(Me.layoutEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutEntry.SuspendLayout()
        CType(Me.flxTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_vhno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUM_EDIT_PCS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUM_EDIT_QTY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'layoutEntry
        '
        Me.layoutEntry.Controls.Add(Me.BTN_SMS)
        Me.layoutEntry.Controls.Add(Me.flxTotal)
        Me.layoutEntry.Controls.Add(Me.lblKeys)
        Me.layoutEntry.Controls.Add(Me.btnoldbills)
        Me.layoutEntry.Controls.Add(Me.btnSave)
        Me.layoutEntry.Controls.Add(Me.btnClose)
        Me.layoutEntry.Controls.Add(Me.flxEntry)
        Me.layoutEntry.Controls.Add(Me.txt_vhno)
        Me.layoutEntry.Controls.Add(Me.msktxt_EDate)
        Me.layoutEntry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutEntry.Location = New System.Drawing.Point(2, 2)
        Me.layoutEntry.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.layoutEntry.Name = "layoutEntry"
        Me.layoutEntry.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(495, 220, 250, 350)
        Me.layoutEntry.Root = Me.LayoutControlGroup1
        Me.layoutEntry.Size = New System.Drawing.Size(871, 457)
        Me.layoutEntry.TabIndex = 0
        Me.layoutEntry.Text = "layoutEntry"
        '
        'BTN_SMS
        '
        Me.BTN_SMS.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SMS.Appearance.Options.UseFont = True
        Me.BTN_SMS.ImageOptions.ImageIndex = 0
        Me.BTN_SMS.ImageOptions.ImageList = Me.ImgLst
        Me.BTN_SMS.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BTN_SMS.Location = New System.Drawing.Point(487, 432)
        Me.BTN_SMS.Name = "BTN_SMS"
        Me.BTN_SMS.Size = New System.Drawing.Size(127, 23)
        Me.BTN_SMS.StyleController = Me.layoutEntry
        Me.BTN_SMS.TabIndex = 8
        Me.BTN_SMS.TabStop = False
        Me.BTN_SMS.Text = "SMS [Ctrl+M]"
        Me.BTN_SMS.Visible = False
        '
        'ImgLst
        '
        Me.ImgLst.ImageStream = CType(resources.GetObject("ImgLst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgLst.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgLst.Images.SetKeyName(0, "SMS-icon.png")
        '
        'flxTotal
        '
        Me.flxTotal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxTotal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxTotal.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.flxTotal.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxTotal.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flxTotal.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxTotal.Location = New System.Drawing.Point(2, 404)
        Me.flxTotal.Name = "flxTotal"
        Me.flxTotal.Rows.Count = 1
        Me.flxTotal.Rows.DefaultSize = 22
        Me.flxTotal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flxTotal.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.CellStyle
        Me.flxTotal.ShowCellLabels = True
        Me.flxTotal.ShowCursor = True
        Me.flxTotal.ShowErrors = True
        Me.flxTotal.Size = New System.Drawing.Size(867, 24)
        Me.flxTotal.StyleInfo = resources.GetString("flxTotal.StyleInfo")
        Me.flxTotal.TabIndex = 7
        Me.flxTotal.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'lblKeys
        '
        Me.lblKeys.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeys.Appearance.Options.UseFont = True
        Me.lblKeys.Location = New System.Drawing.Point(2, 29)
        Me.lblKeys.Name = "lblKeys"
        Me.lblKeys.Size = New System.Drawing.Size(78, 13)
        Me.lblKeys.StyleController = Me.layoutEntry
        Me.lblKeys.TabIndex = 6
        Me.lblKeys.Text = "LabelControl1"
        '
        'btnoldbills
        '
        Me.btnoldbills.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnoldbills.Appearance.Options.UseFont = True
        Me.btnoldbills.Location = New System.Drawing.Point(378, 2)
        Me.btnoldbills.Name = "btnoldbills"
        Me.btnoldbills.Size = New System.Drawing.Size(239, 23)
        Me.btnoldbills.StyleController = Me.layoutEntry
        Me.btnoldbills.TabIndex = 5
        Me.btnoldbills.TabStop = False
        Me.btnoldbills.Text = "Bills [Ctrl+B]"
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(618, 432)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(125, 23)
        Me.btnSave.StyleController = Me.layoutEntry
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(747, 432)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(122, 23)
        Me.btnClose.StyleController = Me.layoutEntry
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close [F9]"
        '
        'flxEntry
        '
        Me.flxEntry.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxEntry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxEntry.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.flxEntry.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxEntry.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flxEntry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxEntry.Location = New System.Drawing.Point(2, 46)
        Me.flxEntry.Name = "flxEntry"
        Me.flxEntry.Rows.DefaultSize = 22
        Me.flxEntry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxEntry.ShowCellLabels = True
        Me.flxEntry.ShowCursor = True
        Me.flxEntry.ShowErrors = True
        Me.flxEntry.Size = New System.Drawing.Size(867, 354)
        Me.flxEntry.StyleInfo = resources.GetString("flxEntry.StyleInfo")
        Me.flxEntry.TabIndex = 2
        Me.flxEntry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'txt_vhno
        '
        Me.txt_vhno.EnterMoveNextControl = True
        Me.txt_vhno.Location = New System.Drawing.Point(262, 3)
        Me.txt_vhno.Name = "txt_vhno"
        Me.txt_vhno.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_vhno.Properties.Appearance.Options.UseFont = True
        Me.txt_vhno.Properties.NullText = "FOR EDIT"
        Me.txt_vhno.Size = New System.Drawing.Size(112, 22)
        Me.txt_vhno.StyleController = Me.layoutEntry
        Me.txt_vhno.TabIndex = 1
        Me.txt_vhno.TabStop = False
        '
        'msktxt_EDate
        '
        Me.msktxt_EDate.Culture = New System.Globalization.CultureInfo("")
        Me.msktxt_EDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msktxt_EDate.ForeColor = System.Drawing.Color.Black
        Me.msktxt_EDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.msktxt_EDate.Location = New System.Drawing.Point(80, 3)
        Me.msktxt_EDate.Mask = "00/00/0000"
        Me.msktxt_EDate.Name = "msktxt_EDate"
        Me.msktxt_EDate.Size = New System.Drawing.Size(100, 20)
        Me.msktxt_EDate.TabIndex = 0
        Me.msktxt_EDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.msktxt_EDate.ValidatingType = GetType(Date)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.EmptySpaceItem1, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.EmptySpaceItem2, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.LayoutControlItem10})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(871, 457)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.msktxt_EDate
        Me.LayoutControlItem1.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem1.CustomizationFormText = "Entry Date:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(182, 24)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(182, 24)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(182, 27)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.Text = "Entry Date:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(75, 16)
        Me.LayoutControlItem1.TrimClientAreaToControl = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.txt_vhno
        Me.LayoutControlItem2.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem2.CustomizationFormText = "Voucher No.:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(182, 0)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(194, 24)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(194, 24)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(194, 27)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.Text = "Voucher No.:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(75, 16)
        Me.LayoutControlItem2.TrimClientAreaToControl = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.flxEntry
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 44)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(871, 358)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(619, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(252, 27)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.btnClose
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(745, 430)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.btnSave
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(616, 430)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(129, 27)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(129, 27)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(129, 27)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 430)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(485, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.btnoldbills
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(376, 0)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(243, 27)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(243, 27)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(243, 27)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.lblKeys
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 27)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(871, 17)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.flxTotal
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 402)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(0, 28)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(104, 28)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(871, 28)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.BTN_SMS
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(485, 430)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(131, 27)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(131, 27)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(131, 27)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.txtbilldt)
        Me.GroupControl1.Controls.Add(Me.layoutEntry)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(875, 461)
        Me.GroupControl1.TabIndex = 1
        Me.GroupControl1.Text = "GroupControl1"
        '
        'txtbilldt
        '
        Me.txtbilldt.Culture = New System.Globalization.CultureInfo("")
        Me.txtbilldt.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbilldt.ForeColor = System.Drawing.Color.Black
        Me.txtbilldt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtbilldt.Location = New System.Drawing.Point(465, 21)
        Me.txtbilldt.Mask = "00/00/0000"
        Me.txtbilldt.Name = "txtbilldt"
        Me.txtbilldt.Size = New System.Drawing.Size(100, 23)
        Me.txtbilldt.TabIndex = 1
        Me.txtbilldt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtbilldt.ValidatingType = GetType(Date)
        Me.txtbilldt.Visible = False
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.GroupControl1)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(883, 469)
        Me.LayoutControl2.TabIndex = 2
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(883, 469)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.GroupControl1
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(879, 465)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'NUM_EDIT_PCS
        '
        Me.NUM_EDIT_PCS.Calculator.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NUM_EDIT_PCS.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.NumericPositive
        Me.NUM_EDIT_PCS.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NUM_EDIT_PCS.DropDownFormAlign = C1.Win.C1Input.DropDownFormAlignmentEnum.Center
        Me.NUM_EDIT_PCS.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.NumericPositive
        Me.NUM_EDIT_PCS.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NUM_EDIT_PCS.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.NUM_EDIT_PCS.Location = New System.Drawing.Point(238, 224)
        Me.NUM_EDIT_PCS.Name = "NUM_EDIT_PCS"
        Me.NUM_EDIT_PCS.Size = New System.Drawing.Size(406, 21)
        Me.NUM_EDIT_PCS.TabIndex = 22
        Me.NUM_EDIT_PCS.Tag = Nothing
        Me.NUM_EDIT_PCS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUM_EDIT_PCS.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        Me.NUM_EDIT_PCS.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.NUM_EDIT_PCS.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'NUM_EDIT_QTY
        '
        Me.NUM_EDIT_QTY.Calculator.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NUM_EDIT_QTY.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.GeneralNumber
        Me.NUM_EDIT_QTY.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NUM_EDIT_QTY.DropDownFormAlign = C1.Win.C1Input.DropDownFormAlignmentEnum.Center
        Me.NUM_EDIT_QTY.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.GeneralNumber
        Me.NUM_EDIT_QTY.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NUM_EDIT_QTY.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.NUM_EDIT_QTY.Location = New System.Drawing.Point(238, 256)
        Me.NUM_EDIT_QTY.Name = "NUM_EDIT_QTY"
        Me.NUM_EDIT_QTY.Size = New System.Drawing.Size(406, 21)
        Me.NUM_EDIT_QTY.TabIndex = 23
        Me.NUM_EDIT_QTY.Tag = Nothing
        Me.NUM_EDIT_QTY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUM_EDIT_QTY.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        Me.NUM_EDIT_QTY.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.NUM_EDIT_QTY.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'xtraPurchase
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(883, 469)
        Me.Controls.Add(Me.NUM_EDIT_QTY)
        Me.Controls.Add(Me.NUM_EDIT_PCS)
        Me.Controls.Add(Me.LayoutControl2)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraPurchase.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "xtraPurchase"
        Me.ShowInTaskbar = False
        Me.Text = "xtraPurchase"
        CType(Me.layoutEntry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutEntry.ResumeLayout(False)
        CType(Me.flxTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxEntry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_vhno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUM_EDIT_PCS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUM_EDIT_QTY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
