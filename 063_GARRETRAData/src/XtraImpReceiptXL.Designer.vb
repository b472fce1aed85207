<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraImpReceiptXL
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
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.TXT_NEW_VHNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_AMOUNT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CHQNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DATE = New DevExpress.XtraEditors.DateEdit()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_START_VHNO = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_BOOKAC = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_MENU = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_XL_PATH = New DevExpress.XtraEditors.ButtonEdit()
        Me.CMB_PARTY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.PBAR_CTRL = New DevExpress.XtraEditors.ProgressBarControl()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.TXT_NEW_VHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AMOUNT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_START_VHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BOOKAC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_XL_PATH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.TXT_NEW_VHNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_AMOUNT)
        Me.LayoutControl1.Controls.Add(Me.TXT_CHQNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_DATE)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.TXT_START_VHNO)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.FLX)
        Me.LayoutControl1.Controls.Add(Me.TXT_BOOKAC)
        Me.LayoutControl1.Controls.Add(Me.CMB_MENU)
        Me.LayoutControl1.Controls.Add(Me.TXT_XL_PATH)
        Me.LayoutControl1.Controls.Add(Me.CMB_PARTY)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1189, 541)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'TXT_NEW_VHNO
        '
        Me.TXT_NEW_VHNO.Location = New System.Drawing.Point(330, 36)
        Me.TXT_NEW_VHNO.Name = "TXT_NEW_VHNO"
        Me.TXT_NEW_VHNO.Properties.ReadOnly = True
        Me.TXT_NEW_VHNO.Size = New System.Drawing.Size(82, 24)
        Me.TXT_NEW_VHNO.StyleController = Me.LayoutControl1
        Me.TXT_NEW_VHNO.TabIndex = 9
        Me.TXT_NEW_VHNO.TabStop = False
        '
        'TXT_AMOUNT
        '
        Me.TXT_AMOUNT.EditValue = "0.00"
        Me.TXT_AMOUNT.EnterMoveNextControl = True
        Me.TXT_AMOUNT.Location = New System.Drawing.Point(1009, 36)
        Me.TXT_AMOUNT.Name = "TXT_AMOUNT"
        Me.TXT_AMOUNT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_AMOUNT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_AMOUNT.Properties.Mask.EditMask = "f2"
        Me.TXT_AMOUNT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_AMOUNT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_AMOUNT.Size = New System.Drawing.Size(172, 24)
        Me.TXT_AMOUNT.StyleController = Me.LayoutControl1
        Me.TXT_AMOUNT.TabIndex = 12
        '
        'TXT_CHQNO
        '
        Me.TXT_CHQNO.EnterMoveNextControl = True
        Me.TXT_CHQNO.Location = New System.Drawing.Point(727, 36)
        Me.TXT_CHQNO.Name = "TXT_CHQNO"
        Me.TXT_CHQNO.Size = New System.Drawing.Size(172, 24)
        Me.TXT_CHQNO.StyleController = Me.LayoutControl1
        Me.TXT_CHQNO.TabIndex = 11
        '
        'TXT_DATE
        '
        Me.TXT_DATE.EditValue = New Date(2021, 11, 16, 17, 36, 1, 599)
        Me.TXT_DATE.EnterMoveNextControl = True
        Me.TXT_DATE.Location = New System.Drawing.Point(522, 36)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DATE.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_DATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_DATE.Size = New System.Drawing.Size(95, 24)
        Me.TXT_DATE.StyleController = Me.LayoutControl1
        Me.TXT_DATE.TabIndex = 10
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Location = New System.Drawing.Point(1104, 64)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(77, 24)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 9
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'TXT_START_VHNO
        '
        Me.TXT_START_VHNO.Location = New System.Drawing.Point(114, 36)
        Me.TXT_START_VHNO.Name = "TXT_START_VHNO"
        Me.TXT_START_VHNO.Properties.ReadOnly = True
        Me.TXT_START_VHNO.Size = New System.Drawing.Size(106, 24)
        Me.TXT_START_VHNO.StyleController = Me.LayoutControl1
        Me.TXT_START_VHNO.TabIndex = 8
        Me.TXT_START_VHNO.TabStop = False
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Location = New System.Drawing.Point(1060, 511)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(121, 22)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 9
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Location = New System.Drawing.Point(935, 511)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(121, 22)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 8
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'FLX
        '
        Me.FLX.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.FLX.Location = New System.Drawing.Point(8, 102)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 19
        Me.FLX.Size = New System.Drawing.Size(1173, 405)
        Me.FLX.TabIndex = 7
        '
        'TXT_BOOKAC
        '
        Me.TXT_BOOKAC.Location = New System.Drawing.Point(339, 8)
        Me.TXT_BOOKAC.Name = "TXT_BOOKAC"
        Me.TXT_BOOKAC.Properties.ReadOnly = True
        Me.TXT_BOOKAC.Size = New System.Drawing.Size(278, 24)
        Me.TXT_BOOKAC.StyleController = Me.LayoutControl1
        Me.TXT_BOOKAC.TabIndex = 6
        Me.TXT_BOOKAC.TabStop = False
        '
        'CMB_MENU
        '
        Me.CMB_MENU.Location = New System.Drawing.Point(114, 8)
        Me.CMB_MENU.Name = "CMB_MENU"
        Me.CMB_MENU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MENU.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_MENU.Size = New System.Drawing.Size(221, 24)
        Me.CMB_MENU.StyleController = Me.LayoutControl1
        Me.CMB_MENU.TabIndex = 4
        '
        'TXT_XL_PATH
        '
        Me.TXT_XL_PATH.Location = New System.Drawing.Point(114, 64)
        Me.TXT_XL_PATH.Name = "TXT_XL_PATH"
        Me.TXT_XL_PATH.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TXT_XL_PATH.Properties.ReadOnly = True
        Me.TXT_XL_PATH.Size = New System.Drawing.Size(986, 24)
        Me.TXT_XL_PATH.StyleController = Me.LayoutControl1
        Me.TXT_XL_PATH.TabIndex = 5
        '
        'CMB_PARTY
        '
        Me.CMB_PARTY.Location = New System.Drawing.Point(727, 8)
        Me.CMB_PARTY.Name = "CMB_PARTY"
        Me.CMB_PARTY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PARTY.Properties.ImmediatePopup = True
        Me.CMB_PARTY.Size = New System.Drawing.Size(454, 24)
        Me.CMB_PARTY.StyleController = Me.LayoutControl1
        Me.CMB_PARTY.TabIndex = 7
        '
        'Root
        '
        Me.Root.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Root.AppearanceItemCaption.Options.UseFont = True
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.EmptySpaceItem2, Me.LayoutControlItem8, Me.LayoutControlItem7, Me.LayoutControlItem1, Me.LayoutControlItem3, Me.LayoutControlItem9, Me.EmptySpaceItem1, Me.LayoutControlItem2, Me.LayoutControlItem11, Me.LayoutControlItem10, Me.LayoutControlItem12, Me.LayoutControlItem13})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(6, 6, 6, 6)
        Me.Root.Size = New System.Drawing.Size(1189, 541)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.FLX
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 94)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(1177, 409)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.BTN_SAVE
        Me.LayoutControlItem5.Location = New System.Drawing.Point(927, 503)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_CLOSE
        Me.LayoutControlItem6.Location = New System.Drawing.Point(1052, 503)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 503)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(927, 26)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.TXT_START_VHNO
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(216, 28)
        Me.LayoutControlItem8.Text = "Staring Voucher:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(103, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.TXT_DATE
        Me.LayoutControlItem7.Location = New System.Drawing.Point(408, 28)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(205, 28)
        Me.LayoutControlItem7.Text = "Date:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(103, 17)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CMB_MENU
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(331, 28)
        Me.LayoutControlItem1.Text = "Receipt Menu:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(103, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.TXT_BOOKAC
        Me.LayoutControlItem3.Location = New System.Drawing.Point(331, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(282, 28)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.CMB_PARTY
        Me.LayoutControlItem9.Location = New System.Drawing.Point(613, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(564, 28)
        Me.LayoutControlItem9.Text = "Party/Customer:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(103, 17)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 84)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(1177, 10)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TXT_XL_PATH
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(1096, 28)
        Me.LayoutControlItem2.Text = "Excel (*.xls) file:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(103, 17)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.BTN_LOAD
        Me.LayoutControlItem11.Location = New System.Drawing.Point(1096, 56)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(81, 28)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(81, 28)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(81, 28)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.TXT_CHQNO
        Me.LayoutControlItem10.Location = New System.Drawing.Point(613, 28)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(282, 28)
        Me.LayoutControlItem10.Text = "Cheque No:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(103, 17)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.TXT_AMOUNT
        Me.LayoutControlItem12.Location = New System.Drawing.Point(895, 28)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(282, 28)
        Me.LayoutControlItem12.Text = "Amount:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(103, 17)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.TXT_NEW_VHNO
        Me.LayoutControlItem13.Location = New System.Drawing.Point(216, 28)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(192, 28)
        Me.LayoutControlItem13.Text = "Current Voucher:"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(103, 17)
        '
        'STYLE_CTRL
        '
        Me.STYLE_CTRL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.Appearance.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'PBAR_CTRL
        '
        Me.PBAR_CTRL.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR_CTRL.EditValue = 26
        Me.PBAR_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.PBAR_CTRL.Name = "PBAR_CTRL"
        Me.PBAR_CTRL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR_CTRL.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR_CTRL.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR_CTRL.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PBAR_CTRL.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR_CTRL.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR_CTRL.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR_CTRL.Properties.Step = 1
        Me.PBAR_CTRL.Size = New System.Drawing.Size(1189, 3)
        Me.PBAR_CTRL.TabIndex = 1
        '
        'XtraImpReceiptXL
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1189, 541)
        Me.Controls.Add(Me.PBAR_CTRL)
        Me.Controls.Add(Me.LayoutControl1)
        Me.IconOptions.Image = My.Resources.Resources.garretra
        Me.KeyPreview = True
        Me.Name = "XtraImpReceiptXL"
        Me.ShowInTaskbar = False
        Me.Text = "Import Receipt XL"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.TXT_NEW_VHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AMOUNT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_START_VHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BOOKAC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_XL_PATH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents STYLE_CTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents CMB_MENU As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_XL_PATH As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents PBAR_CTRL As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TXT_START_VHNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_PARTY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DATE As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BOOKAC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_AMOUNT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_CHQNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_NEW_VHNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
End Class
