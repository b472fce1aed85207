Partial Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraReceiptDetail))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl
        Me.CHK_BAL_PAYMT = New DevExpress.XtraEditors.CheckEdit
        Me.FLX_BIL_TOTAL = New C1.Win.C1FlexGrid.C1FlexGrid
        Me._FLX_HIDDEN = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TXT_CHQ_BALANCE = New DevExpress.XtraEditors.TextEdit
        Me.LBL_DETIL_BILL = New DevExpress.XtraEditors.LabelControl
        Me.LBL_PRE_PAY_BILS = New DevExpress.XtraEditors.LabelControl
        Me.TXT_CHQ_DT = New C1.Win.C1Input.C1DateEdit
        Me.FLX_OPAY = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl
        Me.TXT_BL_MONTHS = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_PCS = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_DATE = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_INAMT = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_PACKING = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_SDAYS = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_DHARA = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_INPDAY = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_INDAYS = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_INTRATE = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_DELVTO = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_REMKS = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_AGENT = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_BETAMT = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_AL = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_RECD = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_TDS = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_QTY = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BL_DAYS = New DevExpress.XtraEditors.TextEdit
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem39 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem40 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem44 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem47 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem45 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem41 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem43 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem46 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem42 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem38 = New DevExpress.XtraLayout.LayoutControlItem
        Me.STYLECTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.LBL_ADJ_BIL = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.FLX_PAY = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton
        Me.FLX_BILLS = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TXT_REMARKS = New DevExpress.XtraEditors.TextEdit
        Me.TXT_CHQ_AMT = New DevExpress.XtraEditors.TextEdit
        Me.TXT_CLG_DATE = New C1.Win.C1Input.C1DateEdit
        Me.TXT_CHQNO = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BOOK_BAL = New DevExpress.XtraEditors.TextEdit
        Me.TXT_VH_DATE = New C1.Win.C1Input.C1DateEdit
        Me.TXT_SLIPNO = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BILLNO = New DevExpress.XtraEditors.TextEdit
        Me.TXT_PARTY = New DevExpress.XtraEditors.TextEdit
        Me.TXT_BOOK = New DevExpress.XtraEditors.TextEdit
        Me.CMB_BANK = New DevExpress.XtraEditors.ComboBoxEdit
        Me.CMB_ALIAS = New DevExpress.XtraEditors.ComboBoxEdit
        Me.TXT_VOUCHER = New DevExpress.XtraEditors.SpinEdit
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem
        Me.SimpleSeparator2 = New DevExpress.XtraLayout.SimpleSeparator
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem53 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LOUT_FLX_HIDDEN = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem54 = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem
        Me.ALRT_CTRL = New DevExpress.XtraBars.Alerter.AlertControl(Me.components)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CHK_BAL_PAYMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_BIL_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._FLX_HIDDEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQ_BALANCE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQ_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_OPAY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.TXT_BL_MONTHS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_DATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_INAMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_PACKING.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_SDAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_DHARA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_INPDAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_INDAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_INTRATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_DELVTO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_REMKS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_AGENT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_BETAMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_AL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_RECD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_TDS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_QTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BL_DAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem47, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem46, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLECTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_PAY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_BILLS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REMARKS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQ_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CLG_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CHQNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BOOK_BAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VH_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SLIPNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BILLNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BOOK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_BANK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_ALIAS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VOUCHER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem53, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOUT_FLX_HIDDEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem54, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CHK_BAL_PAYMT)
        Me.LayoutControl1.Controls.Add(Me.FLX_BIL_TOTAL)
        Me.LayoutControl1.Controls.Add(Me._FLX_HIDDEN)
        Me.LayoutControl1.Controls.Add(Me.TXT_CHQ_BALANCE)
        Me.LayoutControl1.Controls.Add(Me.LBL_DETIL_BILL)
        Me.LayoutControl1.Controls.Add(Me.LBL_PRE_PAY_BILS)
        Me.LayoutControl1.Controls.Add(Me.TXT_CHQ_DT)
        Me.LayoutControl1.Controls.Add(Me.FLX_OPAY)
        Me.LayoutControl1.Controls.Add(Me.PanelControl1)
        Me.LayoutControl1.Controls.Add(Me.LBL_ADJ_BIL)
        Me.LayoutControl1.Controls.Add(Me.LabelControl1)
        Me.LayoutControl1.Controls.Add(Me.FLX_PAY)
        Me.LayoutControl1.Controls.Add(Me.BTN_PRINT)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.FLX_BILLS)
        Me.LayoutControl1.Controls.Add(Me.TXT_REMARKS)
        Me.LayoutControl1.Controls.Add(Me.TXT_CHQ_AMT)
        Me.LayoutControl1.Controls.Add(Me.TXT_CLG_DATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_CHQNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_BOOK_BAL)
        Me.LayoutControl1.Controls.Add(Me.TXT_VH_DATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_SLIPNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_BILLNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_PARTY)
        Me.LayoutControl1.Controls.Add(Me.TXT_BOOK)
        Me.LayoutControl1.Controls.Add(Me.CMB_BANK)
        Me.LayoutControl1.Controls.Add(Me.CMB_ALIAS)
        Me.LayoutControl1.Controls.Add(Me.TXT_VOUCHER)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(227, 249, 250, 350)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1123, 641)
        Me.LayoutControl1.StyleController = Me.STYLECTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CHK_BAL_PAYMT
        '
        Me.CHK_BAL_PAYMT.Location = New System.Drawing.Point(850, 32)
        Me.CHK_BAL_PAYMT.Name = "CHK_BAL_PAYMT"
        Me.CHK_BAL_PAYMT.Properties.Caption = "Consider bill balance as pa&yment amount"
        Me.CHK_BAL_PAYMT.Size = New System.Drawing.Size(267, 21)
        Me.CHK_BAL_PAYMT.StyleController = Me.LayoutControl1
        Me.CHK_BAL_PAYMT.TabIndex = 35
        Me.CHK_BAL_PAYMT.TabStop = False
        '
        'FLX_BIL_TOTAL
        '
        Me.FLX_BIL_TOTAL.BackColor = System.Drawing.Color.White
        Me.FLX_BIL_TOTAL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_BIL_TOTAL.ColumnInfo = "10,1,0,0,0,110,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FLX_BIL_TOTAL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_BIL_TOTAL.ForeColor = System.Drawing.Color.Black
        Me.FLX_BIL_TOTAL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_BIL_TOTAL.Location = New System.Drawing.Point(6, 382)
        Me.FLX_BIL_TOTAL.Name = "FLX_BIL_TOTAL"
        Me.FLX_BIL_TOTAL.Rows.DefaultSize = 22
        Me.FLX_BIL_TOTAL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_BIL_TOTAL.ShowCellLabels = True
        Me.FLX_BIL_TOTAL.ShowCursor = True
        Me.FLX_BIL_TOTAL.Size = New System.Drawing.Size(614, 29)
        Me.FLX_BIL_TOTAL.StyleInfo = resources.GetString("FLX_BIL_TOTAL.StyleInfo")
        Me.FLX_BIL_TOTAL.TabIndex = 13
        Me.FLX_BIL_TOTAL.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        '_FLX_HIDDEN
        '
        Me._FLX_HIDDEN.BackColor = System.Drawing.Color.White
        Me._FLX_HIDDEN.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me._FLX_HIDDEN.ColumnInfo = "10,1,0,0,0,110,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me._FLX_HIDDEN.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me._FLX_HIDDEN.ForeColor = System.Drawing.Color.Black
        Me._FLX_HIDDEN.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me._FLX_HIDDEN.Location = New System.Drawing.Point(6, 415)
        Me._FLX_HIDDEN.Name = "_FLX_HIDDEN"
        Me._FLX_HIDDEN.Rows.DefaultSize = 22
        Me._FLX_HIDDEN.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me._FLX_HIDDEN.ShowCellLabels = True
        Me._FLX_HIDDEN.ShowCursor = True
        Me._FLX_HIDDEN.Size = New System.Drawing.Size(1111, 20)
        Me._FLX_HIDDEN.StyleInfo = resources.GetString("_FLX_HIDDEN.StyleInfo")
        Me._FLX_HIDDEN.TabIndex = 4
        Me._FLX_HIDDEN.Visible = False
        Me._FLX_HIDDEN.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'TXT_CHQ_BALANCE
        '
        Me.TXT_CHQ_BALANCE.EditValue = "0.00"
        Me.TXT_CHQ_BALANCE.EnterMoveNextControl = True
        Me.TXT_CHQ_BALANCE.Location = New System.Drawing.Point(1037, 58)
        Me.TXT_CHQ_BALANCE.Name = "TXT_CHQ_BALANCE"
        Me.TXT_CHQ_BALANCE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CHQ_BALANCE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CHQ_BALANCE.Properties.ReadOnly = True
        Me.TXT_CHQ_BALANCE.Size = New System.Drawing.Size(80, 22)
        Me.TXT_CHQ_BALANCE.StyleController = Me.LayoutControl1
        Me.TXT_CHQ_BALANCE.TabIndex = 5
        Me.TXT_CHQ_BALANCE.TabStop = False
        '
        'LBL_DETIL_BILL
        '
        Me.LBL_DETIL_BILL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_DETIL_BILL.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LBL_DETIL_BILL.Location = New System.Drawing.Point(1038, 84)
        Me.LBL_DETIL_BILL.Name = "LBL_DETIL_BILL"
        Me.LBL_DETIL_BILL.Size = New System.Drawing.Size(79, 14)
        Me.LBL_DETIL_BILL.StyleController = Me.LayoutControl1
        Me.LBL_DETIL_BILL.TabIndex = 33
        Me.LBL_DETIL_BILL.Text = "Details of bill"
        '
        'LBL_PRE_PAY_BILS
        '
        Me.LBL_PRE_PAY_BILS.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PRE_PAY_BILS.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LBL_PRE_PAY_BILS.Location = New System.Drawing.Point(969, 439)
        Me.LBL_PRE_PAY_BILS.Name = "LBL_PRE_PAY_BILS"
        Me.LBL_PRE_PAY_BILS.Size = New System.Drawing.Size(148, 14)
        Me.LBL_PRE_PAY_BILS.StyleController = Me.LayoutControl1
        Me.LBL_PRE_PAY_BILS.TabIndex = 32
        Me.LBL_PRE_PAY_BILS.Text = "Previous payment of bill"
        '
        'TXT_CHQ_DT
        '
        Me.TXT_CHQ_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_CHQ_DT.Calendar.DayNameLength = 1
        Me.TXT_CHQ_DT.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CHQ_DT.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_DT.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CHQ_DT.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_CHQ_DT.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_CHQ_DT.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_CHQ_DT.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_CHQ_DT.Location = New System.Drawing.Point(473, 58)
        Me.TXT_CHQ_DT.Name = "TXT_CHQ_DT"
        Me.TXT_CHQ_DT.Size = New System.Drawing.Size(92, 21)
        Me.TXT_CHQ_DT.TabIndex = 10
        Me.TXT_CHQ_DT.Tag = Nothing
        Me.TXT_CHQ_DT.Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_CHQ_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'FLX_OPAY
        '
        Me.FLX_OPAY.BackColor = System.Drawing.Color.White
        Me.FLX_OPAY.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_OPAY.ColumnInfo = "10,1,0,0,0,110,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FLX_OPAY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_OPAY.ForeColor = System.Drawing.Color.Black
        Me.FLX_OPAY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_OPAY.Location = New System.Drawing.Point(623, 457)
        Me.FLX_OPAY.Name = "FLX_OPAY"
        Me.FLX_OPAY.Rows.DefaultSize = 22
        Me.FLX_OPAY.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_OPAY.ShowCellLabels = True
        Me.FLX_OPAY.ShowCursor = True
        Me.FLX_OPAY.Size = New System.Drawing.Size(494, 125)
        Me.FLX_OPAY.StyleInfo = resources.GetString("FLX_OPAY.StyleInfo")
        Me.FLX_OPAY.TabIndex = 4
        Me.FLX_OPAY.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LayoutControl2)
        Me.PanelControl1.Location = New System.Drawing.Point(624, 102)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(493, 309)
        Me.PanelControl1.TabIndex = 33
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_MONTHS)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_PCS)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_DATE)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_INAMT)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_PACKING)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_SDAYS)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_DHARA)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_INPDAY)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_INDAYS)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_INTRATE)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_DELVTO)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_REMKS)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_AGENT)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_BETAMT)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_AL)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_RECD)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_TDS)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_QTY)
        Me.LayoutControl2.Controls.Add(Me.TXT_BL_DAYS)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(2, 2)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(489, 305)
        Me.LayoutControl2.StyleController = Me.STYLECTRL
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'TXT_BL_MONTHS
        '
        Me.TXT_BL_MONTHS.EditValue = ""
        Me.TXT_BL_MONTHS.EnterMoveNextControl = True
        Me.TXT_BL_MONTHS.Location = New System.Drawing.Point(348, 185)
        Me.TXT_BL_MONTHS.Name = "TXT_BL_MONTHS"
        Me.TXT_BL_MONTHS.Properties.ReadOnly = True
        Me.TXT_BL_MONTHS.Size = New System.Drawing.Size(138, 22)
        Me.TXT_BL_MONTHS.StyleController = Me.LayoutControl2
        Me.TXT_BL_MONTHS.TabIndex = 13
        Me.TXT_BL_MONTHS.TabStop = False
        '
        'TXT_BL_PCS
        '
        Me.TXT_BL_PCS.EditValue = "0"
        Me.TXT_BL_PCS.EnterMoveNextControl = True
        Me.TXT_BL_PCS.Location = New System.Drawing.Point(348, 55)
        Me.TXT_BL_PCS.Name = "TXT_BL_PCS"
        Me.TXT_BL_PCS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_PCS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_PCS.Properties.ReadOnly = True
        Me.TXT_BL_PCS.Size = New System.Drawing.Size(138, 22)
        Me.TXT_BL_PCS.StyleController = Me.LayoutControl2
        Me.TXT_BL_PCS.TabIndex = 10
        Me.TXT_BL_PCS.TabStop = False
        '
        'TXT_BL_DATE
        '
        Me.TXT_BL_DATE.EditValue = ""
        Me.TXT_BL_DATE.EnterMoveNextControl = True
        Me.TXT_BL_DATE.Location = New System.Drawing.Point(79, 3)
        Me.TXT_BL_DATE.Name = "TXT_BL_DATE"
        Me.TXT_BL_DATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_DATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.TXT_BL_DATE.Properties.ReadOnly = True
        Me.TXT_BL_DATE.Size = New System.Drawing.Size(189, 22)
        Me.TXT_BL_DATE.StyleController = Me.LayoutControl2
        Me.TXT_BL_DATE.TabIndex = 12
        Me.TXT_BL_DATE.TabStop = False
        '
        'TXT_BL_INAMT
        '
        Me.TXT_BL_INAMT.EditValue = "0.00"
        Me.TXT_BL_INAMT.EnterMoveNextControl = True
        Me.TXT_BL_INAMT.Location = New System.Drawing.Point(79, 185)
        Me.TXT_BL_INAMT.Name = "TXT_BL_INAMT"
        Me.TXT_BL_INAMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_INAMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_INAMT.Properties.ReadOnly = True
        Me.TXT_BL_INAMT.Size = New System.Drawing.Size(189, 22)
        Me.TXT_BL_INAMT.StyleController = Me.LayoutControl2
        Me.TXT_BL_INAMT.TabIndex = 15
        Me.TXT_BL_INAMT.TabStop = False
        '
        'TXT_BL_PACKING
        '
        Me.TXT_BL_PACKING.EditValue = "0.00"
        Me.TXT_BL_PACKING.EnterMoveNextControl = True
        Me.TXT_BL_PACKING.Location = New System.Drawing.Point(79, 133)
        Me.TXT_BL_PACKING.Name = "TXT_BL_PACKING"
        Me.TXT_BL_PACKING.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_PACKING.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_PACKING.Properties.ReadOnly = True
        Me.TXT_BL_PACKING.Size = New System.Drawing.Size(189, 22)
        Me.TXT_BL_PACKING.StyleController = Me.LayoutControl2
        Me.TXT_BL_PACKING.TabIndex = 17
        Me.TXT_BL_PACKING.TabStop = False
        '
        'TXT_BL_SDAYS
        '
        Me.TXT_BL_SDAYS.EditValue = "0.00"
        Me.TXT_BL_SDAYS.EnterMoveNextControl = True
        Me.TXT_BL_SDAYS.Location = New System.Drawing.Point(348, 107)
        Me.TXT_BL_SDAYS.Name = "TXT_BL_SDAYS"
        Me.TXT_BL_SDAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_SDAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_SDAYS.Properties.ReadOnly = True
        Me.TXT_BL_SDAYS.Size = New System.Drawing.Size(138, 22)
        Me.TXT_BL_SDAYS.StyleController = Me.LayoutControl2
        Me.TXT_BL_SDAYS.TabIndex = 16
        Me.TXT_BL_SDAYS.TabStop = False
        '
        'TXT_BL_DHARA
        '
        Me.TXT_BL_DHARA.EditValue = "0.00"
        Me.TXT_BL_DHARA.EnterMoveNextControl = True
        Me.TXT_BL_DHARA.Location = New System.Drawing.Point(79, 107)
        Me.TXT_BL_DHARA.Name = "TXT_BL_DHARA"
        Me.TXT_BL_DHARA.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_DHARA.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_DHARA.Properties.ReadOnly = True
        Me.TXT_BL_DHARA.Size = New System.Drawing.Size(189, 22)
        Me.TXT_BL_DHARA.StyleController = Me.LayoutControl2
        Me.TXT_BL_DHARA.TabIndex = 15
        Me.TXT_BL_DHARA.TabStop = False
        '
        'TXT_BL_INPDAY
        '
        Me.TXT_BL_INPDAY.EditValue = "0.00"
        Me.TXT_BL_INPDAY.EnterMoveNextControl = True
        Me.TXT_BL_INPDAY.Location = New System.Drawing.Point(348, 159)
        Me.TXT_BL_INPDAY.Name = "TXT_BL_INPDAY"
        Me.TXT_BL_INPDAY.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_INPDAY.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_INPDAY.Properties.ReadOnly = True
        Me.TXT_BL_INPDAY.Size = New System.Drawing.Size(138, 22)
        Me.TXT_BL_INPDAY.StyleController = Me.LayoutControl2
        Me.TXT_BL_INPDAY.TabIndex = 16
        Me.TXT_BL_INPDAY.TabStop = False
        '
        'TXT_BL_INDAYS
        '
        Me.TXT_BL_INDAYS.EditValue = "0.00"
        Me.TXT_BL_INDAYS.EnterMoveNextControl = True
        Me.TXT_BL_INDAYS.Location = New System.Drawing.Point(79, 159)
        Me.TXT_BL_INDAYS.Name = "TXT_BL_INDAYS"
        Me.TXT_BL_INDAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_INDAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_INDAYS.Properties.ReadOnly = True
        Me.TXT_BL_INDAYS.Size = New System.Drawing.Size(189, 22)
        Me.TXT_BL_INDAYS.StyleController = Me.LayoutControl2
        Me.TXT_BL_INDAYS.TabIndex = 15
        Me.TXT_BL_INDAYS.TabStop = False
        '
        'TXT_BL_INTRATE
        '
        Me.TXT_BL_INTRATE.EditValue = "0.000"
        Me.TXT_BL_INTRATE.EnterMoveNextControl = True
        Me.TXT_BL_INTRATE.Location = New System.Drawing.Point(348, 133)
        Me.TXT_BL_INTRATE.Name = "TXT_BL_INTRATE"
        Me.TXT_BL_INTRATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_INTRATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_INTRATE.Properties.ReadOnly = True
        Me.TXT_BL_INTRATE.Size = New System.Drawing.Size(138, 22)
        Me.TXT_BL_INTRATE.StyleController = Me.LayoutControl2
        Me.TXT_BL_INTRATE.TabIndex = 14
        Me.TXT_BL_INTRATE.TabStop = False
        '
        'TXT_BL_DELVTO
        '
        Me.TXT_BL_DELVTO.EditValue = ""
        Me.TXT_BL_DELVTO.EnterMoveNextControl = True
        Me.TXT_BL_DELVTO.Location = New System.Drawing.Point(79, 263)
        Me.TXT_BL_DELVTO.Name = "TXT_BL_DELVTO"
        Me.TXT_BL_DELVTO.Properties.ReadOnly = True
        Me.TXT_BL_DELVTO.Size = New System.Drawing.Size(407, 22)
        Me.TXT_BL_DELVTO.StyleController = Me.LayoutControl2
        Me.TXT_BL_DELVTO.TabIndex = 12
        Me.TXT_BL_DELVTO.TabStop = False
        '
        'TXT_BL_REMKS
        '
        Me.TXT_BL_REMKS.EditValue = ""
        Me.TXT_BL_REMKS.EnterMoveNextControl = True
        Me.TXT_BL_REMKS.Location = New System.Drawing.Point(79, 211)
        Me.TXT_BL_REMKS.Name = "TXT_BL_REMKS"
        Me.TXT_BL_REMKS.Properties.ReadOnly = True
        Me.TXT_BL_REMKS.Size = New System.Drawing.Size(407, 22)
        Me.TXT_BL_REMKS.StyleController = Me.LayoutControl2
        Me.TXT_BL_REMKS.TabIndex = 11
        Me.TXT_BL_REMKS.TabStop = False
        '
        'TXT_BL_AGENT
        '
        Me.TXT_BL_AGENT.EditValue = ""
        Me.TXT_BL_AGENT.EnterMoveNextControl = True
        Me.TXT_BL_AGENT.Location = New System.Drawing.Point(79, 237)
        Me.TXT_BL_AGENT.Name = "TXT_BL_AGENT"
        Me.TXT_BL_AGENT.Properties.ReadOnly = True
        Me.TXT_BL_AGENT.Size = New System.Drawing.Size(407, 22)
        Me.TXT_BL_AGENT.StyleController = Me.LayoutControl2
        Me.TXT_BL_AGENT.TabIndex = 10
        Me.TXT_BL_AGENT.TabStop = False
        '
        'TXT_BL_BETAMT
        '
        Me.TXT_BL_BETAMT.EditValue = "0.00"
        Me.TXT_BL_BETAMT.EnterMoveNextControl = True
        Me.TXT_BL_BETAMT.Location = New System.Drawing.Point(348, 3)
        Me.TXT_BL_BETAMT.Name = "TXT_BL_BETAMT"
        Me.TXT_BL_BETAMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_BETAMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_BETAMT.Properties.ReadOnly = True
        Me.TXT_BL_BETAMT.Size = New System.Drawing.Size(138, 22)
        Me.TXT_BL_BETAMT.StyleController = Me.LayoutControl2
        Me.TXT_BL_BETAMT.TabIndex = 13
        Me.TXT_BL_BETAMT.TabStop = False
        '
        'TXT_BL_AL
        '
        Me.TXT_BL_AL.EditValue = "0.00"
        Me.TXT_BL_AL.EnterMoveNextControl = True
        Me.TXT_BL_AL.Location = New System.Drawing.Point(348, 29)
        Me.TXT_BL_AL.Name = "TXT_BL_AL"
        Me.TXT_BL_AL.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_AL.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_AL.Properties.ReadOnly = True
        Me.TXT_BL_AL.Size = New System.Drawing.Size(138, 22)
        Me.TXT_BL_AL.StyleController = Me.LayoutControl2
        Me.TXT_BL_AL.TabIndex = 13
        Me.TXT_BL_AL.TabStop = False
        '
        'TXT_BL_RECD
        '
        Me.TXT_BL_RECD.EditValue = "0.00"
        Me.TXT_BL_RECD.EnterMoveNextControl = True
        Me.TXT_BL_RECD.Location = New System.Drawing.Point(79, 29)
        Me.TXT_BL_RECD.Name = "TXT_BL_RECD"
        Me.TXT_BL_RECD.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_RECD.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_RECD.Properties.ReadOnly = True
        Me.TXT_BL_RECD.Size = New System.Drawing.Size(189, 22)
        Me.TXT_BL_RECD.StyleController = Me.LayoutControl2
        Me.TXT_BL_RECD.TabIndex = 12
        Me.TXT_BL_RECD.TabStop = False
        '
        'TXT_BL_TDS
        '
        Me.TXT_BL_TDS.EditValue = "0.00"
        Me.TXT_BL_TDS.EnterMoveNextControl = True
        Me.TXT_BL_TDS.Location = New System.Drawing.Point(79, 55)
        Me.TXT_BL_TDS.Name = "TXT_BL_TDS"
        Me.TXT_BL_TDS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_TDS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_TDS.Properties.ReadOnly = True
        Me.TXT_BL_TDS.Size = New System.Drawing.Size(189, 22)
        Me.TXT_BL_TDS.StyleController = Me.LayoutControl2
        Me.TXT_BL_TDS.TabIndex = 11
        Me.TXT_BL_TDS.TabStop = False
        '
        'TXT_BL_QTY
        '
        Me.TXT_BL_QTY.EditValue = "0.00"
        Me.TXT_BL_QTY.EnterMoveNextControl = True
        Me.TXT_BL_QTY.Location = New System.Drawing.Point(79, 81)
        Me.TXT_BL_QTY.Name = "TXT_BL_QTY"
        Me.TXT_BL_QTY.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_QTY.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_QTY.Properties.ReadOnly = True
        Me.TXT_BL_QTY.Size = New System.Drawing.Size(189, 22)
        Me.TXT_BL_QTY.StyleController = Me.LayoutControl2
        Me.TXT_BL_QTY.TabIndex = 10
        Me.TXT_BL_QTY.TabStop = False
        '
        'TXT_BL_DAYS
        '
        Me.TXT_BL_DAYS.EditValue = "0"
        Me.TXT_BL_DAYS.EnterMoveNextControl = True
        Me.TXT_BL_DAYS.Location = New System.Drawing.Point(348, 81)
        Me.TXT_BL_DAYS.Name = "TXT_BL_DAYS"
        Me.TXT_BL_DAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BL_DAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BL_DAYS.Properties.ReadOnly = True
        Me.TXT_BL_DAYS.Size = New System.Drawing.Size(138, 22)
        Me.TXT_BL_DAYS.StyleController = Me.LayoutControl2
        Me.TXT_BL_DAYS.TabIndex = 9
        Me.TXT_BL_DAYS.TabStop = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem35, Me.LayoutControlItem37, Me.LayoutControlItem39, Me.LayoutControlItem40, Me.LayoutControlItem36, Me.LayoutControlItem30, Me.LayoutControlItem44, Me.LayoutControlItem47, Me.LayoutControlItem45, Me.LayoutControlItem34, Me.LayoutControlItem32, Me.LayoutControlItem41, Me.LayoutControlItem43, Me.LayoutControlItem33, Me.LayoutControlItem31, Me.LayoutControlItem46, Me.LayoutControlItem29, Me.LayoutControlItem42, Me.LayoutControlItem38})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(489, 305)
        Me.LayoutControlGroup2.Text = "LayoutControlGroup2"
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem35.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem35.Control = Me.TXT_BL_AGENT
        Me.LayoutControlItem35.CustomizationFormText = "Agent:"
        Me.LayoutControlItem35.Location = New System.Drawing.Point(0, 234)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(487, 26)
        Me.LayoutControlItem35.Text = "Agent:"
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem37
        '
        Me.LayoutControlItem37.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem37.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem37.Control = Me.TXT_BL_DELVTO
        Me.LayoutControlItem37.CustomizationFormText = "Delivery to:"
        Me.LayoutControlItem37.Location = New System.Drawing.Point(0, 260)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(487, 43)
        Me.LayoutControlItem37.Text = "Delivery to:"
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem39
        '
        Me.LayoutControlItem39.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem39.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem39.Control = Me.TXT_BL_INDAYS
        Me.LayoutControlItem39.CustomizationFormText = "Int. Days:"
        Me.LayoutControlItem39.Location = New System.Drawing.Point(0, 156)
        Me.LayoutControlItem39.Name = "LayoutControlItem39"
        Me.LayoutControlItem39.Size = New System.Drawing.Size(269, 26)
        Me.LayoutControlItem39.Text = "Int. Days:"
        Me.LayoutControlItem39.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem40
        '
        Me.LayoutControlItem40.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem40.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem40.Control = Me.TXT_BL_INPDAY
        Me.LayoutControlItem40.CustomizationFormText = "Int./Day:"
        Me.LayoutControlItem40.Location = New System.Drawing.Point(269, 156)
        Me.LayoutControlItem40.Name = "LayoutControlItem40"
        Me.LayoutControlItem40.Size = New System.Drawing.Size(218, 26)
        Me.LayoutControlItem40.Text = "Int. Per Day:"
        Me.LayoutControlItem40.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem36
        '
        Me.LayoutControlItem36.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem36.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem36.Control = Me.TXT_BL_REMKS
        Me.LayoutControlItem36.CustomizationFormText = "Bill Remark: "
        Me.LayoutControlItem36.Location = New System.Drawing.Point(0, 208)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(487, 26)
        Me.LayoutControlItem36.Text = "Bill Remark: "
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem30.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem30.Control = Me.TXT_BL_QTY
        Me.LayoutControlItem30.CustomizationFormText = "Qty:"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(269, 26)
        Me.LayoutControlItem30.Text = "Quantity:"
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem44
        '
        Me.LayoutControlItem44.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem44.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem44.Control = Me.TXT_BL_INAMT
        Me.LayoutControlItem44.CustomizationFormText = "Int. Amt.:"
        Me.LayoutControlItem44.Location = New System.Drawing.Point(0, 182)
        Me.LayoutControlItem44.Name = "LayoutControlItem44"
        Me.LayoutControlItem44.Size = New System.Drawing.Size(269, 26)
        Me.LayoutControlItem44.Text = "Int. Amt.:"
        Me.LayoutControlItem44.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem47
        '
        Me.LayoutControlItem47.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem47.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem47.Control = Me.TXT_BL_MONTHS
        Me.LayoutControlItem47.CustomizationFormText = "Months:"
        Me.LayoutControlItem47.Location = New System.Drawing.Point(269, 182)
        Me.LayoutControlItem47.Name = "LayoutControlItem47"
        Me.LayoutControlItem47.Size = New System.Drawing.Size(218, 26)
        Me.LayoutControlItem47.Text = "Months:"
        Me.LayoutControlItem47.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem45
        '
        Me.LayoutControlItem45.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem45.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem45.Control = Me.TXT_BL_DATE
        Me.LayoutControlItem45.CustomizationFormText = "Bill Date:"
        Me.LayoutControlItem45.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem45.Name = "LayoutControlItem45"
        Me.LayoutControlItem45.Size = New System.Drawing.Size(269, 26)
        Me.LayoutControlItem45.Text = "Bill Date:"
        Me.LayoutControlItem45.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem34.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem34.Control = Me.TXT_BL_BETAMT
        Me.LayoutControlItem34.CustomizationFormText = "Current Pay:"
        Me.LayoutControlItem34.Location = New System.Drawing.Point(269, 0)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(218, 26)
        Me.LayoutControlItem34.Text = "Net Amount:"
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem32.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem32.Control = Me.TXT_BL_RECD
        Me.LayoutControlItem32.CustomizationFormText = "Received:"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(269, 26)
        Me.LayoutControlItem32.Text = "Received:"
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem41
        '
        Me.LayoutControlItem41.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem41.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem41.Control = Me.TXT_BL_DHARA
        Me.LayoutControlItem41.CustomizationFormText = "Dhara:"
        Me.LayoutControlItem41.Location = New System.Drawing.Point(0, 104)
        Me.LayoutControlItem41.Name = "LayoutControlItem41"
        Me.LayoutControlItem41.Size = New System.Drawing.Size(269, 26)
        Me.LayoutControlItem41.Text = "Dhara:"
        Me.LayoutControlItem41.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem43
        '
        Me.LayoutControlItem43.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem43.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem43.Control = Me.TXT_BL_PACKING
        Me.LayoutControlItem43.CustomizationFormText = "Packing:"
        Me.LayoutControlItem43.Location = New System.Drawing.Point(0, 130)
        Me.LayoutControlItem43.Name = "LayoutControlItem43"
        Me.LayoutControlItem43.Size = New System.Drawing.Size(269, 26)
        Me.LayoutControlItem43.Text = "Packing:"
        Me.LayoutControlItem43.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem33.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem33.Control = Me.TXT_BL_AL
        Me.LayoutControlItem33.CustomizationFormText = "Add/Less:"
        Me.LayoutControlItem33.Location = New System.Drawing.Point(269, 26)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(218, 26)
        Me.LayoutControlItem33.Text = "Add/Less:"
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem31.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem31.Control = Me.TXT_BL_TDS
        Me.LayoutControlItem31.CustomizationFormText = "TDS:"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(269, 26)
        Me.LayoutControlItem31.Text = "TDS:"
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem46
        '
        Me.LayoutControlItem46.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem46.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem46.Control = Me.TXT_BL_PCS
        Me.LayoutControlItem46.CustomizationFormText = "Pieces:"
        Me.LayoutControlItem46.Location = New System.Drawing.Point(269, 52)
        Me.LayoutControlItem46.Name = "LayoutControlItem46"
        Me.LayoutControlItem46.Size = New System.Drawing.Size(218, 26)
        Me.LayoutControlItem46.Text = "Pieces:"
        Me.LayoutControlItem46.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem29.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem29.Control = Me.TXT_BL_DAYS
        Me.LayoutControlItem29.CustomizationFormText = "Days:"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(269, 78)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(218, 26)
        Me.LayoutControlItem29.Text = "Days:"
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem42
        '
        Me.LayoutControlItem42.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem42.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem42.Control = Me.TXT_BL_SDAYS
        Me.LayoutControlItem42.CustomizationFormText = "Side Days:"
        Me.LayoutControlItem42.Location = New System.Drawing.Point(269, 104)
        Me.LayoutControlItem42.Name = "LayoutControlItem42"
        Me.LayoutControlItem42.Size = New System.Drawing.Size(218, 26)
        Me.LayoutControlItem42.Text = "Side Days:"
        Me.LayoutControlItem42.TextSize = New System.Drawing.Size(73, 16)
        '
        'LayoutControlItem38
        '
        Me.LayoutControlItem38.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem38.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem38.Control = Me.TXT_BL_INTRATE
        Me.LayoutControlItem38.CustomizationFormText = "Int. Rate:"
        Me.LayoutControlItem38.Location = New System.Drawing.Point(269, 130)
        Me.LayoutControlItem38.Name = "LayoutControlItem38"
        Me.LayoutControlItem38.Size = New System.Drawing.Size(218, 26)
        Me.LayoutControlItem38.Text = "Int. Rate:"
        Me.LayoutControlItem38.TextSize = New System.Drawing.Size(73, 16)
        '
        'STYLECTRL
        '
        Me.STYLECTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.Appearance.Options.UseFont = True
        Me.STYLECTRL.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLECTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLECTRL.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLECTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLECTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLECTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLECTRL.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYLECTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLECTRL.AppearanceReadOnly.BackColor = System.Drawing.Color.WhiteSmoke
        Me.STYLECTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYLECTRL.AppearanceReadOnly.ForeColor = System.Drawing.Color.Black
        Me.STYLECTRL.AppearanceReadOnly.Options.UseBackColor = True
        Me.STYLECTRL.AppearanceReadOnly.Options.UseFont = True
        Me.STYLECTRL.AppearanceReadOnly.Options.UseForeColor = True
        '
        'LBL_ADJ_BIL
        '
        Me.LBL_ADJ_BIL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ADJ_BIL.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_ADJ_BIL.Location = New System.Drawing.Point(6, 439)
        Me.LBL_ADJ_BIL.Name = "LBL_ADJ_BIL"
        Me.LBL_ADJ_BIL.Size = New System.Drawing.Size(202, 14)
        Me.LBL_ADJ_BIL.StyleController = Me.LayoutControl1
        Me.LBL_ADJ_BIL.TabIndex = 31
        Me.LBL_ADJ_BIL.Text = "Adjustments and payment of bill"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl1.Location = New System.Drawing.Point(6, 84)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(412, 14)
        Me.LabelControl1.StyleController = Me.LayoutControl1
        Me.LabelControl1.TabIndex = 30
        Me.LabelControl1.Text = "Bills, return vouchers and part entries | Esc locates to adjustments"
        '
        'FLX_PAY
        '
        Me.FLX_PAY.BackColor = System.Drawing.Color.White
        Me.FLX_PAY.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_PAY.ColumnInfo = "10,1,0,0,0,110,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FLX_PAY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_PAY.ForeColor = System.Drawing.Color.Black
        Me.FLX_PAY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_PAY.Location = New System.Drawing.Point(6, 457)
        Me.FLX_PAY.Name = "FLX_PAY"
        Me.FLX_PAY.Rows.DefaultSize = 22
        Me.FLX_PAY.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_PAY.ShowCellLabels = True
        Me.FLX_PAY.ShowCursor = True
        Me.FLX_PAY.Size = New System.Drawing.Size(613, 125)
        Me.FLX_PAY.StyleInfo = resources.GetString("FLX_PAY.StyleInfo")
        Me.FLX_PAY.TabIndex = 3
        Me.FLX_PAY.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(894, 612)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.Size = New System.Drawing.Size(110, 23)
        Me.BTN_PRINT.StyleController = Me.LayoutControl1
        Me.BTN_PRINT.TabIndex = 28
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(774, 612)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(116, 23)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 26
        Me.BTN_SAVE.Text = "Save [Ctrl+S] "
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(1008, 612)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(109, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 25
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'FLX_BILLS
        '
        Me.FLX_BILLS.BackColor = System.Drawing.Color.White
        Me.FLX_BILLS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_BILLS.ColumnInfo = "10,1,0,0,0,110,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FLX_BILLS.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_BILLS.ForeColor = System.Drawing.Color.Black
        Me.FLX_BILLS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_BILLS.Location = New System.Drawing.Point(6, 102)
        Me.FLX_BILLS.Name = "FLX_BILLS"
        Me.FLX_BILLS.Rows.DefaultSize = 22
        Me.FLX_BILLS.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_BILLS.ShowCellLabels = True
        Me.FLX_BILLS.ShowCursor = True
        Me.FLX_BILLS.Size = New System.Drawing.Size(614, 276)
        Me.FLX_BILLS.StyleInfo = resources.GetString("FLX_BILLS.StyleInfo")
        Me.FLX_BILLS.TabIndex = 12
        Me.FLX_BILLS.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'TXT_REMARKS
        '
        Me.TXT_REMARKS.Location = New System.Drawing.Point(91, 586)
        Me.TXT_REMARKS.Name = "TXT_REMARKS"
        Me.TXT_REMARKS.Size = New System.Drawing.Size(1026, 22)
        Me.TXT_REMARKS.StyleController = Me.LayoutControl1
        Me.TXT_REMARKS.TabIndex = 7
        '
        'TXT_CHQ_AMT
        '
        Me.TXT_CHQ_AMT.EditValue = "0.00"
        Me.TXT_CHQ_AMT.Location = New System.Drawing.Point(847, 58)
        Me.TXT_CHQ_AMT.Name = "TXT_CHQ_AMT"
        Me.TXT_CHQ_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CHQ_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CHQ_AMT.Properties.DisplayFormat.FormatString = "f2"
        Me.TXT_CHQ_AMT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_CHQ_AMT.Properties.EditFormat.FormatString = "f2"
        Me.TXT_CHQ_AMT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_CHQ_AMT.Properties.Mask.EditMask = "f2"
        Me.TXT_CHQ_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CHQ_AMT.Size = New System.Drawing.Size(101, 22)
        Me.TXT_CHQ_AMT.StyleController = Me.LayoutControl1
        Me.TXT_CHQ_AMT.TabIndex = 10
        '
        'TXT_CLG_DATE
        '
        Me.TXT_CLG_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_CLG_DATE.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_CLG_DATE.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_CLG_DATE.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_CLG_DATE.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_CLG_DATE.Location = New System.Drawing.Point(265, 58)
        Me.TXT_CLG_DATE.Name = "TXT_CLG_DATE"
        Me.TXT_CLG_DATE.Size = New System.Drawing.Size(119, 21)
        Me.TXT_CLG_DATE.TabIndex = 9
        Me.TXT_CLG_DATE.Tag = Nothing
        Me.TXT_CLG_DATE.Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_CLG_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_CHQNO
        '
        Me.TXT_CHQNO.EnterMoveNextControl = True
        Me.TXT_CHQNO.Location = New System.Drawing.Point(91, 58)
        Me.TXT_CHQNO.Name = "TXT_CHQNO"
        Me.TXT_CHQNO.Size = New System.Drawing.Size(85, 22)
        Me.TXT_CHQNO.StyleController = Me.LayoutControl1
        Me.TXT_CHQNO.TabIndex = 8
        '
        'TXT_BOOK_BAL
        '
        Me.TXT_BOOK_BAL.EditValue = "0.00"
        Me.TXT_BOOK_BAL.EnterMoveNextControl = True
        Me.TXT_BOOK_BAL.Location = New System.Drawing.Point(1038, 6)
        Me.TXT_BOOK_BAL.Name = "TXT_BOOK_BAL"
        Me.TXT_BOOK_BAL.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BOOK_BAL.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BOOK_BAL.Properties.ReadOnly = True
        Me.TXT_BOOK_BAL.Size = New System.Drawing.Size(79, 22)
        Me.TXT_BOOK_BAL.StyleController = Me.LayoutControl1
        Me.TXT_BOOK_BAL.TabIndex = 4
        Me.TXT_BOOK_BAL.TabStop = False
        '
        'TXT_VH_DATE
        '
        Me.TXT_VH_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_VH_DATE.Calendar.DayNameLength = 1
        Me.TXT_VH_DATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VH_DATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VH_DATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VH_DATE.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_VH_DATE.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_VH_DATE.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_VH_DATE.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_VH_DATE.Location = New System.Drawing.Point(265, 6)
        Me.TXT_VH_DATE.Name = "TXT_VH_DATE"
        Me.TXT_VH_DATE.Size = New System.Drawing.Size(119, 21)
        Me.TXT_VH_DATE.TabIndex = 1
        Me.TXT_VH_DATE.Tag = Nothing
        Me.TXT_VH_DATE.Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_VH_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_SLIPNO
        '
        Me.TXT_SLIPNO.EnterMoveNextControl = True
        Me.TXT_SLIPNO.Location = New System.Drawing.Point(473, 6)
        Me.TXT_SLIPNO.Name = "TXT_SLIPNO"
        Me.TXT_SLIPNO.Size = New System.Drawing.Size(92, 22)
        Me.TXT_SLIPNO.StyleController = Me.LayoutControl1
        Me.TXT_SLIPNO.TabIndex = 2
        '
        'TXT_BILLNO
        '
        Me.TXT_BILLNO.Location = New System.Drawing.Point(91, 32)
        Me.TXT_BILLNO.Name = "TXT_BILLNO"
        Me.TXT_BILLNO.Size = New System.Drawing.Size(85, 22)
        Me.TXT_BILLNO.StyleController = Me.LayoutControl1
        Me.TXT_BILLNO.TabIndex = 5
        '
        'TXT_PARTY
        '
        Me.TXT_PARTY.Location = New System.Drawing.Point(265, 32)
        Me.TXT_PARTY.Name = "TXT_PARTY"
        Me.TXT_PARTY.Size = New System.Drawing.Size(300, 22)
        Me.TXT_PARTY.StyleController = Me.LayoutControl1
        Me.TXT_PARTY.TabIndex = 6
        '
        'TXT_BOOK
        '
        Me.TXT_BOOK.Location = New System.Drawing.Point(654, 6)
        Me.TXT_BOOK.Name = "TXT_BOOK"
        Me.TXT_BOOK.Size = New System.Drawing.Size(295, 22)
        Me.TXT_BOOK.StyleController = Me.LayoutControl1
        Me.TXT_BOOK.TabIndex = 3
        '
        'CMB_BANK
        '
        Me.CMB_BANK.EnterMoveNextControl = True
        Me.CMB_BANK.Location = New System.Drawing.Point(654, 58)
        Me.CMB_BANK.Name = "CMB_BANK"
        Me.CMB_BANK.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_BANK.Size = New System.Drawing.Size(104, 22)
        Me.CMB_BANK.StyleController = Me.LayoutControl1
        Me.CMB_BANK.TabIndex = 11
        '
        'CMB_ALIAS
        '
        Me.CMB_ALIAS.EnterMoveNextControl = True
        Me.CMB_ALIAS.Location = New System.Drawing.Point(664, 32)
        Me.CMB_ALIAS.Name = "CMB_ALIAS"
        Me.CMB_ALIAS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_ALIAS.Size = New System.Drawing.Size(182, 22)
        Me.CMB_ALIAS.StyleController = Me.LayoutControl1
        Me.CMB_ALIAS.TabIndex = 7
        '
        'TXT_VOUCHER
        '
        Me.TXT_VOUCHER.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TXT_VOUCHER.EnterMoveNextControl = True
        Me.TXT_VOUCHER.Location = New System.Drawing.Point(91, 6)
        Me.TXT_VOUCHER.Name = "TXT_VOUCHER"
        Me.TXT_VOUCHER.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_VOUCHER.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_VOUCHER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TXT_VOUCHER.Properties.DisplayFormat.FormatString = "d"
        Me.TXT_VOUCHER.Properties.EditFormat.FormatString = "d"
        Me.TXT_VOUCHER.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.TXT_VOUCHER.Properties.Mask.EditMask = "d"
        Me.TXT_VOUCHER.Properties.MaxValue = New Decimal(New Integer() {5000000, 0, 0, 0})
        Me.TXT_VOUCHER.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TXT_VOUCHER.Properties.SpinStyle = DevExpress.XtraEditors.Controls.SpinStyles.Vertical
        Me.TXT_VOUCHER.Size = New System.Drawing.Size(85, 22)
        Me.TXT_VOUCHER.StyleController = Me.LayoutControl1
        Me.TXT_VOUCHER.TabIndex = 0
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem4, Me.LayoutControlItem6, Me.LayoutControlItem5, Me.LayoutControlItem2, Me.LayoutControlItem8, Me.LayoutControlItem3, Me.LayoutControlItem7, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem13, Me.LayoutControlItem12, Me.LayoutControlItem15, Me.LayoutControlItem20, Me.LayoutControlItem16, Me.LayoutControlItem21, Me.LayoutControlItem22, Me.SimpleSeparator1, Me.LayoutControlItem23, Me.SimpleSeparator2, Me.LayoutControlItem25, Me.LayoutControlItem24, Me.LayoutControlItem26, Me.LayoutControlItem27, Me.LayoutControlItem28, Me.LayoutControlItem53, Me.LOUT_FLX_HIDDEN, Me.LayoutControlItem14, Me.LayoutControlItem54, Me.EmptySpaceItem2, Me.EmptySpaceItem1, Me.LayoutControlItem17})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1123, 641)
        Me.LayoutControlGroup1.Text = "Root"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_VOUCHER
        Me.LayoutControlItem1.CustomizationFormText = "Voucher:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(174, 26)
        Me.LayoutControlItem1.Text = "Voucher:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.TXT_BILLNO
        Me.LayoutControlItem4.CustomizationFormText = "Bill No.:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(174, 26)
        Me.LayoutControlItem4.Text = "Bill No.:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.TXT_VH_DATE
        Me.LayoutControlItem6.CustomizationFormText = "Date:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(174, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(208, 26)
        Me.LayoutControlItem6.Text = "Date:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.TXT_SLIPNO
        Me.LayoutControlItem5.CustomizationFormText = "Slip No.:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(382, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(181, 26)
        Me.LayoutControlItem5.Text = "Slip No.:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.TXT_BOOK
        Me.LayoutControlItem2.CustomizationFormText = "Book:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(563, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(384, 26)
        Me.LayoutControlItem2.Text = "Book:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.TXT_BOOK_BAL
        Me.LayoutControlItem8.CustomizationFormText = "Balance:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(947, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(168, 26)
        Me.LayoutControlItem8.Text = "Balance:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.TXT_PARTY
        Me.LayoutControlItem3.CustomizationFormText = "Party:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(174, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(389, 26)
        Me.LayoutControlItem3.Text = "Party:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.CMB_ALIAS
        Me.LayoutControlItem7.CustomizationFormText = "Alias:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(573, 26)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(271, 26)
        Me.LayoutControlItem7.Text = "Alias:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(82, 16)
        Me.LayoutControlItem7.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.TXT_CHQNO
        Me.LayoutControlItem9.CustomizationFormText = "Cheque:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(174, 26)
        Me.LayoutControlItem9.Text = "Cheque:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.TXT_CLG_DATE
        Me.LayoutControlItem10.CustomizationFormText = "Chq. Date:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(174, 52)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(208, 26)
        Me.LayoutControlItem10.Text = "Clearing Date:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.TXT_CHQ_AMT
        Me.LayoutControlItem11.CustomizationFormText = "Amount:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(756, 52)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(190, 26)
        Me.LayoutControlItem11.Text = "Amount:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.FLX_BILLS
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 96)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(618, 280)
        Me.LayoutControlItem13.Text = "LayoutControlItem13"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextToControlDistance = 0
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.TXT_REMARKS
        Me.LayoutControlItem12.CustomizationFormText = "Remarks:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 580)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(1115, 26)
        Me.LayoutControlItem12.Text = "Remark:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.BTN_CLOSE
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(1002, 606)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(113, 27)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(113, 27)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(113, 27)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.Text = "LayoutControlItem15"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextToControlDistance = 0
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.BTN_PRINT
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(888, 606)
        Me.LayoutControlItem20.MaxSize = New System.Drawing.Size(114, 27)
        Me.LayoutControlItem20.MinSize = New System.Drawing.Size(114, 27)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(114, 27)
        Me.LayoutControlItem20.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem20.Text = "LayoutControlItem20"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextToControlDistance = 0
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.BTN_SAVE
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(768, 606)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(120, 27)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(120, 27)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(120, 27)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.Text = "LayoutControlItem16"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextToControlDistance = 0
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.FLX_PAY
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 451)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(617, 129)
        Me.LayoutControlItem21.Text = "LayoutControlItem21"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextToControlDistance = 0
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.LabelControl1
        Me.LayoutControlItem22.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(416, 18)
        Me.LayoutControlItem22.Text = "LayoutControlItem22"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextToControlDistance = 0
        Me.LayoutControlItem22.TextVisible = False
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SimpleSeparator1.CustomizationFormText = "SimpleSeparator1"
        Me.SimpleSeparator1.Location = New System.Drawing.Point(416, 78)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(616, 18)
        Me.SimpleSeparator1.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.SimpleSeparator1.Text = "SimpleSeparator1"
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.LBL_ADJ_BIL
        Me.LayoutControlItem23.CustomizationFormText = "LayoutControlItem23"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 433)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(206, 18)
        Me.LayoutControlItem23.Text = "LayoutControlItem23"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextToControlDistance = 0
        Me.LayoutControlItem23.TextVisible = False
        '
        'SimpleSeparator2
        '
        Me.SimpleSeparator2.AllowHotTrack = False
        Me.SimpleSeparator2.CustomizationFormText = "SimpleSeparator2"
        Me.SimpleSeparator2.Location = New System.Drawing.Point(206, 433)
        Me.SimpleSeparator2.Name = "SimpleSeparator2"
        Me.SimpleSeparator2.Size = New System.Drawing.Size(757, 18)
        Me.SimpleSeparator2.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.SimpleSeparator2.Text = "SimpleSeparator2"
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.PanelControl1
        Me.LayoutControlItem25.CustomizationFormText = "LayoutControlItem25"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(618, 96)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(497, 313)
        Me.LayoutControlItem25.Text = "LayoutControlItem25"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextToControlDistance = 0
        Me.LayoutControlItem25.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.FLX_OPAY
        Me.LayoutControlItem24.CustomizationFormText = "LayoutControlItem24"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(617, 451)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(498, 129)
        Me.LayoutControlItem24.Text = "LayoutControlItem24"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextToControlDistance = 0
        Me.LayoutControlItem24.TextVisible = False
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem26.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem26.Control = Me.TXT_CHQ_DT
        Me.LayoutControlItem26.CustomizationFormText = "Clearing Date:"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(382, 52)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(181, 26)
        Me.LayoutControlItem26.Text = "Chq. Date:"
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.LBL_PRE_PAY_BILS
        Me.LayoutControlItem27.CustomizationFormText = "LayoutControlItem27"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(963, 433)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(152, 18)
        Me.LayoutControlItem27.Text = "LayoutControlItem27"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem27.TextToControlDistance = 0
        Me.LayoutControlItem27.TextVisible = False
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.LBL_DETIL_BILL
        Me.LayoutControlItem28.CustomizationFormText = "LayoutControlItem28"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(1032, 78)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(83, 18)
        Me.LayoutControlItem28.Text = "LayoutControlItem28"
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem28.TextToControlDistance = 0
        Me.LayoutControlItem28.TextVisible = False
        '
        'LayoutControlItem53
        '
        Me.LayoutControlItem53.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem53.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem53.Control = Me.TXT_CHQ_BALANCE
        Me.LayoutControlItem53.CustomizationFormText = "Chq. Balance:"
        Me.LayoutControlItem53.Location = New System.Drawing.Point(946, 52)
        Me.LayoutControlItem53.Name = "LayoutControlItem53"
        Me.LayoutControlItem53.Size = New System.Drawing.Size(169, 26)
        Me.LayoutControlItem53.Text = "Chq. Balance:"
        Me.LayoutControlItem53.TextSize = New System.Drawing.Size(82, 16)
        '
        'LOUT_FLX_HIDDEN
        '
        Me.LOUT_FLX_HIDDEN.Control = Me._FLX_HIDDEN
        Me.LOUT_FLX_HIDDEN.CustomizationFormText = "LOUT_FLX_HIDDEN"
        Me.LOUT_FLX_HIDDEN.Location = New System.Drawing.Point(0, 409)
        Me.LOUT_FLX_HIDDEN.Name = "LOUT_FLX_HIDDEN"
        Me.LOUT_FLX_HIDDEN.Size = New System.Drawing.Size(1115, 24)
        Me.LOUT_FLX_HIDDEN.Text = "LOUT_FLX_HIDDEN"
        Me.LOUT_FLX_HIDDEN.TextSize = New System.Drawing.Size(0, 0)
        Me.LOUT_FLX_HIDDEN.TextToControlDistance = 0
        Me.LOUT_FLX_HIDDEN.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem14.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem14.Control = Me.CMB_BANK
        Me.LayoutControlItem14.CustomizationFormText = "Bank:"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(563, 52)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(193, 26)
        Me.LayoutControlItem14.Text = "Bank:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(82, 16)
        '
        'LayoutControlItem54
        '
        Me.LayoutControlItem54.Control = Me.FLX_BIL_TOTAL
        Me.LayoutControlItem54.CustomizationFormText = "LayoutControlItem54"
        Me.LayoutControlItem54.Location = New System.Drawing.Point(0, 376)
        Me.LayoutControlItem54.Name = "LayoutControlItem54"
        Me.LayoutControlItem54.Size = New System.Drawing.Size(618, 33)
        Me.LayoutControlItem54.Text = "LayoutControlItem54"
        Me.LayoutControlItem54.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem54.TextToControlDistance = 0
        Me.LayoutControlItem54.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(563, 26)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(10, 26)
        Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 606)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(768, 27)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.CHK_BAL_PAYMT
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(844, 26)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(271, 26)
        Me.LayoutControlItem17.Text = "LayoutControlItem17"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextToControlDistance = 0
        Me.LayoutControlItem17.TextVisible = False
        '
        'ALRT_CTRL
        '
        Me.ALRT_CTRL.AllowHotTrack = False
        Me.ALRT_CTRL.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ALRT_CTRL.AppearanceCaption.Options.UseFont = True
        Me.ALRT_CTRL.AppearanceHotTrackedText.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ALRT_CTRL.AppearanceHotTrackedText.Options.UseFont = True
        Me.ALRT_CTRL.AppearanceText.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ALRT_CTRL.AppearanceText.Options.UseFont = True
        Me.ALRT_CTRL.AutoHeight = True
        Me.ALRT_CTRL.FormLocation = DevExpress.XtraBars.Alerter.AlertFormLocation.TopRight
        Me.ALRT_CTRL.FormShowingEffect = DevExpress.XtraBars.Alerter.AlertFormShowingEffect.MoveVertical
        Me.ALRT_CTRL.ShowPinButton = False
        Me.ALRT_CTRL.ShowToolTips = False
        '
        'xtraReceiptDetail
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1123, 641)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "xtraReceiptDetail"
        Me.ShowInTaskbar = False
        Me.Text = "xtraReceipts"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CHK_BAL_PAYMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_BIL_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX_HIDDEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQ_BALANCE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQ_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_OPAY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.TXT_BL_MONTHS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_DATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_INAMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_PACKING.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_SDAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_DHARA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_INPDAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_INDAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_INTRATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_DELVTO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_REMKS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_AGENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_BETAMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_AL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_RECD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_TDS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_QTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BL_DAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem47, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem46, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLECTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_PAY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_BILLS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REMARKS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQ_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CLG_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CHQNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BOOK_BAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VH_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SLIPNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BILLNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BOOK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_BANK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_ALIAS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VOUCHER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem53, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOUT_FLX_HIDDEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem54, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
