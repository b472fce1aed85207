<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraItemShort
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraItemShort))
        Me.CHK_CON_SRCH = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.RBOPTNS = New DevExpress.XtraEditors.RadioGroup()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_BARCD = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_ADD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_SERACH = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_DEL = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCL_NEW = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCL_CANCEL = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PNL_IMAGE = New DevExpress.XtraEditors.PanelControl()
        Me.PIC = New System.Windows.Forms.PictureBox()
        Me.LBL_FNAME = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_HIDIMG = New DevExpress.XtraEditors.SimpleButton()
        Me.TC_MAIN = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_MAIN = New DevExpress.XtraTab.XtraTabPage()
        Me.TP_PVIEW = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.SASPREV = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CHK_EDIT = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.CHK_CON_SRCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.RBOPTNS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SERACH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCL_NEW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCL_CANCEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PNL_IMAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_IMAGE.SuspendLayout()
        CType(Me.PIC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TC_MAIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TC_MAIN.SuspendLayout()
        Me.TP_MAIN.SuspendLayout()
        Me.TP_PVIEW.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_EDIT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CHK_CON_SRCH
        '
        Me.CHK_CON_SRCH.Location = New System.Drawing.Point(584, 6)
        Me.CHK_CON_SRCH.Name = "CHK_CON_SRCH"
        Me.CHK_CON_SRCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CON_SRCH.Properties.Appearance.Options.UseFont = True
        Me.CHK_CON_SRCH.Properties.Caption = "Contains Search [Shift+F3]"
        Me.CHK_CON_SRCH.Size = New System.Drawing.Size(216, 21)
        Me.CHK_CON_SRCH.StyleController = Me.LayoutControl1
        Me.CHK_CON_SRCH.TabIndex = 1
        Me.CHK_CON_SRCH.TabStop = False
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CHK_EDIT)
        Me.LayoutControl1.Controls.Add(Me.RBOPTNS)
        Me.LayoutControl1.Controls.Add(Me.CMB_LAYOUT)
        Me.LayoutControl1.Controls.Add(Me.BTN_BARCD)
        Me.LayoutControl1.Controls.Add(Me.FLX)
        Me.LayoutControl1.Controls.Add(Me.BTN_CANCEL)
        Me.LayoutControl1.Controls.Add(Me.CHK_CON_SRCH)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.BTN_ADD)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.TXT_SERACH)
        Me.LayoutControl1.Controls.Add(Me.BTN_DEL)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1096, 473)
        Me.LayoutControl1.TabIndex = 7
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'RBOPTNS
        '
        Me.RBOPTNS.EditValue = True
        Me.RBOPTNS.EnterMoveNextControl = True
        Me.RBOPTNS.Location = New System.Drawing.Point(97, 6)
        Me.RBOPTNS.Name = "RBOPTNS"
        Me.RBOPTNS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBOPTNS.Properties.Appearance.Options.UseFont = True
        Me.RBOPTNS.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RBOPTNS.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "&Product"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "&Design"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "&Group")})
        Me.RBOPTNS.Size = New System.Drawing.Size(230, 25)
        Me.RBOPTNS.StyleController = Me.LayoutControl1
        Me.RBOPTNS.TabIndex = 11
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(1003, 6)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_LAYOUT.Properties.Appearance.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_LAYOUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_LAYOUT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_LAYOUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_LAYOUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.Sorted = True
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(87, 22)
        Me.CMB_LAYOUT.StyleController = Me.LayoutControl1
        Me.CMB_LAYOUT.TabIndex = 10
        '
        'BTN_BARCD
        '
        Me.BTN_BARCD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BARCD.Appearance.Options.UseFont = True
        Me.BTN_BARCD.Location = New System.Drawing.Point(304, 444)
        Me.BTN_BARCD.Name = "BTN_BARCD"
        Me.BTN_BARCD.Size = New System.Drawing.Size(135, 23)
        Me.BTN_BARCD.StyleController = Me.LayoutControl1
        Me.BTN_BARCD.TabIndex = 3
        Me.BTN_BARCD.Text = "Print Barcode [Ctrl+P]"
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(6, 35)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.Size = New System.Drawing.Size(1084, 405)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 2
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.ForeColor = System.Drawing.Color.Red
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Appearance.Options.UseForeColor = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(443, 444)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(118, 23)
        Me.BTN_CANCEL.StyleController = Me.LayoutControl1
        Me.BTN_CANCEL.TabIndex = 4
        Me.BTN_CANCEL.Text = "Cancel [Esc]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(956, 444)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(134, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 8
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_ADD
        '
        Me.BTN_ADD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_ADD.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.BTN_ADD.Appearance.Options.UseFont = True
        Me.BTN_ADD.Appearance.Options.UseForeColor = True
        Me.BTN_ADD.Location = New System.Drawing.Point(565, 444)
        Me.BTN_ADD.Name = "BTN_ADD"
        Me.BTN_ADD.Size = New System.Drawing.Size(124, 23)
        Me.BTN_ADD.StyleController = Me.LayoutControl1
        Me.BTN_ADD.TabIndex = 5
        Me.BTN_ADD.Text = "New [Ctrl+N]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(819, 444)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(133, 23)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 7
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'TXT_SERACH
        '
        Me.TXT_SERACH.Location = New System.Drawing.Point(331, 6)
        Me.TXT_SERACH.Name = "TXT_SERACH"
        Me.TXT_SERACH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SERACH.Properties.Appearance.Options.UseFont = True
        Me.TXT_SERACH.Size = New System.Drawing.Size(249, 22)
        Me.TXT_SERACH.StyleController = Me.LayoutControl1
        Me.TXT_SERACH.TabIndex = 0
        '
        'BTN_DEL
        '
        Me.BTN_DEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DEL.Appearance.Options.UseFont = True
        Me.BTN_DEL.Location = New System.Drawing.Point(693, 444)
        Me.BTN_DEL.Name = "BTN_DEL"
        Me.BTN_DEL.Size = New System.Drawing.Size(122, 23)
        Me.BTN_DEL.StyleController = Me.LayoutControl1
        Me.BTN_DEL.TabIndex = 6
        Me.BTN_DEL.Text = "Delete [Ctrl+D]"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem4, Me.LCL_NEW, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LCL_CANCEL, Me.EmptySpaceItem1, Me.LayoutControlItem3, Me.LayoutControlItem5, Me.LayoutControlItem11, Me.LayoutControlItem12})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1096, 473)
        Me.LayoutControlGroup1.Text = "LayoutControlGroup1"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_SERACH
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(325, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(253, 29)
        Me.LayoutControlItem1.Text = "Search Product [F3]:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextToControlDistance = 0
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.CHK_CON_SRCH
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(578, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(220, 29)
        Me.LayoutControlItem2.Text = "LayoutControlItem2"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.FLX
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 29)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(1088, 409)
        Me.LayoutControlItem4.Text = "LayoutControlItem4"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextToControlDistance = 0
        Me.LayoutControlItem4.TextVisible = False
        '
        'LCL_NEW
        '
        Me.LCL_NEW.Control = Me.BTN_ADD
        Me.LCL_NEW.CustomizationFormText = "LayoutControlItem5"
        Me.LCL_NEW.Location = New System.Drawing.Point(559, 438)
        Me.LCL_NEW.MaxSize = New System.Drawing.Size(128, 27)
        Me.LCL_NEW.MinSize = New System.Drawing.Size(128, 27)
        Me.LCL_NEW.Name = "LCL_NEW"
        Me.LCL_NEW.Size = New System.Drawing.Size(128, 27)
        Me.LCL_NEW.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCL_NEW.Text = "LCL_NEW"
        Me.LCL_NEW.TextSize = New System.Drawing.Size(0, 0)
        Me.LCL_NEW.TextToControlDistance = 0
        Me.LCL_NEW.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_DEL
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(687, 438)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.Text = "LayoutControlItem6"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextToControlDistance = 0
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BTN_SAVE
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(813, 438)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(137, 27)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(137, 27)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(137, 27)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.Text = "LayoutControlItem7"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextToControlDistance = 0
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BTN_CLOSE
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(950, 438)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.Text = "LayoutControlItem8"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextToControlDistance = 0
        Me.LayoutControlItem8.TextVisible = False
        '
        'LCL_CANCEL
        '
        Me.LCL_CANCEL.Control = Me.BTN_CANCEL
        Me.LCL_CANCEL.CustomizationFormText = "LayoutControlItem9"
        Me.LCL_CANCEL.Location = New System.Drawing.Point(437, 438)
        Me.LCL_CANCEL.MaxSize = New System.Drawing.Size(122, 27)
        Me.LCL_CANCEL.MinSize = New System.Drawing.Size(122, 27)
        Me.LCL_CANCEL.Name = "LCL_CANCEL"
        Me.LCL_CANCEL.Size = New System.Drawing.Size(122, 27)
        Me.LCL_CANCEL.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCL_CANCEL.Text = "LCL_CANCEL"
        Me.LCL_CANCEL.TextSize = New System.Drawing.Size(0, 0)
        Me.LCL_CANCEL.TextToControlDistance = 0
        Me.LCL_CANCEL.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 438)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(298, 27)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.BTN_BARCD
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(298, 438)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(139, 27)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(139, 27)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(139, 27)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.Text = "LayoutControlItem3"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextToControlDistance = 0
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem5.CustomizationFormText = "Print Layout:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(906, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(182, 29)
        Me.LayoutControlItem5.Text = "Print Layout:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(88, 16)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.RBOPTNS
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(325, 29)
        Me.LayoutControlItem11.Text = "Search In [F3]:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(88, 16)
        '
        'PNL_IMAGE
        '
        Me.PNL_IMAGE.Controls.Add(Me.PIC)
        Me.PNL_IMAGE.Controls.Add(Me.LBL_FNAME)
        Me.PNL_IMAGE.Controls.Add(Me.BTN_HIDIMG)
        Me.PNL_IMAGE.Location = New System.Drawing.Point(393, 67)
        Me.PNL_IMAGE.Name = "PNL_IMAGE"
        Me.PNL_IMAGE.Size = New System.Drawing.Size(388, 348)
        Me.PNL_IMAGE.TabIndex = 8
        '
        'PIC
        '
        Me.PIC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC.Dock = System.Windows.Forms.DockStyle.Top
        Me.PIC.Location = New System.Drawing.Point(2, 2)
        Me.PIC.Name = "PIC"
        Me.PIC.Size = New System.Drawing.Size(384, 314)
        Me.PIC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PIC.TabIndex = 4
        Me.PIC.TabStop = False
        '
        'LBL_FNAME
        '
        Me.LBL_FNAME.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_FNAME.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LBL_FNAME.Location = New System.Drawing.Point(7, 325)
        Me.LBL_FNAME.Name = "LBL_FNAME"
        Me.LBL_FNAME.Size = New System.Drawing.Size(9, 13)
        Me.LBL_FNAME.TabIndex = 2
        Me.LBL_FNAME.Text = "#"
        '
        'BTN_HIDIMG
        '
        Me.BTN_HIDIMG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_HIDIMG.Appearance.Options.UseFont = True
        Me.BTN_HIDIMG.Location = New System.Drawing.Point(273, 320)
        Me.BTN_HIDIMG.Name = "BTN_HIDIMG"
        Me.BTN_HIDIMG.Size = New System.Drawing.Size(113, 23)
        Me.BTN_HIDIMG.TabIndex = 1
        Me.BTN_HIDIMG.Text = "Close [Esc]"
        '
        'TC_MAIN
        '
        Me.TC_MAIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC_MAIN.Location = New System.Drawing.Point(0, 0)
        Me.TC_MAIN.Name = "TC_MAIN"
        Me.TC_MAIN.SelectedTabPage = Me.TP_MAIN
        Me.TC_MAIN.Size = New System.Drawing.Size(1102, 501)
        Me.TC_MAIN.TabIndex = 0
        Me.TC_MAIN.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_MAIN, Me.TP_PVIEW})
        '
        'TP_MAIN
        '
        Me.TP_MAIN.Controls.Add(Me.PNL_IMAGE)
        Me.TP_MAIN.Controls.Add(Me.LayoutControl1)
        Me.TP_MAIN.Name = "TP_MAIN"
        Me.TP_MAIN.Size = New System.Drawing.Size(1096, 473)
        Me.TP_MAIN.Text = "XtraTabPage1"
        '
        'TP_PVIEW
        '
        Me.TP_PVIEW.Controls.Add(Me.LayoutControl2)
        Me.TP_PVIEW.Name = "TP_PVIEW"
        Me.TP_PVIEW.Size = New System.Drawing.Size(1096, 473)
        Me.TP_PVIEW.Text = "XtraTabPage2"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.SASPREV)
        Me.LayoutControl2.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(1096, 473)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'SASPREV
        '
        Me.SASPREV.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPREV.Appearance.Options.UseFont = True
        Me.SASPREV.Location = New System.Drawing.Point(6, 6)
        Me.SASPREV.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREV.Name = "SASPREV"
        Me.SASPREV.Size = New System.Drawing.Size(1084, 434)
        Me.SASPREV.TabIndex = 6
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(956, 444)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(134, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl2
        Me.BTN_BACK.TabIndex = 5
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem10, Me.LayoutControlItem9, Me.EmptySpaceItem2})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1096, 473)
        Me.LayoutControlGroup2.Text = "LayoutControlGroup2"
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.BTN_BACK
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(950, 438)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.Text = "LayoutControlItem10"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextToControlDistance = 0
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.SASPREV
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(1088, 438)
        Me.LayoutControlItem9.Text = "LayoutControlItem9"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextToControlDistance = 0
        Me.LayoutControlItem9.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 438)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(950, 27)
        Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'CHK_EDIT
        '
        Me.CHK_EDIT.EnterMoveNextControl = True
        Me.CHK_EDIT.Location = New System.Drawing.Point(804, 6)
        Me.CHK_EDIT.Name = "CHK_EDIT"
        Me.CHK_EDIT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_EDIT.Properties.Appearance.Options.UseFont = True
        Me.CHK_EDIT.Properties.Caption = "Edit Only"
        Me.CHK_EDIT.Size = New System.Drawing.Size(104, 21)
        Me.CHK_EDIT.StyleController = Me.LayoutControl1
        Me.CHK_EDIT.TabIndex = 12
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.CHK_EDIT
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(798, 0)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(108, 29)
        Me.LayoutControlItem12.Text = "LayoutControlItem12"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextToControlDistance = 0
        Me.LayoutControlItem12.TextVisible = False
        '
        'xtraItemShort
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1102, 501)
        Me.Controls.Add(Me.TC_MAIN)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraItemShort"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraItemShort"
        CType(Me.CHK_CON_SRCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.RBOPTNS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SERACH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCL_NEW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCL_CANCEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PNL_IMAGE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_IMAGE.ResumeLayout(False)
        Me.PNL_IMAGE.PerformLayout()
        CType(Me.PIC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TC_MAIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TC_MAIN.ResumeLayout(False)
        Me.TP_MAIN.ResumeLayout(False)
        Me.TP_PVIEW.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_EDIT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TXT_SERACH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BTN_DEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CHK_CON_SRCH As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents BTN_ADD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCL_NEW As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCL_CANCEL As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents PNL_IMAGE As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BTN_HIDIMG As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LBL_FNAME As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PIC As System.Windows.Forms.PictureBox
    Friend WithEvents BTN_BARCD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TC_MAIN As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents TP_MAIN As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TP_PVIEW As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents CMB_LAYOUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents BTN_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SASPREV As GARRETRA.Printer.GARRETRAPreviewCtrl
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents RBOPTNS As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_EDIT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
End Class
