<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraLREntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraLREntry))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_PARTY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.BTN_OPEN = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CHK_PENDLR = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_MENU = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_DT_TO = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_DT_FROM = New C1.Win.C1Input.C1DateEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LBL_MSG111 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LBL_MSG = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TXT_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_INVNO = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TS_SrchInv = New DevExpress.XtraEditors.ToggleSwitch()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CMB_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PENDLR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LBL_MSG111, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LBL_MSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_INVNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TS_SrchInv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.TS_SrchInv)
        Me.LayoutControl1.Controls.Add(Me.TXT_INVNO)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.CMB_PARTY)
        Me.LayoutControl1.Controls.Add(Me.BTN_OPEN)
        Me.LayoutControl1.Controls.Add(Me.BTN_PRINT)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.FLX)
        Me.LayoutControl1.Controls.Add(Me.CHK_PENDLR)
        Me.LayoutControl1.Controls.Add(Me.CMB_MENU)
        Me.LayoutControl1.Controls.Add(Me.TXT_DT_TO)
        Me.LayoutControl1.Controls.Add(Me.TXT_DT_FROM)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(974, 449)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearanceDisabled.Options.UseFont = True
        Me.BTN_LOAD.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearanceHovered.Options.UseFont = True
        Me.BTN_LOAD.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearancePressed.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(307, 420)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(163, 23)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 31
        Me.BTN_LOAD.Text = "Load Invoices [F5]"
        '
        'CMB_PARTY
        '
        Me.CMB_PARTY.EnterMoveNextControl = True
        Me.CMB_PARTY.Location = New System.Drawing.Point(603, 31)
        Me.CMB_PARTY.Name = "CMB_PARTY"
        Me.CMB_PARTY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PARTY.Properties.Appearance.Options.UseFont = True
        Me.CMB_PARTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PARTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_PARTY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PARTY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_PARTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PARTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_PARTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PARTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_PARTY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PARTY.Size = New System.Drawing.Size(205, 24)
        Me.CMB_PARTY.StyleController = Me.LayoutControl1
        Me.CMB_PARTY.TabIndex = 27
        '
        'BTN_OPEN
        '
        Me.BTN_OPEN.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_OPEN.Appearance.Options.UseFont = True
        Me.BTN_OPEN.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OPEN.AppearanceDisabled.Options.UseFont = True
        Me.BTN_OPEN.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OPEN.AppearanceHovered.Options.UseFont = True
        Me.BTN_OPEN.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OPEN.AppearancePressed.Options.UseFont = True
        Me.BTN_OPEN.Location = New System.Drawing.Point(474, 420)
        Me.BTN_OPEN.Name = "BTN_OPEN"
        Me.BTN_OPEN.Size = New System.Drawing.Size(163, 23)
        Me.BTN_OPEN.StyleController = Me.LayoutControl1
        Me.BTN_OPEN.TabIndex = 30
        Me.BTN_OPEN.Text = "Open Invoice [F6]"
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearanceDisabled.Options.UseFont = True
        Me.BTN_PRINT.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearanceHovered.Options.UseFont = True
        Me.BTN_PRINT.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearancePressed.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(641, 420)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.Size = New System.Drawing.Size(163, 23)
        Me.BTN_PRINT.StyleController = Me.LayoutControl1
        Me.BTN_PRINT.TabIndex = 29
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceHovered.Options.UseFont = True
        Me.BTN_CLOSE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearancePressed.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(808, 420)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(160, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 28
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(6, 87)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.Size = New System.Drawing.Size(962, 329)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 5
        '
        'CHK_PENDLR
        '
        Me.CHK_PENDLR.EnterMoveNextControl = True
        Me.CHK_PENDLR.Location = New System.Drawing.Point(442, 6)
        Me.CHK_PENDLR.Name = "CHK_PENDLR"
        Me.CHK_PENDLR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_PENDLR.Properties.Appearance.Options.UseFont = True
        Me.CHK_PENDLR.Properties.Caption = "Blank LR Only"
        Me.CHK_PENDLR.Size = New System.Drawing.Size(145, 21)
        Me.CHK_PENDLR.StyleController = Me.LayoutControl1
        Me.CHK_PENDLR.TabIndex = 27
        '
        'CMB_MENU
        '
        Me.CMB_MENU.EnterMoveNextControl = True
        Me.CMB_MENU.Location = New System.Drawing.Point(167, 31)
        Me.CMB_MENU.Name = "CMB_MENU"
        Me.CMB_MENU.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.Appearance.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MENU.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_MENU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MENU.Size = New System.Drawing.Size(271, 24)
        Me.CMB_MENU.StyleController = Me.LayoutControl1
        Me.CMB_MENU.TabIndex = 26
        '
        'TXT_DT_TO
        '
        Me.TXT_DT_TO.AllowSpinLoop = False
        Me.TXT_DT_TO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_TO.Calendar.DayNameLength = 1
        Me.TXT_DT_TO.Calendar.DayNamesFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_TO.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_TO.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_TO.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_TO.Location = New System.Drawing.Point(310, 6)
        Me.TXT_DT_TO.Name = "TXT_DT_TO"
        Me.TXT_DT_TO.Size = New System.Drawing.Size(128, 23)
        Me.TXT_DT_TO.TabIndex = 25
        Me.TXT_DT_TO.Tag = Nothing
        Me.TXT_DT_TO.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_TO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_DT_FROM
        '
        Me.TXT_DT_FROM.AllowSpinLoop = False
        Me.TXT_DT_FROM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_FROM.Calendar.DayNamesFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_FROM.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_FROM.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_FROM.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_FROM.Location = New System.Drawing.Point(167, 6)
        Me.TXT_DT_FROM.Name = "TXT_DT_FROM"
        Me.TXT_DT_FROM.Size = New System.Drawing.Size(116, 23)
        Me.TXT_DT_FROM.TabIndex = 24
        Me.TXT_DT_FROM.Tag = Nothing
        Me.TXT_DT_FROM.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_FROM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem4, Me.EmptySpaceItem2, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.EmptySpaceItem3, Me.LayoutControlItem3, Me.LBL_MSG111, Me.LayoutControlItem9, Me.LBL_MSG, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.EmptySpaceItem1})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(974, 449)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TXT_DT_FROM
        Me.LayoutControlItem1.CustomizationFormText = "From:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(62, 24)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(281, 25)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.Text = "From:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(158, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TXT_DT_TO
        Me.LayoutControlItem2.CustomizationFormText = "To:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(281, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(155, 25)
        Me.LayoutControlItem2.Text = "To:"
        Me.LayoutControlItem2.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(18, 17)
        Me.LayoutControlItem2.TextToControlDistance = 5
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CHK_PENDLR
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(436, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(149, 25)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.EmptySpaceItem2.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.EmptySpaceItem2.AppearanceItemCaption.Options.UseFont = True
        Me.EmptySpaceItem2.AppearanceItemCaption.Options.UseForeColor = True
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(585, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(332, 25)
        Me.EmptySpaceItem2.Text = "Entry will be automatically saved after change"
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(158, 0)
        Me.EmptySpaceItem2.TextVisible = True
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.FLX
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 81)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(966, 333)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_CLOSE
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(802, 414)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(164, 27)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(164, 27)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(164, 27)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BTN_PRINT
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(635, 414)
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
        Me.LayoutControlItem8.Control = Me.BTN_OPEN
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(468, 414)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 414)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(301, 27)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CMB_MENU
        Me.LayoutControlItem3.CustomizationFormText = "Sales Menu:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 25)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(436, 28)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.Text = "Sales Menu:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(158, 17)
        '
        'LBL_MSG111
        '
        Me.LBL_MSG111.AllowHotTrack = False
        Me.LBL_MSG111.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG111.AppearanceItemCaption.ForeColor = System.Drawing.Color.Blue
        Me.LBL_MSG111.AppearanceItemCaption.Options.UseFont = True
        Me.LBL_MSG111.AppearanceItemCaption.Options.UseForeColor = True
        Me.LBL_MSG111.CustomizationFormText = "#"
        Me.LBL_MSG111.Location = New System.Drawing.Point(917, 0)
        Me.LBL_MSG111.Name = "LBL_MSG111"
        Me.LBL_MSG111.Size = New System.Drawing.Size(49, 25)
        Me.LBL_MSG111.Text = "#"
        Me.LBL_MSG111.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.CMB_PARTY
        Me.LayoutControlItem9.CustomizationFormText = "Party:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(436, 25)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(370, 28)
        Me.LayoutControlItem9.Text = "Party:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(158, 17)
        '
        'LBL_MSG
        '
        Me.LBL_MSG.AllowHotTrack = False
        Me.LBL_MSG.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_MSG.AppearanceItemCaption.ForeColor = System.Drawing.Color.Blue
        Me.LBL_MSG.AppearanceItemCaption.Options.UseFont = True
        Me.LBL_MSG.AppearanceItemCaption.Options.UseForeColor = True
        Me.LBL_MSG.CustomizationFormText = "EmptySpaceItem1"
        Me.LBL_MSG.Location = New System.Drawing.Point(806, 25)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(160, 28)
        Me.LBL_MSG.Text = "#"
        Me.LBL_MSG.TextSize = New System.Drawing.Size(158, 0)
        Me.LBL_MSG.TextVisible = True
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.BTN_LOAD
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(301, 414)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(167, 27)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'TXT_DATE
        '
        Me.TXT_DATE.AllowSpinLoop = False
        Me.TXT_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DATE.Calendar.DayNameLength = 1
        Me.TXT_DATE.Calendar.DayNamesFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Calendar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Calendar.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DATE.Location = New System.Drawing.Point(430, 214)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Size = New System.Drawing.Size(115, 23)
        Me.TXT_DATE.TabIndex = 26
        Me.TXT_DATE.Tag = Nothing
        Me.TXT_DATE.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_INVNO
        '
        Me.TXT_INVNO.Location = New System.Drawing.Point(603, 59)
        Me.TXT_INVNO.Name = "TXT_INVNO"
        Me.TXT_INVNO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INVNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_INVNO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INVNO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_INVNO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INVNO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_INVNO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_INVNO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_INVNO.Size = New System.Drawing.Size(205, 24)
        Me.TXT_INVNO.StyleController = Me.LayoutControl1
        Me.TXT_INVNO.TabIndex = 32
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.TXT_INVNO
        Me.LayoutControlItem11.Location = New System.Drawing.Point(436, 53)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(370, 28)
        Me.LayoutControlItem11.Text = "Invoice No.:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(158, 17)
        '
        'TS_SrchInv
        '
        Me.TS_SrchInv.EnterMoveNextControl = True
        Me.TS_SrchInv.Location = New System.Drawing.Point(167, 59)
        Me.TS_SrchInv.Name = "TS_SrchInv"
        Me.TS_SrchInv.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TS_SrchInv.Properties.Appearance.Options.UseFont = True
        Me.TS_SrchInv.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.TS_SrchInv.Properties.OffText = "No"
        Me.TS_SrchInv.Properties.OnText = "Yes"
        Me.TS_SrchInv.Size = New System.Drawing.Size(271, 22)
        Me.TS_SrchInv.StyleController = Me.LayoutControl1
        Me.TS_SrchInv.TabIndex = 33
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.TS_SrchInv
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 53)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(436, 28)
        Me.LayoutControlItem12.Text = "Entry with search invoice: "
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(158, 17)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(806, 53)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(160, 28)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'xtraLREntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(974, 449)
        Me.Controls.Add(Me.TXT_DATE)
        Me.Controls.Add(Me.LayoutControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("xtraLREntry.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xtraLREntry"
        Me.ShowInTaskbar = False
        Me.Text = "xtraLREntry"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CMB_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PENDLR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LBL_MSG111, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LBL_MSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_INVNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TS_SrchInv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TXT_DT_FROM As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DT_TO As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_MENU As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_PENDLR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents BTN_PRINT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_OPEN As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LBL_MSG111 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CMB_PARTY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LBL_MSG As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_INVNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TS_SrchInv As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
End Class
