<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraITC04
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraITC04))
        Me.PBAR_CTRL = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.CHK_QTY_ONLY = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_SHOW_ORIGINAL = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_QTY_CON = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_INWARD = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_OUTWARD = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.BTN_EXP_GSTR1 = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_MONTHS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_MAIN = New DevExpress.XtraTab.XtraTabPage()
        Me.TP_REPORT = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CHK_QTY_ONLY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_ORIGINAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_QTY_CON.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_INWARD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_OUTWARD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MONTHS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.TP_MAIN.SuspendLayout()
        Me.TP_REPORT.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PBAR_CTRL
        '
        Me.PBAR_CTRL.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR_CTRL.EditValue = "50"
        Me.PBAR_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.PBAR_CTRL.Name = "PBAR_CTRL"
        Me.PBAR_CTRL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR_CTRL.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR_CTRL.Properties.EndColor = System.Drawing.Color.Crimson
        Me.PBAR_CTRL.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBAR_CTRL.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR_CTRL.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR_CTRL.Properties.StartColor = System.Drawing.Color.Crimson
        Me.PBAR_CTRL.Properties.Step = 1
        Me.PBAR_CTRL.Size = New System.Drawing.Size(994, 4)
        Me.PBAR_CTRL.TabIndex = 4
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CHK_QTY_ONLY)
        Me.LayoutControl1.Controls.Add(Me.CHK_SHOW_ORIGINAL)
        Me.LayoutControl1.Controls.Add(Me.CHK_QTY_CON)
        Me.LayoutControl1.Controls.Add(Me.CMB_INWARD)
        Me.LayoutControl1.Controls.Add(Me.CMB_OUTWARD)
        Me.LayoutControl1.Controls.Add(Me.BTN_EXP_GSTR1)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.BTN_PREVIEW)
        Me.LayoutControl1.Controls.Add(Me.CMB_MONTHS)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(992, 510)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 3
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CHK_QTY_ONLY
        '
        Me.CHK_QTY_ONLY.EditValue = True
        Me.CHK_QTY_ONLY.Location = New System.Drawing.Point(641, 59)
        Me.CHK_QTY_ONLY.Name = "CHK_QTY_ONLY"
        Me.CHK_QTY_ONLY.Properties.Caption = "Meter/Qty only"
        Me.CHK_QTY_ONLY.Size = New System.Drawing.Size(344, 20)
        Me.CHK_QTY_ONLY.StyleController = Me.LayoutControl1
        Me.CHK_QTY_ONLY.TabIndex = 37
        '
        'CHK_SHOW_ORIGINAL
        '
        Me.CHK_SHOW_ORIGINAL.EditValue = True
        Me.CHK_SHOW_ORIGINAL.Location = New System.Drawing.Point(294, 59)
        Me.CHK_SHOW_ORIGINAL.Name = "CHK_SHOW_ORIGINAL"
        Me.CHK_SHOW_ORIGINAL.Properties.Caption = "&Show Original Challan deatils issued by Principal"
        Me.CHK_SHOW_ORIGINAL.Size = New System.Drawing.Size(343, 20)
        Me.CHK_SHOW_ORIGINAL.StyleController = Me.LayoutControl1
        Me.CHK_SHOW_ORIGINAL.TabIndex = 36
        '
        'CHK_QTY_CON
        '
        Me.CHK_QTY_CON.EditValue = True
        Me.CHK_QTY_CON.Location = New System.Drawing.Point(7, 59)
        Me.CHK_QTY_CON.Name = "CHK_QTY_CON"
        Me.CHK_QTY_CON.Properties.Caption = "&Use Quantity instead of Consume Quantity"
        Me.CHK_QTY_CON.Size = New System.Drawing.Size(283, 20)
        Me.CHK_QTY_CON.StyleController = Me.LayoutControl1
        Me.CHK_QTY_CON.TabIndex = 35
        '
        'CMB_INWARD
        '
        Me.CMB_INWARD.EnterMoveNextControl = True
        Me.CMB_INWARD.Location = New System.Drawing.Point(621, 33)
        Me.CMB_INWARD.Name = "CMB_INWARD"
        Me.CMB_INWARD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_INWARD.Size = New System.Drawing.Size(364, 22)
        Me.CMB_INWARD.StyleController = Me.LayoutControl1
        Me.CMB_INWARD.TabIndex = 30
        '
        'CMB_OUTWARD
        '
        Me.CMB_OUTWARD.EnterMoveNextControl = True
        Me.CMB_OUTWARD.Location = New System.Drawing.Point(150, 33)
        Me.CMB_OUTWARD.Name = "CMB_OUTWARD"
        Me.CMB_OUTWARD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_OUTWARD.Size = New System.Drawing.Size(324, 22)
        Me.CMB_OUTWARD.StyleController = Me.LayoutControl1
        Me.CMB_OUTWARD.TabIndex = 29
        '
        'BTN_EXP_GSTR1
        '
        Me.BTN_EXP_GSTR1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_EXP_GSTR1.Appearance.Options.UseFont = True
        Me.BTN_EXP_GSTR1.Location = New System.Drawing.Point(620, 480)
        Me.BTN_EXP_GSTR1.Name = "BTN_EXP_GSTR1"
        Me.BTN_EXP_GSTR1.Size = New System.Drawing.Size(122, 23)
        Me.BTN_EXP_GSTR1.StyleController = Me.LayoutControl1
        Me.BTN_EXP_GSTR1.TabIndex = 34
        Me.BTN_EXP_GSTR1.Text = "Export ITC-04 [F6]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(866, 480)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(119, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 34
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.Enabled = False
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(746, 480)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(116, 23)
        Me.BTN_PREVIEW.StyleController = Me.LayoutControl1
        Me.BTN_PREVIEW.TabIndex = 33
        Me.BTN_PREVIEW.Text = "Preview [F5]"
        '
        'CMB_MONTHS
        '
        Me.CMB_MONTHS.EnterMoveNextControl = True
        Me.CMB_MONTHS.Location = New System.Drawing.Point(150, 7)
        Me.CMB_MONTHS.Name = "CMB_MONTHS"
        Me.CMB_MONTHS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MONTHS.Size = New System.Drawing.Size(324, 22)
        Me.CMB_MONTHS.StyleController = Me.LayoutControl1
        Me.CMB_MONTHS.TabIndex = 28
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(621, 7)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMPANY.Size = New System.Drawing.Size(364, 22)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 27
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem10, Me.LayoutControlItem13, Me.EmptySpaceItem2, Me.LayoutControlItem9, Me.EmptySpaceItem1, Me.LayoutControlItem2, Me.LayoutControlItem5, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem6, Me.LayoutControlItem7})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(992, 510)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CMB_MONTHS
        Me.LayoutControlItem1.CustomizationFormText = "Month:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(471, 26)
        Me.LayoutControlItem1.Text = "Month:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(140, 16)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(739, 473)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(120, 27)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(120, 27)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(120, 27)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.BTN_CLOSE
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(859, 473)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 473)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(613, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.BTN_EXP_GSTR1
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(613, 473)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 76)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(982, 397)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.CMB_COMPANY
        Me.LayoutControlItem2.CustomizationFormText = "Company:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(471, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(511, 26)
        Me.LayoutControlItem2.Text = "Company:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(140, 16)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.CHK_QTY_CON
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(287, 24)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CMB_OUTWARD
        Me.LayoutControlItem3.CustomizationFormText = "Jobwork Menus:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(471, 26)
        Me.LayoutControlItem3.Text = "Outward [To Jobwork]:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(140, 16)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CMB_INWARD
        Me.LayoutControlItem4.CustomizationFormText = "Inward [From Jobwork]:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(471, 26)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(511, 26)
        Me.LayoutControlItem4.Text = "Inward [From Jobwork]:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(140, 16)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.CHK_SHOW_ORIGINAL
        Me.LayoutControlItem6.Location = New System.Drawing.Point(287, 52)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(347, 24)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.CHK_QTY_ONLY
        Me.LayoutControlItem7.Location = New System.Drawing.Point(634, 52)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(348, 24)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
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
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 4)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.TP_MAIN
        Me.TAB_CTRL.Size = New System.Drawing.Size(994, 535)
        Me.TAB_CTRL.TabIndex = 5
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_MAIN, Me.TP_REPORT})
        '
        'TP_MAIN
        '
        Me.TP_MAIN.Controls.Add(Me.LayoutControl1)
        Me.TP_MAIN.Name = "TP_MAIN"
        Me.TP_MAIN.Size = New System.Drawing.Size(992, 510)
        Me.TP_MAIN.Text = "Main"
        '
        'TP_REPORT
        '
        Me.TP_REPORT.Controls.Add(Me.LayoutControl2)
        Me.TP_REPORT.Name = "TP_REPORT"
        Me.TP_REPORT.Size = New System.Drawing.Size(992, 510)
        Me.TP_REPORT.Text = "Report"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl2.Controls.Add(Me.SASPREVIEW)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(992, 510)
        Me.LayoutControl2.StyleController = Me.STYLE_CTRL
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(841, 480)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(144, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl2
        Me.BTN_BACK.TabIndex = 34
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPREVIEW.Appearance.Options.UseFont = True
        Me.SASPREVIEW.Location = New System.Drawing.Point(7, 7)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(978, 469)
        Me.SASPREVIEW.TabIndex = 31
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem14, Me.LayoutControlItem15, Me.EmptySpaceItem3})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(992, 510)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.SASPREVIEW
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(982, 473)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.BTN_BACK
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(834, 473)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 473)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(834, 27)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'xtraITC04
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(994, 539)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Controls.Add(Me.PBAR_CTRL)
        Me.IconOptions.Icon = CType(resources.GetObject("xtraITC04.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xtraITC04"
        Me.ShowInTaskbar = False
        Me.Text = "xtraITC04"
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CHK_QTY_ONLY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_ORIGINAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_QTY_CON.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_INWARD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_OUTWARD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MONTHS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.TP_MAIN.ResumeLayout(False)
        Me.TP_REPORT.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PBAR_CTRL As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents STYLE_CTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents CMB_MONTHS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TAB_CTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents TP_MAIN As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TP_REPORT As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents BTN_PREVIEW As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SASPREVIEW As GARRETRA.Printer.GARRETRAPreviewCtrl
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_EXP_GSTR1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CMB_OUTWARD As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_INWARD As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_QTY_CON As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_SHOW_ORIGINAL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_QTY_ONLY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
End Class
