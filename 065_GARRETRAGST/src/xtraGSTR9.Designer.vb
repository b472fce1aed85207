<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraGSTR9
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraGSTR9))
        Me.BTN_GENERATE = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.CMB_HSNSUM = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_MONTHS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.BTN_OPEN = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.PIC_PROCESS = New System.Windows.Forms.PictureBox()
        Me.SpreadSheetCtrl = New DevExpress.XtraSpreadsheet.SpreadsheetControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.CHK_INCL_JOBWRK = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CMB_HSNSUM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MONTHS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PIC_PROCESS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_INCL_JOBWRK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_GENERATE
        '
        Me.BTN_GENERATE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_GENERATE.Appearance.Options.UseFont = True
        Me.BTN_GENERATE.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_GENERATE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_GENERATE.AppearanceHovered.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_GENERATE.AppearanceHovered.Options.UseFont = True
        Me.BTN_GENERATE.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_GENERATE.AppearancePressed.Options.UseFont = True
        Me.BTN_GENERATE.Location = New System.Drawing.Point(520, 388)
        Me.BTN_GENERATE.Name = "BTN_GENERATE"
        Me.BTN_GENERATE.Size = New System.Drawing.Size(119, 23)
        Me.BTN_GENERATE.StyleController = Me.LayoutControl1
        Me.BTN_GENERATE.TabIndex = 0
        Me.BTN_GENERATE.Text = "Generate [F8]"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CHK_INCL_JOBWRK)
        Me.LayoutControl1.Controls.Add(Me.CMB_HSNSUM)
        Me.LayoutControl1.Controls.Add(Me.CMB_MONTHS)
        Me.LayoutControl1.Controls.Add(Me.BTN_OPEN)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.PanelControl1)
        Me.LayoutControl1.Controls.Add(Me.SpreadSheetCtrl)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Controls.Add(Me.BTN_GENERATE)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 3)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(896, 417)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 9
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CMB_HSNSUM
        '
        Me.CMB_HSNSUM.Location = New System.Drawing.Point(399, 6)
        Me.CMB_HSNSUM.Name = "CMB_HSNSUM"
        Me.CMB_HSNSUM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_HSNSUM.Properties.Items.AddRange(New Object() {"PIECES", "QTY", "UNIT-WISE", "UQC"})
        Me.CMB_HSNSUM.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_HSNSUM.Size = New System.Drawing.Size(97, 22)
        Me.CMB_HSNSUM.StyleController = Me.LayoutControl1
        Me.CMB_HSNSUM.TabIndex = 32
        '
        'CMB_MONTHS
        '
        Me.CMB_MONTHS.EnterMoveNextControl = True
        Me.CMB_MONTHS.Location = New System.Drawing.Point(67, 6)
        Me.CMB_MONTHS.Name = "CMB_MONTHS"
        Me.CMB_MONTHS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MONTHS.Size = New System.Drawing.Size(267, 22)
        Me.CMB_MONTHS.StyleController = Me.LayoutControl1
        Me.CMB_MONTHS.TabIndex = 29
        '
        'BTN_OPEN
        '
        Me.BTN_OPEN.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_OPEN.Appearance.Options.UseFont = True
        Me.BTN_OPEN.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_OPEN.AppearanceDisabled.Options.UseFont = True
        Me.BTN_OPEN.AppearanceHovered.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_OPEN.AppearanceHovered.Options.UseFont = True
        Me.BTN_OPEN.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_OPEN.AppearancePressed.Options.UseFont = True
        Me.BTN_OPEN.Location = New System.Drawing.Point(398, 388)
        Me.BTN_OPEN.Name = "BTN_OPEN"
        Me.BTN_OPEN.Size = New System.Drawing.Size(118, 23)
        Me.BTN_OPEN.StyleController = Me.LayoutControl1
        Me.BTN_OPEN.TabIndex = 10
        Me.BTN_OPEN.Text = "Open [Ctrl+O]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_SAVE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_SAVE.AppearanceHovered.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_SAVE.AppearanceHovered.Options.UseFont = True
        Me.BTN_SAVE.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_SAVE.AppearancePressed.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(643, 388)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(119, 23)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 10
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.LBL_MSG)
        Me.PanelControl1.Controls.Add(Me.PIC_PROCESS)
        Me.PanelControl1.Location = New System.Drawing.Point(614, 6)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(276, 48)
        Me.PanelControl1.TabIndex = 9
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Appearance.Options.UseFont = True
        Me.LBL_MSG.Location = New System.Drawing.Point(48, 16)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(115, 16)
        Me.LBL_MSG.TabIndex = 8
        Me.LBL_MSG.Text = "Generating...  1 of 3"
        '
        'PIC_PROCESS
        '
        Me.PIC_PROCESS.Image = CType(resources.GetObject("PIC_PROCESS.Image"), System.Drawing.Image)
        Me.PIC_PROCESS.Location = New System.Drawing.Point(2, 6)
        Me.PIC_PROCESS.Name = "PIC_PROCESS"
        Me.PIC_PROCESS.Size = New System.Drawing.Size(43, 35)
        Me.PIC_PROCESS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PIC_PROCESS.TabIndex = 6
        Me.PIC_PROCESS.TabStop = False
        '
        'SpreadSheetCtrl
        '
        Me.SpreadSheetCtrl.Location = New System.Drawing.Point(6, 58)
        Me.SpreadSheetCtrl.Name = "SpreadSheetCtrl"
        Me.SpreadSheetCtrl.Options.Behavior.ShowPopupMenu = DevExpress.XtraSpreadsheet.DocumentCapability.Disabled
        Me.SpreadSheetCtrl.Options.Behavior.Worksheet.Delete = DevExpress.XtraSpreadsheet.DocumentCapability.Disabled
        Me.SpreadSheetCtrl.Options.Behavior.Worksheet.Hide = DevExpress.XtraSpreadsheet.DocumentCapability.Disabled
        Me.SpreadSheetCtrl.Options.Behavior.Worksheet.Insert = DevExpress.XtraSpreadsheet.DocumentCapability.Disabled
        Me.SpreadSheetCtrl.Options.Behavior.Worksheet.Rename = DevExpress.XtraSpreadsheet.DocumentCapability.Disabled
        Me.SpreadSheetCtrl.Options.Behavior.Worksheet.Unhide = DevExpress.XtraSpreadsheet.DocumentCapability.Disabled
        Me.SpreadSheetCtrl.Options.Behavior.Zooming = DevExpress.XtraSpreadsheet.DocumentCapability.Disabled
        Me.SpreadSheetCtrl.Options.Import.Csv.Encoding = CType(resources.GetObject("SpreadSheetCtrl.Options.Import.Csv.Encoding"), System.Text.Encoding)
        Me.SpreadSheetCtrl.Options.Import.Txt.Encoding = CType(resources.GetObject("SpreadSheetCtrl.Options.Import.Txt.Encoding"), System.Text.Encoding)
        Me.SpreadSheetCtrl.Size = New System.Drawing.Size(884, 326)
        Me.SpreadSheetCtrl.TabIndex = 8
        Me.SpreadSheetCtrl.Text = "SpreadsheetControl1"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_CLOSE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceHovered.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_CLOSE.AppearanceHovered.Options.UseFont = True
        Me.BTN_CLOSE.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_CLOSE.AppearancePressed.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(766, 388)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(124, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 1
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(67, 32)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Properties.ImmediatePopup = True
        Me.CMB_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMPANY.Size = New System.Drawing.Size(267, 22)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 3
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem6, Me.EmptySpaceItem3, Me.LayoutControlItem7, Me.EmptySpaceItem4, Me.LayoutControlItem8, Me.LayoutControlItem1, Me.EmptySpaceItem1, Me.LayoutControlItem9, Me.LayoutControlItem2, Me.LayoutControlItem10})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(896, 417)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.SpreadSheetCtrl
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(888, 330)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.BTN_GENERATE
        Me.LayoutControlItem3.Location = New System.Drawing.Point(514, 382)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.BTN_CLOSE
        Me.LayoutControlItem4.Location = New System.Drawing.Point(760, 382)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(128, 27)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(128, 27)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(128, 27)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.PanelControl1
        Me.LayoutControlItem6.Location = New System.Drawing.Point(608, 0)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(5, 5)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(280, 52)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(592, 0)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(16, 52)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BTN_SAVE
        Me.LayoutControlItem7.Location = New System.Drawing.Point(637, 382)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(0, 382)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(392, 27)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BTN_OPEN
        Me.LayoutControlItem8.Location = New System.Drawing.Point(392, 382)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(122, 27)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(122, 27)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(122, 27)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CMB_COMPANY
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(332, 26)
        Me.LayoutControlItem1.Text = "Company:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(58, 16)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(494, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(98, 52)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.CMB_MONTHS
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(332, 26)
        Me.LayoutControlItem9.Text = "Month:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(58, 16)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.CMB_HSNSUM
        Me.LayoutControlItem2.Location = New System.Drawing.Point(332, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(162, 26)
        Me.LayoutControlItem2.Text = "HSN On:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(58, 16)
        '
        'STYLE_CTRL
        '
        Me.STYLE_CTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLE_CTRL.Appearance.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLE_CTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLE_CTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLE_CTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLE_CTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLE_CTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'PBAR
        '
        Me.PBAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR.EditValue = "50"
        Me.PBAR.Location = New System.Drawing.Point(0, 0)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR.Properties.FlowAnimationEnabled = True
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(896, 3)
        Me.PBAR.TabIndex = 7
        '
        'CHK_INCL_JOBWRK
        '
        Me.CHK_INCL_JOBWRK.Location = New System.Drawing.Point(338, 32)
        Me.CHK_INCL_JOBWRK.Name = "CHK_INCL_JOBWRK"
        Me.CHK_INCL_JOBWRK.Properties.Caption = "Include &Jobwork Inward"
        Me.CHK_INCL_JOBWRK.Size = New System.Drawing.Size(158, 20)
        Me.CHK_INCL_JOBWRK.StyleController = Me.LayoutControl1
        Me.CHK_INCL_JOBWRK.TabIndex = 33
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.CHK_INCL_JOBWRK
        Me.LayoutControlItem10.Location = New System.Drawing.Point(332, 26)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(162, 26)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'xtraGSTR9
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(896, 420)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Controls.Add(Me.PBAR)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "xtraGSTR9"
        Me.ShowInTaskbar = False
        Me.Text = "xtraGSTR9"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CMB_HSNSUM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MONTHS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.PIC_PROCESS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_INCL_JOBWRK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BTN_GENERATE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents PIC_PROCESS As PictureBox
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SpreadSheetCtrl As DevExpress.XtraSpreadsheet.SpreadsheetControl
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents STYLE_CTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_OPEN As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_MONTHS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_HSNSUM As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_INCL_JOBWRK As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
End Class
