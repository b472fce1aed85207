<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xtraProduction
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraProduction))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_DELETE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_VOUCHER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DT = New C1.Win.C1Input.C1DateEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLECTRL = New DevExpress.XtraEditors.StyleController()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.GARRETRA_PREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VOUCHER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLECTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CMB_LAYOUT)
        Me.LayoutControl1.Controls.Add(Me.BTN_DELETE)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.BTN_PREVIEW)
        Me.LayoutControl1.Controls.Add(Me.BTN_PRINT)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.FLX)
        Me.LayoutControl1.Controls.Add(Me.TXT_VOUCHER)
        Me.LayoutControl1.Controls.Add(Me.TXT_DT)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(915, 374)
        Me.LayoutControl1.StyleController = Me.STYLECTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(425, 6)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAYOUT.Properties.Appearance.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(217, 22)
        Me.CMB_LAYOUT.StyleController = Me.LayoutControl1
        Me.CMB_LAYOUT.TabIndex = 29
        '
        'BTN_DELETE
        '
        Me.BTN_DELETE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DELETE.Appearance.Options.UseFont = True
        Me.BTN_DELETE.Location = New System.Drawing.Point(98, 345)
        Me.BTN_DELETE.Name = "BTN_DELETE"
        Me.BTN_DELETE.Size = New System.Drawing.Size(157, 23)
        Me.BTN_DELETE.StyleController = Me.LayoutControl1
        Me.BTN_DELETE.TabIndex = 28
        Me.BTN_DELETE.Text = "Delete [Ctrl+Del]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(259, 345)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(163, 23)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 27
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(426, 345)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(148, 23)
        Me.BTN_PREVIEW.StyleController = Me.LayoutControl1
        Me.BTN_PREVIEW.TabIndex = 26
        Me.BTN_PREVIEW.Text = "Print Preview [Ctrl+W]"
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(578, 345)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.Size = New System.Drawing.Size(163, 23)
        Me.BTN_PRINT.StyleController = Me.LayoutControl1
        Me.BTN_PRINT.TabIndex = 25
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(745, 345)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(164, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 24
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'FLX
        '
        Me.FLX.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(6, 32)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.ShowCellLabels = True
        Me.FLX.ShowCursor = True
        Me.FLX.ShowErrors = True
        Me.FLX.Size = New System.Drawing.Size(903, 309)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 3
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'TXT_VOUCHER
        '
        Me.TXT_VOUCHER.Location = New System.Drawing.Point(61, 6)
        Me.TXT_VOUCHER.Name = "TXT_VOUCHER"
        Me.TXT_VOUCHER.Size = New System.Drawing.Size(112, 22)
        Me.TXT_VOUCHER.StyleController = Me.LayoutControl1
        Me.TXT_VOUCHER.TabIndex = 23
        '
        'TXT_DT
        '
        Me.TXT_DT.AllowSpinLoop = False
        Me.TXT_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT.Calendar.DayNameLength = 1
        Me.TXT_DT.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DT.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DT.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DT.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_DT.Location = New System.Drawing.Point(232, 6)
        Me.TXT_DT.Name = "TXT_DT"
        Me.TXT_DT.Size = New System.Drawing.Size(134, 19)
        Me.TXT_DT.TabIndex = 22
        Me.TXT_DT.Tag = Nothing
        Me.TXT_DT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem1, Me.EmptySpaceItem1, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.EmptySpaceItem2, Me.LayoutControlItem11})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(915, 374)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.TXT_VOUCHER
        Me.LayoutControlItem2.CustomizationFormText = "Voucher:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(171, 26)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(171, 26)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(171, 26)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.Text = "Voucher:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(52, 16)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_DT
        Me.LayoutControlItem1.CustomizationFormText = "Date:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(171, 0)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(193, 26)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(193, 26)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(193, 26)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.Text = "Date:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(52, 16)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(640, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(267, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.FLX
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(907, 313)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.BTN_CLOSE
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(739, 339)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(168, 27)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(168, 27)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(168, 27)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.BTN_PRINT
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(572, 339)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(420, 339)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(152, 27)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(152, 27)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(152, 27)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BTN_SAVE
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(253, 339)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BTN_DELETE
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(92, 339)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(161, 27)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(161, 27)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(161, 27)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 339)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(92, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem11.CustomizationFormText = "Layout:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(364, 0)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(276, 26)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(276, 26)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(276, 26)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.Text = "Layout:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(52, 16)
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
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TAB_CTRL.Size = New System.Drawing.Size(921, 402)
        Me.TAB_CTRL.TabIndex = 1
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.LayoutControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(915, 374)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl2)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(915, 374)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl2.Controls.Add(Me.GARRETRA_PREVIEW)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(915, 374)
        Me.LayoutControl2.TabIndex = 1
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(759, 345)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(150, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl2
        Me.BTN_BACK.TabIndex = 26
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'GARRETRA_PREVIEW
        '
        Me.GARRETRA_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.GARRETRA_PREVIEW.Appearance.Options.UseFont = True
        Me.GARRETRA_PREVIEW.Location = New System.Drawing.Point(6, 6)
        Me.GARRETRA_PREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GARRETRA_PREVIEW.Name = "GARRETRA_PREVIEW"
        Me.GARRETRA_PREVIEW.Size = New System.Drawing.Size(903, 335)
        Me.GARRETRA_PREVIEW.TabIndex = 0
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem9, Me.LayoutControlItem10, Me.EmptySpaceItem3})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(915, 374)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.GARRETRA_PREVIEW
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(907, 339)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.BTN_BACK
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(753, 339)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(154, 27)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(154, 27)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(154, 27)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 339)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(753, 27)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'xtraProduction
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(921, 402)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraProduction"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraProduction"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VOUCHER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLECTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents STYLECTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents TXT_DT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_VOUCHER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_PREVIEW As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_PRINT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_DELETE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TAB_CTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GARRETRA_PREVIEW As GARRETRA.Printer.GARRETRAPreviewCtrl
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CMB_LAYOUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
End Class
