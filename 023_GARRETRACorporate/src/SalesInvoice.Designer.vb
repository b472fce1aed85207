<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SalesInvoice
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SalesInvoice))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.TXT_WO_NO = New DevExpress.XtraEditors.TextEdit()
        Me.FLX_TOTAL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_WO = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_ADDLESS = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FLX_ENTRY = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_WO_DT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_JOBDESC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DATE = New DevExpress.XtraEditors.DateEdit()
        Me.TXT_BILLNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_VOUCHR = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CLIENT = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.IMG_COL = New DevExpress.Utils.ImageCollection(Me.components)
        Me.TreeListCtrl = New DevExpress.XtraTreeList.TreeList()
        Me.DOC_MANGR = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.hideContainerLeft = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.DOCPNEL_WO = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.TXT_WO_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_WO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_ADDLESS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_WO_DT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_JOBDESC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BILLNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VOUCHR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CLIENT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_COL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeListCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DOC_MANGR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerLeft.SuspendLayout()
        Me.DOCPNEL_WO.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.TXT_WO_NO)
        Me.LayoutControl1.Controls.Add(Me.FLX_TOTAL)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.BTN_PRINT)
        Me.LayoutControl1.Controls.Add(Me.FLX_WO)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.FLX_ADDLESS)
        Me.LayoutControl1.Controls.Add(Me.FLX_ENTRY)
        Me.LayoutControl1.Controls.Add(Me.TextEdit1)
        Me.LayoutControl1.Controls.Add(Me.TXT_WO_DT)
        Me.LayoutControl1.Controls.Add(Me.TXT_JOBDESC)
        Me.LayoutControl1.Controls.Add(Me.TXT_DATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_BILLNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_VOUCHR)
        Me.LayoutControl1.Controls.Add(Me.TXT_CLIENT)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(19, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1194, 493)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 1
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'TXT_WO_NO
        '
        Me.TXT_WO_NO.EnterMoveNextControl = True
        Me.TXT_WO_NO.Location = New System.Drawing.Point(102, 3)
        Me.TXT_WO_NO.Name = "TXT_WO_NO"
        Me.TXT_WO_NO.Properties.ReadOnly = True
        Me.TXT_WO_NO.Size = New System.Drawing.Size(151, 24)
        Me.TXT_WO_NO.StyleController = Me.LayoutControl1
        Me.TXT_WO_NO.TabIndex = 11
        '
        'FLX_TOTAL
        '
        Me.FLX_TOTAL.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_TOTAL.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_TOTAL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_TOTAL.ColumnInfo = "0,0,0,0,0,120,Columns:"
        Me.FLX_TOTAL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.FLX_TOTAL.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_TOTAL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_TOTAL.Location = New System.Drawing.Point(3, 364)
        Me.FLX_TOTAL.Name = "FLX_TOTAL"
        Me.FLX_TOTAL.Rows.Count = 1
        Me.FLX_TOTAL.Rows.DefaultSize = 24
        Me.FLX_TOTAL.Size = New System.Drawing.Size(1188, 25)
        Me.FLX_TOTAL.StyleInfo = resources.GetString("FLX_TOTAL.StyleInfo")
        Me.FLX_TOTAL.TabIndex = 13
        Me.FLX_TOTAL.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Location = New System.Drawing.Point(1081, 466)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(110, 24)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 16
        Me.BTN_CLOSE.Text = "Close [Alt+C]"
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Location = New System.Drawing.Point(966, 466)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.Size = New System.Drawing.Size(111, 24)
        Me.BTN_PRINT.StyleController = Me.LayoutControl1
        Me.BTN_PRINT.TabIndex = 15
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'FLX_WO
        '
        Me.FLX_WO.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_WO.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_WO.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_WO.ColumnInfo = "0,0,0,0,0,120,Columns:"
        Me.FLX_WO.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.FLX_WO.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_WO.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_WO.Location = New System.Drawing.Point(3, 59)
        Me.FLX_WO.Name = "FLX_WO"
        Me.FLX_WO.Rows.Count = 1
        Me.FLX_WO.Rows.DefaultSize = 24
        Me.FLX_WO.Size = New System.Drawing.Size(1188, 92)
        Me.FLX_WO.StyleInfo = resources.GetString("FLX_WO.StyleInfo")
        Me.FLX_WO.TabIndex = 13
        Me.FLX_WO.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Location = New System.Drawing.Point(842, 466)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(120, 24)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 14
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'FLX_ADDLESS
        '
        Me.FLX_ADDLESS.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_ADDLESS.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_ADDLESS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_ADDLESS.ColumnInfo = "0,0,0,0,0,120,Columns:"
        Me.FLX_ADDLESS.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.FLX_ADDLESS.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_ADDLESS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ADDLESS.Location = New System.Drawing.Point(3, 393)
        Me.FLX_ADDLESS.Name = "FLX_ADDLESS"
        Me.FLX_ADDLESS.Rows.Count = 1
        Me.FLX_ADDLESS.Rows.DefaultSize = 24
        Me.FLX_ADDLESS.Size = New System.Drawing.Size(645, 97)
        Me.FLX_ADDLESS.StyleInfo = resources.GetString("FLX_ADDLESS.StyleInfo")
        Me.FLX_ADDLESS.TabIndex = 13
        Me.FLX_ADDLESS.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'FLX_ENTRY
        '
        Me.FLX_ENTRY.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_ENTRY.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_ENTRY.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_ENTRY.ColumnInfo = "0,0,0,0,0,120,Columns:"
        Me.FLX_ENTRY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.FLX_ENTRY.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_ENTRY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ENTRY.Location = New System.Drawing.Point(3, 155)
        Me.FLX_ENTRY.Name = "FLX_ENTRY"
        Me.FLX_ENTRY.Rows.Count = 1
        Me.FLX_ENTRY.Rows.DefaultSize = 24
        Me.FLX_ENTRY.Size = New System.Drawing.Size(1188, 205)
        Me.FLX_ENTRY.StyleInfo = resources.GetString("FLX_ENTRY.StyleInfo")
        Me.FLX_ENTRY.TabIndex = 12
        Me.FLX_ENTRY.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'TextEdit1
        '
        Me.TextEdit1.EditValue = ""
        Me.TextEdit1.EnterMoveNextControl = True
        Me.TextEdit1.Location = New System.Drawing.Point(951, 3)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.TextEdit1.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TextEdit1.Properties.ReadOnly = True
        Me.TextEdit1.Size = New System.Drawing.Size(100, 24)
        Me.TextEdit1.StyleController = Me.LayoutControl1
        Me.TextEdit1.TabIndex = 7
        Me.TextEdit1.TabStop = False
        '
        'TXT_WO_DT
        '
        Me.TXT_WO_DT.EnterMoveNextControl = True
        Me.TXT_WO_DT.Location = New System.Drawing.Point(356, 3)
        Me.TXT_WO_DT.Name = "TXT_WO_DT"
        Me.TXT_WO_DT.Properties.ReadOnly = True
        Me.TXT_WO_DT.Size = New System.Drawing.Size(93, 24)
        Me.TXT_WO_DT.StyleController = Me.LayoutControl1
        Me.TXT_WO_DT.TabIndex = 10
        '
        'TXT_JOBDESC
        '
        Me.TXT_JOBDESC.EnterMoveNextControl = True
        Me.TXT_JOBDESC.Location = New System.Drawing.Point(552, 31)
        Me.TXT_JOBDESC.Name = "TXT_JOBDESC"
        Me.TXT_JOBDESC.Properties.ReadOnly = True
        Me.TXT_JOBDESC.Size = New System.Drawing.Size(296, 24)
        Me.TXT_JOBDESC.StyleController = Me.LayoutControl1
        Me.TXT_JOBDESC.TabIndex = 6
        Me.TXT_JOBDESC.TabStop = False
        '
        'TXT_DATE
        '
        Me.TXT_DATE.EditValue = New Date(2019, 7, 19, 21, 33, 32, 32)
        Me.TXT_DATE.EnterMoveNextControl = True
        Me.TXT_DATE.Location = New System.Drawing.Point(951, 31)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_DATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DATE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.TXT_DATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DATE.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_DATE.Size = New System.Drawing.Size(100, 24)
        Me.TXT_DATE.StyleController = Me.LayoutControl1
        Me.TXT_DATE.TabIndex = 9
        '
        'TXT_BILLNO
        '
        Me.TXT_BILLNO.EnterMoveNextControl = True
        Me.TXT_BILLNO.Location = New System.Drawing.Point(761, 3)
        Me.TXT_BILLNO.Name = "TXT_BILLNO"
        Me.TXT_BILLNO.Size = New System.Drawing.Size(87, 24)
        Me.TXT_BILLNO.StyleController = Me.LayoutControl1
        Me.TXT_BILLNO.TabIndex = 7
        '
        'TXT_VOUCHR
        '
        Me.TXT_VOUCHR.EnterMoveNextControl = True
        Me.TXT_VOUCHR.Location = New System.Drawing.Point(552, 3)
        Me.TXT_VOUCHR.Name = "TXT_VOUCHR"
        Me.TXT_VOUCHR.Size = New System.Drawing.Size(106, 24)
        Me.TXT_VOUCHR.StyleController = Me.LayoutControl1
        Me.TXT_VOUCHR.TabIndex = 6
        '
        'TXT_CLIENT
        '
        Me.TXT_CLIENT.EnterMoveNextControl = True
        Me.TXT_CLIENT.Location = New System.Drawing.Point(102, 31)
        Me.TXT_CLIENT.Name = "TXT_CLIENT"
        Me.TXT_CLIENT.Properties.ReadOnly = True
        Me.TXT_CLIENT.Size = New System.Drawing.Size(347, 24)
        Me.TXT_CLIENT.StyleController = Me.LayoutControl1
        Me.TXT_CLIENT.TabIndex = 5
        Me.TXT_CLIENT.TabStop = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem5, Me.LayoutControlItem7, Me.LayoutControlItem9, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.LayoutControlItem15, Me.EmptySpaceItem5, Me.LayoutControlItem16, Me.LayoutControlItem10, Me.LayoutControlItem4, Me.LayoutControlItem6, Me.LayoutControlItem1, Me.EmptySpaceItem2, Me.LayoutControlItem11, Me.EmptySpaceItem3})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1194, 493)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TXT_CLIENT
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(450, 28)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(450, 28)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(450, 28)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.Text = "Client:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.TXT_VOUCHR
        Me.LayoutControlItem3.Location = New System.Drawing.Point(450, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(209, 28)
        Me.LayoutControlItem3.Text = "Voucher:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.TXT_DATE
        Me.LayoutControlItem5.Location = New System.Drawing.Point(849, 28)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(203, 28)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(203, 28)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(203, 28)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.Text = "Invoice Date:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.TXT_WO_DT
        Me.LayoutControlItem7.Location = New System.Drawing.Point(254, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(196, 28)
        Me.LayoutControlItem7.Text = "WO Date:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.FLX_ENTRY
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 152)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(1192, 209)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.FLX_ADDLESS
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 390)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(0, 101)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(104, 101)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(649, 101)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.BTN_SAVE
        Me.LayoutControlItem12.Location = New System.Drawing.Point(839, 463)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(124, 28)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(124, 28)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(124, 28)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.FLX_WO
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(0, 96)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(104, 96)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(1192, 96)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.BTN_PRINT
        Me.LayoutControlItem14.Location = New System.Drawing.Point(963, 463)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(115, 28)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(115, 28)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(115, 28)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.BTN_CLOSE
        Me.LayoutControlItem15.Location = New System.Drawing.Point(1078, 463)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(114, 28)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(114, 28)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(114, 28)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(649, 463)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(190, 28)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.FLX_TOTAL
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 361)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(0, 29)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(104, 29)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(1192, 29)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.TXT_WO_NO
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(254, 28)
        Me.LayoutControlItem10.Text = "WO Number:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.TXT_BILLNO
        Me.LayoutControlItem4.Location = New System.Drawing.Point(659, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(190, 28)
        Me.LayoutControlItem4.Text = "Invoice No:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.TXT_JOBDESC
        Me.LayoutControlItem6.Location = New System.Drawing.Point(450, 28)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(399, 28)
        Me.LayoutControlItem6.Text = "Job Description:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TextEdit1
        Me.LayoutControlItem1.Location = New System.Drawing.Point(849, 0)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(203, 28)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(203, 28)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(203, 28)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.Text = "RA No.:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(96, 17)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(1052, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(140, 56)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'STYLE_CTRL
        '
        Me.STYLE_CTRL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.STYLE_CTRL.LookAndFeel.SkinName = "VS2010"
        '
        'IMG_COL
        '
        Me.IMG_COL.ImageStream = CType(resources.GetObject("IMG_COL.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.IMG_COL.InsertGalleryImage("pastespecial_16x16.png", "images/richedit/pastespecial_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/richedit/pastespecial_16x16.png"), 0)
        Me.IMG_COL.Images.SetKeyName(0, "pastespecial_16x16.png")
        '
        'TreeListCtrl
        '
        Me.TreeListCtrl.Appearance.FocusedCell.BorderColor = System.Drawing.Color.Red
        Me.TreeListCtrl.Appearance.FocusedCell.Options.UseBorderColor = True
        Me.TreeListCtrl.Appearance.FocusedRow.BorderColor = System.Drawing.Color.Red
        Me.TreeListCtrl.Appearance.FocusedRow.Options.UseBorderColor = True
        Me.TreeListCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeListCtrl.Location = New System.Drawing.Point(0, 0)
        Me.TreeListCtrl.LookAndFeel.SkinName = "DevExpress Dark Style"
        Me.TreeListCtrl.Name = "TreeListCtrl"
        Me.TreeListCtrl.OptionsView.AutoWidth = False
        Me.TreeListCtrl.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.CellFocus
        Me.TreeListCtrl.Size = New System.Drawing.Size(364, 466)
        Me.TreeListCtrl.TabIndex = 4
        '
        'DOC_MANGR
        '
        Me.DOC_MANGR.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerLeft})
        Me.DOC_MANGR.DockingOptions.HideImmediatelyOnAutoHide = True
        Me.DOC_MANGR.DockingOptions.ShowCloseButton = False
        Me.DOC_MANGR.DockingOptions.ShowMaximizeButton = False
        Me.DOC_MANGR.Form = Me
        Me.DOC_MANGR.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
        '
        'hideContainerLeft
        '
        Me.hideContainerLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.hideContainerLeft.Controls.Add(Me.DOCPNEL_WO)
        Me.hideContainerLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.hideContainerLeft.Location = New System.Drawing.Point(0, 0)
        Me.hideContainerLeft.Name = "hideContainerLeft"
        Me.hideContainerLeft.Size = New System.Drawing.Size(19, 493)
        '
        'DOCPNEL_WO
        '
        Me.DOCPNEL_WO.Controls.Add(Me.DockPanel1_Container)
        Me.DOCPNEL_WO.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DOCPNEL_WO.ID = New System.Guid("80028541-93a2-4b21-b08c-905062e1e97f")
        Me.DOCPNEL_WO.Location = New System.Drawing.Point(0, 0)
        Me.DOCPNEL_WO.Name = "DOCPNEL_WO"
        Me.DOCPNEL_WO.OriginalSize = New System.Drawing.Size(373, 200)
        Me.DOCPNEL_WO.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DOCPNEL_WO.SavedIndex = 0
        Me.DOCPNEL_WO.Size = New System.Drawing.Size(373, 493)
        Me.DOCPNEL_WO.Text = "Invoices [Shift+E]"
        Me.DOCPNEL_WO.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.TreeListCtrl)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(4, 23)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(364, 466)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(649, 390)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(543, 73)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'SalesInvoice
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1213, 493)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Controls.Add(Me.hideContainerLeft)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SalesInvoice"
        Me.ShowInTaskbar = False
        Me.Text = "SalesInvoice"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.TXT_WO_NO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_WO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_ADDLESS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_WO_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_JOBDESC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BILLNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VOUCHR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CLIENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_COL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeListCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DOC_MANGR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerLeft.ResumeLayout(False)
        Me.DOCPNEL_WO.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents STYLE_CTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents TXT_CLIENT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BILLNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_VOUCHR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_DATE As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_JOBDESC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_WO_DT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents IMG_COL As DevExpress.Utils.ImageCollection
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_ENTRY As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TreeListCtrl As DevExpress.XtraTreeList.TreeList
    Friend WithEvents FLX_ADDLESS As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_WO As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_PRINT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FLX_TOTAL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DOC_MANGR As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents DOCPNEL_WO As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents TXT_WO_NO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents hideContainerLeft As DevExpress.XtraBars.Docking.AutoHideContainer
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
End Class
