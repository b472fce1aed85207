Partial Class xtraSchoolReceipt
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraSchoolReceipt))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.PreFeesTotalGrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_NEW_VH = New DevExpress.XtraEditors.SimpleButton()
        Me.QuarterComboBox = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.VoucherNumberEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.TXT_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_GRNO = New DevExpress.XtraEditors.TextEdit()
        Me.FLX_TOTAL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_PRE_FES_DETLS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_ROLL = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DIV = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_STD = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BOOK = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_REMARK = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_SVAE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_DEL = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_ENTRY = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FLX_PRE_FEES = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_CHDT = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_CHQNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_FEES_TO = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_FEES_FRM = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_VHDATE = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_STUDNT = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_BANK = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYL_CTRL = New DevExpress.XtraEditors.StyleController()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_DYNMIC = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.TXT_MSG = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_FEE_FRM_DT = New C1.Win.C1Input.C1DateEdit()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_GEN_REC = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CHK_SELALL = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_SEARCH = New DevExpress.XtraEditors.TextEdit()
        Me.FLX_STUDNT = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CMB_CLASS = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem7 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem6 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TP_RECEIPT = New DevExpress.XtraTab.XtraTabPage()
        Me.TP_PREVIEW = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.PNL_CTRL_MAIN = New DevExpress.XtraEditors.PanelControl()
        Me.TXT_ENT_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.BTN_VHENTRY = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.PreFeesTotalGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QuarterComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VoucherNumberEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GRNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRE_FES_DETLS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ROLL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DIV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_STD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BOOK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REMARK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_PRE_FEES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHDT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FEES_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FEES_FRM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VHDATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_STUDNT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_BANK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYL_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.TP_DYNMIC.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.TXT_MSG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FEE_FRM_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELALL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_STUDNT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CLASS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_RECEIPT.SuspendLayout()
        Me.TP_PREVIEW.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PNL_CTRL_MAIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_CTRL_MAIN.SuspendLayout()
        CType(Me.TXT_ENT_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.PreFeesTotalGrid)
        Me.LayoutControl1.Controls.Add(Me.BTN_NEW_VH)
        Me.LayoutControl1.Controls.Add(Me.QuarterComboBox)
        Me.LayoutControl1.Controls.Add(Me.VoucherNumberEdit)
        Me.LayoutControl1.Controls.Add(Me.TXT_AMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_GRNO)
        Me.LayoutControl1.Controls.Add(Me.FLX_TOTAL)
        Me.LayoutControl1.Controls.Add(Me.TXT_PRE_FES_DETLS)
        Me.LayoutControl1.Controls.Add(Me.TXT_ROLL)
        Me.LayoutControl1.Controls.Add(Me.TXT_DIV)
        Me.LayoutControl1.Controls.Add(Me.TXT_STD)
        Me.LayoutControl1.Controls.Add(Me.TXT_BOOK)
        Me.LayoutControl1.Controls.Add(Me.TXT_REMARK)
        Me.LayoutControl1.Controls.Add(Me.BTN_SVAE)
        Me.LayoutControl1.Controls.Add(Me.BTN_DEL)
        Me.LayoutControl1.Controls.Add(Me.BTN_PRINT)
        Me.LayoutControl1.Controls.Add(Me.BTN_PREVIEW)
        Me.LayoutControl1.Controls.Add(Me.FLX_ENTRY)
        Me.LayoutControl1.Controls.Add(Me.FLX_PRE_FEES)
        Me.LayoutControl1.Controls.Add(Me.TXT_CHDT)
        Me.LayoutControl1.Controls.Add(Me.TXT_CHQNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_FEES_TO)
        Me.LayoutControl1.Controls.Add(Me.TXT_FEES_FRM)
        Me.LayoutControl1.Controls.Add(Me.TXT_VHDATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_STUDNT)
        Me.LayoutControl1.Controls.Add(Me.CMB_BANK)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1066, 369)
        Me.LayoutControl1.StyleController = Me.STYL_CTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'PreFeesTotalGrid
        '
        Me.PreFeesTotalGrid.BackColor = System.Drawing.Color.White
        Me.PreFeesTotalGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.PreFeesTotalGrid.ColumnInfo = "1,0,0,0,0,110,Columns:"
        Me.PreFeesTotalGrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.PreFeesTotalGrid.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.PreFeesTotalGrid.ForeColor = System.Drawing.Color.Black
        Me.PreFeesTotalGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.PreFeesTotalGrid.Location = New System.Drawing.Point(6, 286)
        Me.PreFeesTotalGrid.Name = "PreFeesTotalGrid"
        Me.PreFeesTotalGrid.Rows.Count = 1
        Me.PreFeesTotalGrid.Rows.DefaultSize = 22
        Me.PreFeesTotalGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.PreFeesTotalGrid.Size = New System.Drawing.Size(479, 24)
        Me.PreFeesTotalGrid.StyleInfo = resources.GetString("FLX_PRE_TOT.StyleInfo")
        Me.PreFeesTotalGrid.TabIndex = 5
        Me.PreFeesTotalGrid.TabStop = False
        Me.PreFeesTotalGrid.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'BTN_NEW_VH
        '
        Me.BTN_NEW_VH.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_NEW_VH.Appearance.Options.UseFont = True
        Me.BTN_NEW_VH.Location = New System.Drawing.Point(786, 6)
        Me.BTN_NEW_VH.Name = "BTN_NEW_VH"
        Me.BTN_NEW_VH.Size = New System.Drawing.Size(137, 23)
        Me.BTN_NEW_VH.StyleController = Me.LayoutControl1
        Me.BTN_NEW_VH.TabIndex = 15
        Me.BTN_NEW_VH.TabStop = False
        Me.BTN_NEW_VH.Text = "New Voucher [Ctrl+N]"
        '
        'QuarterComboBox
        '
        Me.QuarterComboBox.EnterMoveNextControl = True
        Me.QuarterComboBox.Location = New System.Drawing.Point(841, 111)
        Me.QuarterComboBox.Name = "QuarterComboBox"
        Me.QuarterComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.QuarterComboBox.Properties.Items.AddRange(New Object() {"JUN-AUG", "SEP-NOV", "DEC-FEB", "MAR-MAY", "JUN-MAY"})
        Me.QuarterComboBox.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.QuarterComboBox.Size = New System.Drawing.Size(219, 22)
        Me.QuarterComboBox.StyleController = Me.LayoutControl1
        Me.QuarterComboBox.TabIndex = 17
        '
        'VoucherNumberEdit
        '
        Me.VoucherNumberEdit.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.VoucherNumberEdit.Location = New System.Drawing.Point(674, 6)
        Me.VoucherNumberEdit.Name = "VoucherNumberEdit"
        Me.VoucherNumberEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.VoucherNumberEdit.Properties.Mask.EditMask = "f0"
        Me.VoucherNumberEdit.Properties.MaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.VoucherNumberEdit.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.VoucherNumberEdit.Properties.SpinStyle = DevExpress.XtraEditors.Controls.SpinStyles.Vertical
        Me.VoucherNumberEdit.Size = New System.Drawing.Size(108, 22)
        Me.VoucherNumberEdit.StyleController = Me.LayoutControl1
        Me.VoucherNumberEdit.TabIndex = 16
        Me.VoucherNumberEdit.TabStop = False
        '
        'TXT_AMT
        '
        Me.TXT_AMT.EditValue = "0.00"
        Me.TXT_AMT.EnterMoveNextControl = True
        Me.TXT_AMT.Location = New System.Drawing.Point(291, 85)
        Me.TXT_AMT.Name = "TXT_AMT"
        Me.TXT_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_AMT.Properties.ReadOnly = True
        Me.TXT_AMT.Size = New System.Drawing.Size(106, 22)
        Me.TXT_AMT.StyleController = Me.LayoutControl1
        Me.TXT_AMT.TabIndex = 11
        Me.TXT_AMT.TabStop = False
        '
        'TXT_GRNO
        '
        Me.TXT_GRNO.EnterMoveNextControl = True
        Me.TXT_GRNO.Location = New System.Drawing.Point(674, 59)
        Me.TXT_GRNO.Name = "TXT_GRNO"
        Me.TXT_GRNO.Properties.ReadOnly = True
        Me.TXT_GRNO.Size = New System.Drawing.Size(108, 22)
        Me.TXT_GRNO.StyleController = Me.LayoutControl1
        Me.TXT_GRNO.TabIndex = 15
        Me.TXT_GRNO.TabStop = False
        '
        'FLX_TOTAL
        '
        Me.FLX_TOTAL.BackColor = System.Drawing.Color.White
        Me.FLX_TOTAL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_TOTAL.ColumnInfo = "1,0,0,0,0,110,Columns:"
        Me.FLX_TOTAL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_TOTAL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_TOTAL.ForeColor = System.Drawing.Color.Black
        Me.FLX_TOTAL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_TOTAL.Location = New System.Drawing.Point(489, 285)
        Me.FLX_TOTAL.Name = "FLX_TOTAL"
        Me.FLX_TOTAL.Rows.Count = 1
        Me.FLX_TOTAL.Rows.DefaultSize = 22
        Me.FLX_TOTAL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_TOTAL.Size = New System.Drawing.Size(571, 25)
        Me.FLX_TOTAL.StyleInfo = resources.GetString("FLX_TOTAL.StyleInfo")
        Me.FLX_TOTAL.TabIndex = 4
        Me.FLX_TOTAL.TabStop = False
        Me.FLX_TOTAL.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'TXT_PRE_FES_DETLS
        '
        Me.TXT_PRE_FES_DETLS.EditValue = "PREVIOUS FEES DATA"
        Me.TXT_PRE_FES_DETLS.EnterMoveNextControl = True
        Me.TXT_PRE_FES_DETLS.Location = New System.Drawing.Point(6, 111)
        Me.TXT_PRE_FES_DETLS.Name = "TXT_PRE_FES_DETLS"
        Me.TXT_PRE_FES_DETLS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRE_FES_DETLS.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TXT_PRE_FES_DETLS.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRE_FES_DETLS.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PRE_FES_DETLS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PRE_FES_DETLS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PRE_FES_DETLS.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.TXT_PRE_FES_DETLS.Properties.ReadOnly = True
        Me.TXT_PRE_FES_DETLS.Size = New System.Drawing.Size(391, 20)
        Me.TXT_PRE_FES_DETLS.StyleController = Me.LayoutControl1
        Me.TXT_PRE_FES_DETLS.TabIndex = 8
        Me.TXT_PRE_FES_DETLS.TabStop = False
        '
        'TXT_ROLL
        '
        Me.TXT_ROLL.EnterMoveNextControl = True
        Me.TXT_ROLL.Location = New System.Drawing.Point(486, 59)
        Me.TXT_ROLL.Name = "TXT_ROLL"
        Me.TXT_ROLL.Properties.ReadOnly = True
        Me.TXT_ROLL.Size = New System.Drawing.Size(99, 22)
        Me.TXT_ROLL.StyleController = Me.LayoutControl1
        Me.TXT_ROLL.TabIndex = 9
        Me.TXT_ROLL.TabStop = False
        '
        'TXT_DIV
        '
        Me.TXT_DIV.EnterMoveNextControl = True
        Me.TXT_DIV.Location = New System.Drawing.Point(291, 59)
        Me.TXT_DIV.Name = "TXT_DIV"
        Me.TXT_DIV.Properties.ReadOnly = True
        Me.TXT_DIV.Size = New System.Drawing.Size(106, 22)
        Me.TXT_DIV.StyleController = Me.LayoutControl1
        Me.TXT_DIV.TabIndex = 8
        Me.TXT_DIV.TabStop = False
        '
        'TXT_STD
        '
        Me.TXT_STD.EnterMoveNextControl = True
        Me.TXT_STD.Location = New System.Drawing.Point(91, 59)
        Me.TXT_STD.Name = "TXT_STD"
        Me.TXT_STD.Properties.ReadOnly = True
        Me.TXT_STD.Size = New System.Drawing.Size(111, 22)
        Me.TXT_STD.StyleController = Me.LayoutControl1
        Me.TXT_STD.TabIndex = 7
        Me.TXT_STD.TabStop = False
        '
        'TXT_BOOK
        '
        Me.TXT_BOOK.Location = New System.Drawing.Point(91, 6)
        Me.TXT_BOOK.Name = "TXT_BOOK"
        Me.TXT_BOOK.Size = New System.Drawing.Size(494, 22)
        Me.TXT_BOOK.StyleController = Me.LayoutControl1
        Me.TXT_BOOK.TabIndex = 6
        '
        'TXT_REMARK
        '
        Me.TXT_REMARK.Location = New System.Drawing.Point(91, 314)
        Me.TXT_REMARK.Name = "TXT_REMARK"
        Me.TXT_REMARK.Size = New System.Drawing.Size(969, 22)
        Me.TXT_REMARK.StyleController = Me.LayoutControl1
        Me.TXT_REMARK.TabIndex = 5
        '
        'BTN_SVAE
        '
        Me.BTN_SVAE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SVAE.Appearance.Options.UseFont = True
        Me.BTN_SVAE.Location = New System.Drawing.Point(514, 340)
        Me.BTN_SVAE.Name = "BTN_SVAE"
        Me.BTN_SVAE.Size = New System.Drawing.Size(139, 23)
        Me.BTN_SVAE.StyleController = Me.LayoutControl1
        Me.BTN_SVAE.TabIndex = 14
        Me.BTN_SVAE.Text = "Save [F6]"
        '
        'BTN_DEL
        '
        Me.BTN_DEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DEL.Appearance.Options.UseFont = True
        Me.BTN_DEL.Location = New System.Drawing.Point(657, 340)
        Me.BTN_DEL.Name = "BTN_DEL"
        Me.BTN_DEL.Size = New System.Drawing.Size(128, 23)
        Me.BTN_DEL.StyleController = Me.LayoutControl1
        Me.BTN_DEL.TabIndex = 13
        Me.BTN_DEL.Text = "Delete [Ctrl+D]"
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(789, 340)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.Size = New System.Drawing.Size(137, 23)
        Me.BTN_PRINT.StyleController = Me.LayoutControl1
        Me.BTN_PRINT.TabIndex = 12
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(930, 340)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(130, 23)
        Me.BTN_PREVIEW.StyleController = Me.LayoutControl1
        Me.BTN_PREVIEW.TabIndex = 11
        Me.BTN_PREVIEW.Text = "Preview [Ctrl+V]"
        '
        'FLX_ENTRY
        '
        Me.FLX_ENTRY.BackColor = System.Drawing.Color.White
        Me.FLX_ENTRY.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_ENTRY.ColumnInfo = "10,1,0,0,0,110,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FLX_ENTRY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_ENTRY.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_ENTRY.ForeColor = System.Drawing.Color.Black
        Me.FLX_ENTRY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ENTRY.Location = New System.Drawing.Point(489, 137)
        Me.FLX_ENTRY.Name = "FLX_ENTRY"
        Me.FLX_ENTRY.Rows.DefaultSize = 22
        Me.FLX_ENTRY.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_ENTRY.Size = New System.Drawing.Size(571, 144)
        Me.FLX_ENTRY.StyleInfo = resources.GetString("FLX_ENTRY.StyleInfo")
        Me.FLX_ENTRY.TabIndex = 3
        Me.FLX_ENTRY.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'FLX_PRE_FEES
        '
        Me.FLX_PRE_FEES.BackColor = System.Drawing.Color.White
        Me.FLX_PRE_FEES.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_PRE_FEES.ColumnInfo = "10,1,0,0,0,110,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FLX_PRE_FEES.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_PRE_FEES.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_PRE_FEES.ForeColor = System.Drawing.Color.Black
        Me.FLX_PRE_FEES.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_PRE_FEES.Location = New System.Drawing.Point(6, 137)
        Me.FLX_PRE_FEES.Name = "FLX_PRE_FEES"
        Me.FLX_PRE_FEES.Rows.DefaultSize = 22
        Me.FLX_PRE_FEES.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_PRE_FEES.Size = New System.Drawing.Size(479, 145)
        Me.FLX_PRE_FEES.StyleInfo = resources.GetString("FLX_PRE_FEES.StyleInfo")
        Me.FLX_PRE_FEES.TabIndex = 2
        Me.FLX_PRE_FEES.TabStop = False
        Me.FLX_PRE_FEES.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'TXT_CHDT
        '
        Me.TXT_CHDT.AllowSpinLoop = False
        Me.TXT_CHDT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_CHDT.Calendar.DayNameLength = 1
        Me.TXT_CHDT.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CHDT.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHDT.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CHDT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_CHDT.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_CHDT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_CHDT.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_CHDT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CHDT.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_CHDT.Location = New System.Drawing.Point(486, 85)
        Me.TXT_CHDT.Name = "TXT_CHDT"
        Me.TXT_CHDT.Size = New System.Drawing.Size(99, 21)
        Me.TXT_CHDT.TabIndex = 9
        Me.TXT_CHDT.Tag = Nothing
        Me.TXT_CHDT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_CHDT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_CHQNO
        '
        Me.TXT_CHQNO.EnterMoveNextControl = True
        Me.TXT_CHQNO.Location = New System.Drawing.Point(91, 85)
        Me.TXT_CHQNO.Name = "TXT_CHQNO"
        Me.TXT_CHQNO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CHQNO.Size = New System.Drawing.Size(111, 22)
        Me.TXT_CHQNO.StyleController = Me.LayoutControl1
        Me.TXT_CHQNO.TabIndex = 6
        '
        'TXT_FEES_TO
        '
        Me.TXT_FEES_TO.AllowSpinLoop = False
        Me.TXT_FEES_TO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_FEES_TO.Calendar.DayNameLength = 1
        Me.TXT_FEES_TO.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FEES_TO.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_FEES_TO.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FEES_TO.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FEES_TO.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FEES_TO.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FEES_TO.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FEES_TO.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FEES_TO.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_FEES_TO.Location = New System.Drawing.Point(674, 111)
        Me.TXT_FEES_TO.Name = "TXT_FEES_TO"
        Me.TXT_FEES_TO.Size = New System.Drawing.Size(109, 21)
        Me.TXT_FEES_TO.TabIndex = 8
        Me.TXT_FEES_TO.Tag = Nothing
        Me.TXT_FEES_TO.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_FEES_TO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_FEES_FRM
        '
        Me.TXT_FEES_FRM.AllowSpinLoop = False
        Me.TXT_FEES_FRM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_FEES_FRM.Calendar.DayNameLength = 1
        Me.TXT_FEES_FRM.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FEES_FRM.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_FEES_FRM.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FEES_FRM.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FEES_FRM.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FEES_FRM.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FEES_FRM.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FEES_FRM.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FEES_FRM.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_FEES_FRM.Location = New System.Drawing.Point(486, 111)
        Me.TXT_FEES_FRM.Name = "TXT_FEES_FRM"
        Me.TXT_FEES_FRM.Size = New System.Drawing.Size(99, 21)
        Me.TXT_FEES_FRM.TabIndex = 7
        Me.TXT_FEES_FRM.Tag = Nothing
        Me.TXT_FEES_FRM.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_FEES_FRM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_VHDATE
        '
        Me.TXT_VHDATE.AllowSpinLoop = False
        Me.TXT_VHDATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_VHDATE.Calendar.DayNameLength = 1
        Me.TXT_VHDATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VHDATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VHDATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VHDATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_VHDATE.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_VHDATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_VHDATE.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_VHDATE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VHDATE.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_VHDATE.Location = New System.Drawing.Point(674, 33)
        Me.TXT_VHDATE.Name = "TXT_VHDATE"
        Me.TXT_VHDATE.Size = New System.Drawing.Size(108, 21)
        Me.TXT_VHDATE.TabIndex = 6
        Me.TXT_VHDATE.Tag = Nothing
        Me.TXT_VHDATE.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_VHDATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_STUDNT
        '
        Me.TXT_STUDNT.Location = New System.Drawing.Point(91, 33)
        Me.TXT_STUDNT.Name = "TXT_STUDNT"
        Me.TXT_STUDNT.Size = New System.Drawing.Size(494, 22)
        Me.TXT_STUDNT.StyleController = Me.LayoutControl1
        Me.TXT_STUDNT.TabIndex = 5
        '
        'CMB_BANK
        '
        Me.CMB_BANK.EnterMoveNextControl = True
        Me.CMB_BANK.Location = New System.Drawing.Point(674, 85)
        Me.CMB_BANK.Name = "CMB_BANK"
        Me.CMB_BANK.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_BANK.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_BANK.Size = New System.Drawing.Size(386, 22)
        Me.CMB_BANK.StyleController = Me.LayoutControl1
        Me.CMB_BANK.TabIndex = 6
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem14, Me.LayoutControlItem13, Me.LayoutControlItem19, Me.LayoutControlItem17, Me.LayoutControlItem16, Me.LayoutControlItem18, Me.LayoutControlItem15, Me.LayoutControlItem22, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem21, Me.LayoutControlItem23, Me.LayoutControlItem24, Me.LayoutControlItem2, Me.LayoutControlItem4, Me.EmptySpaceItem1, Me.LayoutControlItem12, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.EmptySpaceItem2, Me.EmptySpaceItem3, Me.EmptySpaceItem4, Me.LayoutControlItem25, Me.LayoutControlItem26, Me.LayoutControlItem28, Me.LayoutControlItem31, Me.LayoutControlItem32, Me.LayoutControlItem3, Me.LayoutControlItem29, Me.LayoutControlItem35})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1066, 369)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.FLX_ENTRY
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(483, 131)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(575, 148)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.FLX_PRE_FEES
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 131)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(483, 0)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(483, 24)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(483, 149)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.BTN_SVAE
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(508, 334)
        Me.LayoutControlItem19.MaxSize = New System.Drawing.Size(143, 27)
        Me.LayoutControlItem19.MinSize = New System.Drawing.Size(143, 27)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(143, 27)
        Me.LayoutControlItem19.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.BTN_PRINT
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(783, 334)
        Me.LayoutControlItem17.MaxSize = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem17.MinSize = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem17.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.BTN_PREVIEW
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(924, 334)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(134, 27)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.BTN_DEL
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(651, 334)
        Me.LayoutControlItem18.MaxSize = New System.Drawing.Size(132, 27)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(132, 27)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(132, 27)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.TXT_BOOK
        Me.LayoutControlItem15.CustomizationFormText = "Student:"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(583, 26)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(583, 26)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(583, 27)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.Text = "Bank/Cash:"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.TXT_REMARK
        Me.LayoutControlItem22.CustomizationFormText = "Remark:"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 308)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(1058, 26)
        Me.LayoutControlItem22.Text = "Remark:"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.TXT_CHQNO
        Me.LayoutControlItem10.CustomizationFormText = "Cheque No.:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 79)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.Text = "Cheque No.:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.TXT_CHDT
        Me.LayoutControlItem11.CustomizationFormText = "Cheque Date:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(395, 79)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(188, 24)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(188, 24)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(188, 26)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.Text = "Cheque Date:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.TXT_STD
        Me.LayoutControlItem21.CustomizationFormText = "STD:"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 53)
        Me.LayoutControlItem21.MaxSize = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem21.MinSize = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(200, 26)
        Me.LayoutControlItem21.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem21.Text = "STD:"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.TXT_DIV
        Me.LayoutControlItem23.CustomizationFormText = "Division:"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(200, 53)
        Me.LayoutControlItem23.MaxSize = New System.Drawing.Size(195, 26)
        Me.LayoutControlItem23.MinSize = New System.Drawing.Size(195, 26)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(195, 26)
        Me.LayoutControlItem23.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem23.Text = "Division:"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.TXT_ROLL
        Me.LayoutControlItem24.CustomizationFormText = "Roll No.:"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(395, 53)
        Me.LayoutControlItem24.MaxSize = New System.Drawing.Size(188, 26)
        Me.LayoutControlItem24.MinSize = New System.Drawing.Size(188, 26)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(188, 26)
        Me.LayoutControlItem24.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem24.Text = "Roll No.:"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TXT_STUDNT
        Me.LayoutControlItem2.CustomizationFormText = "Party Account:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 27)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(583, 26)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(583, 26)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(583, 26)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.Text = "Student:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.TXT_VHDATE
        Me.LayoutControlItem4.CustomizationFormText = "Voucher Date:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(583, 27)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(197, 24)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(197, 24)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(197, 26)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.Text = "Voucher Date:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(82, 16)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(780, 53)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(278, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.CMB_BANK
        Me.LayoutControlItem12.CustomizationFormText = "Bank:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(583, 79)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(50, 25)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(475, 26)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.Text = "Bank:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.TXT_FEES_FRM
        Me.LayoutControlItem8.CustomizationFormText = "Fees From:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(395, 105)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(188, 24)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(188, 24)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(188, 26)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.Text = "Fees From:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.TXT_FEES_TO
        Me.LayoutControlItem9.CustomizationFormText = "To:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(583, 105)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(198, 24)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(198, 24)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.Text = "To:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(82, 16)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 334)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(508, 27)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(921, 0)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(137, 27)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.CustomizationFormText = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(780, 27)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(278, 26)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.TXT_PRE_FES_DETLS
        Me.LayoutControlItem25.CustomizationFormText = "LayoutControlItem25"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(0, 105)
        Me.LayoutControlItem25.MaxSize = New System.Drawing.Size(395, 24)
        Me.LayoutControlItem25.MinSize = New System.Drawing.Size(395, 24)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(395, 26)
        Me.LayoutControlItem25.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextVisible = False
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.FLX_TOTAL
        Me.LayoutControlItem26.CustomizationFormText = "LayoutControlItem26"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(483, 279)
        Me.LayoutControlItem26.MaxSize = New System.Drawing.Size(0, 29)
        Me.LayoutControlItem26.MinSize = New System.Drawing.Size(104, 29)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(575, 29)
        Me.LayoutControlItem26.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.TXT_GRNO
        Me.LayoutControlItem28.CustomizationFormText = "GR No.:"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(583, 53)
        Me.LayoutControlItem28.MaxSize = New System.Drawing.Size(197, 26)
        Me.LayoutControlItem28.MinSize = New System.Drawing.Size(197, 26)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(197, 26)
        Me.LayoutControlItem28.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem28.Text = "GR No.:"
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.Control = Me.TXT_AMT
        Me.LayoutControlItem31.CustomizationFormText = "Amount:"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(200, 79)
        Me.LayoutControlItem31.MaxSize = New System.Drawing.Size(195, 26)
        Me.LayoutControlItem31.MinSize = New System.Drawing.Size(195, 26)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(195, 26)
        Me.LayoutControlItem31.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem31.Text = "Amount:"
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.Control = Me.VoucherNumberEdit
        Me.LayoutControlItem32.CustomizationFormText = "Voucher:"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(583, 0)
        Me.LayoutControlItem32.MaxSize = New System.Drawing.Size(197, 26)
        Me.LayoutControlItem32.MinSize = New System.Drawing.Size(197, 26)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(197, 27)
        Me.LayoutControlItem32.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem32.Text = "Voucher:"
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.QuarterComboBox
        Me.LayoutControlItem3.CustomizationFormText = "Quarter:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(781, 105)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(277, 26)
        Me.LayoutControlItem3.Text = "Quarter:"
        Me.LayoutControlItem3.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(49, 16)
        Me.LayoutControlItem3.TextToControlDistance = 5
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.Control = Me.BTN_NEW_VH
        Me.LayoutControlItem29.CustomizationFormText = "LayoutControlItem29"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(780, 0)
        Me.LayoutControlItem29.MaxSize = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem29.MinSize = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem29.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextVisible = False
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.Control = Me.PreFeesTotalGrid
        Me.LayoutControlItem35.CustomizationFormText = "LayoutControlItem35"
        Me.LayoutControlItem35.Location = New System.Drawing.Point(0, 280)
        Me.LayoutControlItem35.MaxSize = New System.Drawing.Size(483, 28)
        Me.LayoutControlItem35.MinSize = New System.Drawing.Size(483, 28)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(483, 28)
        Me.LayoutControlItem35.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem35.TextVisible = False
        '
        'STYL_CTRL
        '
        Me.STYL_CTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYL_CTRL.Appearance.Options.UseFont = True
        Me.STYL_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYL_CTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYL_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYL_CTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYL_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYL_CTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYL_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYL_CTRL.AppearanceFocused.Options.UseFont = True
        Me.STYL_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYL_CTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TAB_CTRL.Appearance.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.Header.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TAB_CTRL.AppearancePage.Header.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderActive.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderHotTracked.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderHotTracked.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.PageClient.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.PageClient.Options.UseFont = True
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.TP_DYNMIC
        Me.TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
        Me.TAB_CTRL.Size = New System.Drawing.Size(1072, 400)
        Me.TAB_CTRL.TabIndex = 1
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_DYNMIC, Me.TP_RECEIPT, Me.TP_PREVIEW})
        '
        'TP_DYNMIC
        '
        Me.TP_DYNMIC.Controls.Add(Me.LayoutControl2)
        Me.TP_DYNMIC.Controls.Add(Me.PBAR)
        Me.TP_DYNMIC.Name = "TP_DYNMIC"
        Me.TP_DYNMIC.Size = New System.Drawing.Size(1066, 369)
        Me.TP_DYNMIC.Text = "Dynamic"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.TXT_MSG)
        Me.LayoutControl2.Controls.Add(Me.TXT_FEE_FRM_DT)
        Me.LayoutControl2.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl2.Controls.Add(Me.BTN_GEN_REC)
        Me.LayoutControl2.Controls.Add(Me.CMB_LAYOUT)
        Me.LayoutControl2.Controls.Add(Me.CHK_SELALL)
        Me.LayoutControl2.Controls.Add(Me.TXT_SEARCH)
        Me.LayoutControl2.Controls.Add(Me.FLX_STUDNT)
        Me.LayoutControl2.Controls.Add(Me.CMB_CLASS)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 4)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(1066, 365)
        Me.LayoutControl2.StyleController = Me.STYL_CTRL
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'TXT_MSG
        '
        Me.TXT_MSG.EnterMoveNextControl = True
        Me.TXT_MSG.Location = New System.Drawing.Point(446, 30)
        Me.TXT_MSG.Name = "TXT_MSG"
        Me.TXT_MSG.Properties.ReadOnly = True
        Me.TXT_MSG.Size = New System.Drawing.Size(268, 22)
        Me.TXT_MSG.StyleController = Me.LayoutControl2
        Me.TXT_MSG.TabIndex = 11
        Me.TXT_MSG.TabStop = False
        '
        'TXT_FEE_FRM_DT
        '
        Me.TXT_FEE_FRM_DT.AllowSpinLoop = False
        Me.TXT_FEE_FRM_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_FEE_FRM_DT.Calendar.DayNameLength = 1
        Me.TXT_FEE_FRM_DT.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FEE_FRM_DT.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_FEE_FRM_DT.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FEE_FRM_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FEE_FRM_DT.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FEE_FRM_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FEE_FRM_DT.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FEE_FRM_DT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FEE_FRM_DT.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_FEE_FRM_DT.Location = New System.Drawing.Point(105, 6)
        Me.TXT_FEE_FRM_DT.Name = "TXT_FEE_FRM_DT"
        Me.TXT_FEE_FRM_DT.Size = New System.Drawing.Size(214, 21)
        Me.TXT_FEE_FRM_DT.TabIndex = 10
        Me.TXT_FEE_FRM_DT.Tag = Nothing
        Me.TXT_FEE_FRM_DT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_FEE_FRM_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(323, 30)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(119, 23)
        Me.BTN_LOAD.StyleController = Me.LayoutControl2
        Me.BTN_LOAD.TabIndex = 6
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'BTN_GEN_REC
        '
        Me.BTN_GEN_REC.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_GEN_REC.Appearance.Options.UseFont = True
        Me.BTN_GEN_REC.Location = New System.Drawing.Point(914, 336)
        Me.BTN_GEN_REC.Name = "BTN_GEN_REC"
        Me.BTN_GEN_REC.Size = New System.Drawing.Size(146, 23)
        Me.BTN_GEN_REC.StyleController = Me.LayoutControl2
        Me.BTN_GEN_REC.TabIndex = 5
        Me.BTN_GEN_REC.Text = "Generate [F6]"
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(817, 30)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(243, 22)
        Me.CMB_LAYOUT.StyleController = Me.LayoutControl2
        Me.CMB_LAYOUT.TabIndex = 4
        Me.CMB_LAYOUT.TabStop = False
        '
        'CHK_SELALL
        '
        Me.CHK_SELALL.Location = New System.Drawing.Point(323, 57)
        Me.CHK_SELALL.Name = "CHK_SELALL"
        Me.CHK_SELALL.Properties.Caption = "Select all [Ctrl+A]"
        Me.CHK_SELALL.Size = New System.Drawing.Size(737, 20)
        Me.CHK_SELALL.StyleController = Me.LayoutControl2
        Me.CHK_SELALL.TabIndex = 3
        Me.CHK_SELALL.TabStop = False
        '
        'TXT_SEARCH
        '
        Me.TXT_SEARCH.Location = New System.Drawing.Point(105, 57)
        Me.TXT_SEARCH.Name = "TXT_SEARCH"
        Me.TXT_SEARCH.Size = New System.Drawing.Size(214, 22)
        Me.TXT_SEARCH.StyleController = Me.LayoutControl2
        Me.TXT_SEARCH.TabIndex = 2
        Me.TXT_SEARCH.TabStop = False
        '
        'FLX_STUDNT
        '
        Me.FLX_STUDNT.BackColor = System.Drawing.Color.White
        Me.FLX_STUDNT.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_STUDNT.ColumnInfo = "10,1,0,0,0,110,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FLX_STUDNT.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_STUDNT.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_STUDNT.ForeColor = System.Drawing.Color.Black
        Me.FLX_STUDNT.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_STUDNT.Location = New System.Drawing.Point(6, 83)
        Me.FLX_STUDNT.Name = "FLX_STUDNT"
        Me.FLX_STUDNT.Rows.DefaultSize = 22
        Me.FLX_STUDNT.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_STUDNT.Size = New System.Drawing.Size(1054, 249)
        Me.FLX_STUDNT.StyleInfo = resources.GetString("FLX_STUDNT.StyleInfo")
        Me.FLX_STUDNT.TabIndex = 3
        Me.FLX_STUDNT.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'CMB_CLASS
        '
        Me.CMB_CLASS.EnterMoveNextControl = True
        Me.CMB_CLASS.Location = New System.Drawing.Point(105, 30)
        Me.CMB_CLASS.Name = "CMB_CLASS"
        Me.CMB_CLASS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CLASS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_CLASS.Size = New System.Drawing.Size(214, 22)
        Me.CMB_CLASS.StyleController = Me.LayoutControl2
        Me.CMB_CLASS.TabIndex = 0
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup2.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem1, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem20, Me.LayoutControlItem27, Me.EmptySpaceItem7, Me.LayoutControlItem30, Me.LayoutControlItem36, Me.EmptySpaceItem6, Me.LayoutControlItem37})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1066, 365)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.FLX_STUDNT
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 77)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(1058, 253)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CMB_CLASS
        Me.LayoutControlItem1.CustomizationFormText = "STD:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(317, 26)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(317, 26)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(317, 27)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.Text = "Standard:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.TXT_SEARCH
        Me.LayoutControlItem6.CustomizationFormText = "Search [Ctrl+F3]"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 51)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(317, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(317, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(317, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.Text = "Search [Ctrl+F3]"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.CHK_SELALL
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(317, 51)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(741, 26)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.CMB_LAYOUT
        Me.LayoutControlItem20.CustomizationFormText = "Print Layout:"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(712, 24)
        Me.LayoutControlItem20.MaxSize = New System.Drawing.Size(346, 26)
        Me.LayoutControlItem20.MinSize = New System.Drawing.Size(346, 26)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(346, 27)
        Me.LayoutControlItem20.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem20.Text = "Print Layout:"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(96, 16)
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.BTN_GEN_REC
        Me.LayoutControlItem27.CustomizationFormText = "LayoutControlItem27"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(908, 330)
        Me.LayoutControlItem27.MaxSize = New System.Drawing.Size(150, 27)
        Me.LayoutControlItem27.MinSize = New System.Drawing.Size(150, 27)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(150, 27)
        Me.LayoutControlItem27.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem27.TextVisible = False
        '
        'EmptySpaceItem7
        '
        Me.EmptySpaceItem7.AllowHotTrack = False
        Me.EmptySpaceItem7.CustomizationFormText = "EmptySpaceItem7"
        Me.EmptySpaceItem7.Location = New System.Drawing.Point(0, 330)
        Me.EmptySpaceItem7.Name = "EmptySpaceItem7"
        Me.EmptySpaceItem7.Size = New System.Drawing.Size(908, 27)
        Me.EmptySpaceItem7.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.Control = Me.BTN_LOAD
        Me.LayoutControlItem30.CustomizationFormText = "LayoutControlItem30"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(317, 24)
        Me.LayoutControlItem30.MaxSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem30.MinSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem30.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem30.TextVisible = False
        '
        'LayoutControlItem36
        '
        Me.LayoutControlItem36.Control = Me.TXT_FEE_FRM_DT
        Me.LayoutControlItem36.CustomizationFormText = "Fees Upto:"
        Me.LayoutControlItem36.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem36.MaxSize = New System.Drawing.Size(317, 24)
        Me.LayoutControlItem36.MinSize = New System.Drawing.Size(317, 24)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(317, 24)
        Me.LayoutControlItem36.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem36.Text = "Fees Upto:"
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(96, 16)
        '
        'EmptySpaceItem6
        '
        Me.EmptySpaceItem6.AllowHotTrack = False
        Me.EmptySpaceItem6.CustomizationFormText = "EmptySpaceItem6"
        Me.EmptySpaceItem6.Location = New System.Drawing.Point(317, 0)
        Me.EmptySpaceItem6.Name = "EmptySpaceItem6"
        Me.EmptySpaceItem6.Size = New System.Drawing.Size(741, 24)
        Me.EmptySpaceItem6.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem37
        '
        Me.LayoutControlItem37.Control = Me.TXT_MSG
        Me.LayoutControlItem37.CustomizationFormText = "LayoutControlItem37"
        Me.LayoutControlItem37.Location = New System.Drawing.Point(440, 24)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(272, 27)
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem37.TextVisible = False
        '
        'PBAR
        '
        Me.PBAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR.EditValue = "50"
        Me.PBAR.Location = New System.Drawing.Point(0, 0)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Crimson
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Crimson
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(1066, 4)
        Me.PBAR.TabIndex = 1
        '
        'TP_RECEIPT
        '
        Me.TP_RECEIPT.Controls.Add(Me.LayoutControl1)
        Me.TP_RECEIPT.Name = "TP_RECEIPT"
        Me.TP_RECEIPT.Size = New System.Drawing.Size(1066, 369)
        Me.TP_RECEIPT.Text = "Receipt"
        '
        'TP_PREVIEW
        '
        Me.TP_PREVIEW.Controls.Add(Me.LayoutControl3)
        Me.TP_PREVIEW.Name = "TP_PREVIEW"
        Me.TP_PREVIEW.Size = New System.Drawing.Size(1066, 369)
        Me.TP_PREVIEW.Text = "Preview"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.BTN_BACK)
        Me.LayoutControl3.Controls.Add(Me.SASPREVIEW)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.LayoutControlGroup3
        Me.LayoutControl3.Size = New System.Drawing.Size(1066, 369)
        Me.LayoutControl3.TabIndex = 1
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'BTN_BACK
        '
        Me.BTN_BACK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BACK.Appearance.Options.UseFont = True
        Me.BTN_BACK.Location = New System.Drawing.Point(923, 340)
        Me.BTN_BACK.Name = "BTN_BACK"
        Me.BTN_BACK.Size = New System.Drawing.Size(137, 23)
        Me.BTN_BACK.StyleController = Me.LayoutControl3
        Me.BTN_BACK.TabIndex = 6
        Me.BTN_BACK.Text = "Back [Esc]"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPREVIEW.Appearance.Options.UseFont = True
        Me.SASPREVIEW.Location = New System.Drawing.Point(6, 6)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(1054, 330)
        Me.SASPREVIEW.TabIndex = 0
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem33, Me.LayoutControlItem34, Me.EmptySpaceItem5})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1066, 369)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.Control = Me.SASPREVIEW
        Me.LayoutControlItem33.CustomizationFormText = "LayoutControlItem33"
        Me.LayoutControlItem33.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(1058, 334)
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem33.TextVisible = False
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.Control = Me.BTN_BACK
        Me.LayoutControlItem34.CustomizationFormText = "LayoutControlItem34"
        Me.LayoutControlItem34.Location = New System.Drawing.Point(917, 334)
        Me.LayoutControlItem34.MaxSize = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem34.MinSize = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(141, 27)
        Me.LayoutControlItem34.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem34.TextVisible = False
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.CustomizationFormText = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(0, 334)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(917, 27)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(749, 7)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(152, 23)
        Me.BTN_CLOSE.TabIndex = 2
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'PNL_CTRL_MAIN
        '
        Me.PNL_CTRL_MAIN.Controls.Add(Me.TXT_ENT_DATE)
        Me.PNL_CTRL_MAIN.Controls.Add(Me.BTN_VHENTRY)
        Me.PNL_CTRL_MAIN.Controls.Add(Me.BTN_CLOSE)
        Me.PNL_CTRL_MAIN.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_CTRL_MAIN.Location = New System.Drawing.Point(0, 400)
        Me.PNL_CTRL_MAIN.Name = "PNL_CTRL_MAIN"
        Me.PNL_CTRL_MAIN.Size = New System.Drawing.Size(1072, 35)
        Me.PNL_CTRL_MAIN.TabIndex = 3
        '
        'TXT_ENT_DATE
        '
        Me.TXT_ENT_DATE.AllowSpinLoop = False
        Me.TXT_ENT_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_ENT_DATE.Calendar.DayNameLength = 1
        Me.TXT_ENT_DATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ENT_DATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ENT_DATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ENT_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_ENT_DATE.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_ENT_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_ENT_DATE.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_ENT_DATE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ENT_DATE.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_ENT_DATE.Location = New System.Drawing.Point(392, 9)
        Me.TXT_ENT_DATE.Name = "TXT_ENT_DATE"
        Me.TXT_ENT_DATE.Size = New System.Drawing.Size(99, 21)
        Me.TXT_ENT_DATE.TabIndex = 10
        Me.TXT_ENT_DATE.Tag = Nothing
        Me.TXT_ENT_DATE.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_ENT_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'BTN_VHENTRY
        '
        Me.BTN_VHENTRY.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_VHENTRY.Appearance.Options.UseFont = True
        Me.BTN_VHENTRY.Location = New System.Drawing.Point(591, 7)
        Me.BTN_VHENTRY.Name = "BTN_VHENTRY"
        Me.BTN_VHENTRY.Size = New System.Drawing.Size(152, 23)
        Me.BTN_VHENTRY.TabIndex = 1
        Me.BTN_VHENTRY.Text = "Normal Entry [Ctrl+T]"
        '
        'xtraSchoolReceipt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1072, 435)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Controls.Add(Me.PNL_CTRL_MAIN)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xtraSchoolReceipt"
        Me.ShowInTaskbar = False
        Me.Text = "xtraSchoolReceipt"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.PreFeesTotalGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QuarterComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VoucherNumberEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GRNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRE_FES_DETLS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ROLL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DIV.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_STD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BOOK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REMARK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_PRE_FEES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FEES_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FEES_FRM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VHDATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_STUDNT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_BANK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYL_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.TP_DYNMIC.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.TXT_MSG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FEE_FRM_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELALL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_STUDNT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CLASS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_RECEIPT.ResumeLayout(False)
        Me.TP_PREVIEW.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PNL_CTRL_MAIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_CTRL_MAIN.ResumeLayout(False)
        CType(Me.TXT_ENT_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
