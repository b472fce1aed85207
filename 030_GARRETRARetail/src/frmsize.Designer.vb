<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmsize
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmsize))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.txtLES3P = New DevExpress.XtraEditors.TextEdit()
        Me.txtLES2P = New DevExpress.XtraEditors.TextEdit()
        Me.txtADD3P = New DevExpress.XtraEditors.TextEdit()
        Me.txtLES1P = New DevExpress.XtraEditors.TextEdit()
        Me.txtADD2P = New DevExpress.XtraEditors.TextEdit()
        Me.txtADD1P = New DevExpress.XtraEditors.TextEdit()
        Me.txtLES1 = New DevExpress.XtraEditors.TextEdit()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.txtADD1 = New DevExpress.XtraEditors.TextEdit()
        Me.cmbSize = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbGrpName = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.txtLES3P.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLES2P.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtADD3P.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLES1P.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtADD2P.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtADD1P.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLES1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtADD1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbGrpName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.txtLES3P)
        Me.LayoutControl1.Controls.Add(Me.txtLES2P)
        Me.LayoutControl1.Controls.Add(Me.txtADD3P)
        Me.LayoutControl1.Controls.Add(Me.txtLES1P)
        Me.LayoutControl1.Controls.Add(Me.txtADD2P)
        Me.LayoutControl1.Controls.Add(Me.txtADD1P)
        Me.LayoutControl1.Controls.Add(Me.txtLES1)
        Me.LayoutControl1.Controls.Add(Me.btnDelete)
        Me.LayoutControl1.Controls.Add(Me.btnSave)
        Me.LayoutControl1.Controls.Add(Me.btnClose)
        Me.LayoutControl1.Controls.Add(Me.txtADD1)
        Me.LayoutControl1.Controls.Add(Me.cmbSize)
        Me.LayoutControl1.Controls.Add(Me.cmbGrpName)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(280, 215, 250, 350)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(609, 170)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'txtLES3P
        '
        Me.txtLES3P.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLES3P.EnterMoveNextControl = True
        Me.txtLES3P.Location = New System.Drawing.Point(519, 107)
        Me.txtLES3P.Name = "txtLES3P"
        Me.txtLES3P.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLES3P.Properties.Appearance.Options.UseFont = True
        Me.txtLES3P.Properties.Appearance.Options.UseTextOptions = True
        Me.txtLES3P.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtLES3P.Properties.Mask.EditMask = "n3"
        Me.txtLES3P.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtLES3P.Properties.NullText = "0"
        Me.txtLES3P.Size = New System.Drawing.Size(80, 22)
        Me.txtLES3P.StyleController = Me.LayoutControl1
        Me.txtLES3P.TabIndex = 12
        '
        'txtLES2P
        '
        Me.txtLES2P.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLES2P.EnterMoveNextControl = True
        Me.txtLES2P.Location = New System.Drawing.Point(355, 107)
        Me.txtLES2P.Name = "txtLES2P"
        Me.txtLES2P.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLES2P.Properties.Appearance.Options.UseFont = True
        Me.txtLES2P.Properties.Appearance.Options.UseTextOptions = True
        Me.txtLES2P.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtLES2P.Properties.Mask.EditMask = "n3"
        Me.txtLES2P.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtLES2P.Properties.NullText = "0"
        Me.txtLES2P.Size = New System.Drawing.Size(81, 22)
        Me.txtLES2P.StyleController = Me.LayoutControl1
        Me.txtLES2P.TabIndex = 11
        '
        'txtADD3P
        '
        Me.txtADD3P.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtADD3P.EnterMoveNextControl = True
        Me.txtADD3P.Location = New System.Drawing.Point(519, 81)
        Me.txtADD3P.Name = "txtADD3P"
        Me.txtADD3P.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADD3P.Properties.Appearance.Options.UseFont = True
        Me.txtADD3P.Properties.Appearance.Options.UseTextOptions = True
        Me.txtADD3P.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtADD3P.Properties.Mask.EditMask = "n3"
        Me.txtADD3P.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtADD3P.Properties.NullText = "0"
        Me.txtADD3P.Size = New System.Drawing.Size(80, 22)
        Me.txtADD3P.StyleController = Me.LayoutControl1
        Me.txtADD3P.TabIndex = 11
        '
        'txtLES1P
        '
        Me.txtLES1P.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLES1P.EnterMoveNextControl = True
        Me.txtLES1P.Location = New System.Drawing.Point(89, 107)
        Me.txtLES1P.Name = "txtLES1P"
        Me.txtLES1P.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLES1P.Properties.Appearance.Options.UseFont = True
        Me.txtLES1P.Properties.Appearance.Options.UseTextOptions = True
        Me.txtLES1P.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtLES1P.Properties.Mask.EditMask = "n3"
        Me.txtLES1P.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtLES1P.Properties.NullText = "0"
        Me.txtLES1P.Size = New System.Drawing.Size(183, 22)
        Me.txtLES1P.StyleController = Me.LayoutControl1
        Me.txtLES1P.TabIndex = 10
        '
        'txtADD2P
        '
        Me.txtADD2P.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtADD2P.EnterMoveNextControl = True
        Me.txtADD2P.Location = New System.Drawing.Point(355, 81)
        Me.txtADD2P.Name = "txtADD2P"
        Me.txtADD2P.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADD2P.Properties.Appearance.Options.UseFont = True
        Me.txtADD2P.Properties.Appearance.Options.UseTextOptions = True
        Me.txtADD2P.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtADD2P.Properties.Mask.EditMask = "n3"
        Me.txtADD2P.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtADD2P.Properties.NullText = "0"
        Me.txtADD2P.Size = New System.Drawing.Size(81, 22)
        Me.txtADD2P.StyleController = Me.LayoutControl1
        Me.txtADD2P.TabIndex = 9
        '
        'txtADD1P
        '
        Me.txtADD1P.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtADD1P.EnterMoveNextControl = True
        Me.txtADD1P.Location = New System.Drawing.Point(89, 81)
        Me.txtADD1P.Name = "txtADD1P"
        Me.txtADD1P.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADD1P.Properties.Appearance.Options.UseFont = True
        Me.txtADD1P.Properties.Appearance.Options.UseTextOptions = True
        Me.txtADD1P.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtADD1P.Properties.Mask.EditMask = "n3"
        Me.txtADD1P.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtADD1P.Properties.NullText = "0"
        Me.txtADD1P.Size = New System.Drawing.Size(183, 22)
        Me.txtADD1P.StyleController = Me.LayoutControl1
        Me.txtADD1P.TabIndex = 8
        '
        'txtLES1
        '
        Me.txtLES1.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLES1.EnterMoveNextControl = True
        Me.txtLES1.Location = New System.Drawing.Point(355, 55)
        Me.txtLES1.Name = "txtLES1"
        Me.txtLES1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLES1.Properties.Appearance.Options.UseFont = True
        Me.txtLES1.Properties.Appearance.Options.UseTextOptions = True
        Me.txtLES1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtLES1.Properties.Mask.EditMask = "n3"
        Me.txtLES1.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtLES1.Properties.NullText = "0"
        Me.txtLES1.Size = New System.Drawing.Size(244, 22)
        Me.txtLES1.StyleController = Me.LayoutControl1
        Me.txtLES1.TabIndex = 7
        '
        'btnDelete
        '
        Me.btnDelete.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Appearance.Options.UseFont = True
        Me.btnDelete.Location = New System.Drawing.Point(268, 138)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(114, 27)
        Me.btnDelete.StyleController = Me.LayoutControl1
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.TabStop = False
        Me.btnDelete.Text = "Delete [Ctrl+D]"
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(386, 138)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(103, 27)
        Me.btnSave.StyleController = Me.LayoutControl1
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(493, 138)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(111, 27)
        Me.btnClose.StyleController = Me.LayoutControl1
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close [F9]"
        '
        'txtADD1
        '
        Me.txtADD1.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtADD1.EnterMoveNextControl = True
        Me.txtADD1.Location = New System.Drawing.Point(89, 55)
        Me.txtADD1.Name = "txtADD1"
        Me.txtADD1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADD1.Properties.Appearance.Options.UseFont = True
        Me.txtADD1.Properties.Appearance.Options.UseTextOptions = True
        Me.txtADD1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtADD1.Properties.Mask.EditMask = "n3"
        Me.txtADD1.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtADD1.Properties.NullText = "0"
        Me.txtADD1.Size = New System.Drawing.Size(183, 22)
        Me.txtADD1.StyleController = Me.LayoutControl1
        Me.txtADD1.TabIndex = 6
        '
        'cmbSize
        '
        Me.cmbSize.EnterMoveNextControl = True
        Me.cmbSize.Location = New System.Drawing.Point(355, 29)
        Me.cmbSize.Name = "cmbSize"
        Me.cmbSize.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSize.Properties.Appearance.Options.UseFont = True
        Me.cmbSize.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSize.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbSize.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSize.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbSize.Properties.AutoComplete = False
        Me.cmbSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSize.Properties.CharacterCasing = Global.System.Windows.Forms.CharacterCasing.Upper
        Me.cmbSize.Properties.CycleOnDblClick = False
        Me.cmbSize.Size = New System.Drawing.Size(244, 22)
        Me.cmbSize.StyleController = Me.LayoutControl1
        Me.cmbSize.TabIndex = 4
        '
        'cmbGrpName
        '
        Me.cmbGrpName.EnterMoveNextControl = True
        Me.cmbGrpName.Location = New System.Drawing.Point(89, 29)
        Me.cmbGrpName.Name = "cmbGrpName"
        Me.cmbGrpName.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrpName.Properties.Appearance.Options.UseFont = True
        Me.cmbGrpName.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrpName.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbGrpName.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrpName.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbGrpName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbGrpName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbGrpName.Size = New System.Drawing.Size(183, 22)
        Me.cmbGrpName.StyleController = Me.LayoutControl1
        Me.cmbGrpName.TabIndex = 5
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "Root"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlGroup2, Me.EmptySpaceItem1})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(609, 170)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.btnClose
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(488, 133)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(82, 29)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(115, 31)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.btnSave
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(381, 133)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(104, 29)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(107, 31)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.btnDelete
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(263, 133)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(115, 29)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(118, 31)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup2.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup2.CustomizationFormText = "Size Master"
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.LayoutControlItem11, Me.LayoutControlItem10, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem2, Me.LayoutControlItem1})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(603, 133)
        Me.LayoutControlGroup2.Text = "Size Master"
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.txtADD1
        Me.LayoutControlItem3.CustomizationFormText = "Rate:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(266, 26)
        Me.LayoutControlItem3.Text = "Add 1:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(76, 16)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.txtLES1
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(266, 26)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(327, 26)
        Me.LayoutControlItem7.Text = "Less 1:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(76, 16)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.txtADD1P
        Me.LayoutControlItem8.CustomizationFormText = "Add % Value 1:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(266, 26)
        Me.LayoutControlItem8.Text = "Add % 1:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(76, 16)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.txtADD2P
        Me.LayoutControlItem9.CustomizationFormText = "Add % Value 2:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(266, 52)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(164, 26)
        Me.LayoutControlItem9.Text = "Add % 2:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(76, 16)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.txtADD3P
        Me.LayoutControlItem11.CustomizationFormText = "Add % 3:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(430, 52)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(163, 26)
        Me.LayoutControlItem11.Text = "Add % 3:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(76, 16)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.txtLES1P
        Me.LayoutControlItem10.CustomizationFormText = "Add % Value 3:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(266, 26)
        Me.LayoutControlItem10.Text = "Less % 1:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(76, 16)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.txtLES2P
        Me.LayoutControlItem12.CustomizationFormText = "Less % 2:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(266, 78)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(164, 26)
        Me.LayoutControlItem12.Text = "Less % 2:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(76, 16)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem13.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem13.Control = Me.txtLES3P
        Me.LayoutControlItem13.CustomizationFormText = "Less % 3:"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(430, 78)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(163, 26)
        Me.LayoutControlItem13.Text = "Less % 3:"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(76, 16)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.cmbGrpName
        Me.LayoutControlItem2.CustomizationFormText = "Colour No.:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(266, 26)
        Me.LayoutControlItem2.Text = "Group Name:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(76, 16)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.cmbSize
        Me.LayoutControlItem1.CustomizationFormText = "Colour:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(266, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(327, 26)
        Me.LayoutControlItem1.Text = "Size:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(76, 16)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 133)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(263, 31)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'frmsize
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(609, 170)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmsize"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmsize"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.txtLES3P.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLES2P.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtADD3P.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLES1P.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtADD2P.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtADD1P.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLES1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtADD1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbGrpName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents cmbSize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtADD1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtLES1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtLES1P As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtADD2P As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtADD1P As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtADD3P As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtLES3P As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLES2P As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents cmbGrpName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
End Class
