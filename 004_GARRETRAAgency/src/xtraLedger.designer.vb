Partial Class xtraLedger
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraLedger))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.layoutMainCtrl = New DevExpress.XtraLayout.LayoutControl()
        Me.CHK_ETYPES = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.PBAR_SRCH = New DevExpress.XtraEditors.MarqueeProgressBarControl()
        Me.BTN_SRCH_SRCH = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_SRCH_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_SRCH_COL = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnLoadLedger = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_REFAC_GRP = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_AC_GRP = New DevExpress.XtraEditors.CheckEdit()
        Me.btnLoadTrans = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPreview = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_GRP_ON = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_COND_TEXT2 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_FLDS2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_OPERATR = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_COND_TEXT1 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_FLDS1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnLoad = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrint = New DevExpress.XtraEditors.SimpleButton()
        Me.btnBack = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_REP_TITLE = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_LAY_OUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TABCTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_MAINVIEW = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.flxTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flxLedger = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TP_PRN_VIEW = New DevExpress.XtraTab.XtraTabPage()
        Me.PRNTCTRL = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.CMB_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CHK_CMB_COMP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_TO_DT = New System.Windows.Forms.MaskedTextBox()
        Me.TXT_FRM_DT = New System.Windows.Forms.MaskedTextBox()
        Me.TXT_ACCOUNT = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_REFERENCE = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layctrl = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCTRL_SARCH = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutMainCtrl.SuspendLayout()
        CType(Me.CHK_ETYPES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR_SRCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SRCH_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SRCH_COL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_REFAC_GRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_AC_GRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_GRP_ON.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_COND_TEXT2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_TYPE2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_FLDS2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_OPERATR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_COND_TEXT1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_TYPE1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_FLDS1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REP_TITLE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAY_OUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TABCTRL.SuspendLayout()
        Me.TP_MAINVIEW.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.flxTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_PRN_VIEW.SuspendLayout()
        CType(Me.CMB_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CMB_COMP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ACCOUNT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REFERENCE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layctrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCTRL_SARCH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.GroupControl1)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1031, 425)
        Me.LayoutControl1.TabIndex = 4
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.layoutMainCtrl)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(1023, 417)
        Me.GroupControl1.TabIndex = 4
        Me.GroupControl1.Text = "GroupControl1"
        '
        'layoutMainCtrl
        '
        Me.layoutMainCtrl.Controls.Add(Me.CHK_ETYPES)
        Me.layoutMainCtrl.Controls.Add(Me.PBAR_SRCH)
        Me.layoutMainCtrl.Controls.Add(Me.BTN_SRCH_SRCH)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_SRCH_TXT)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_SRCH_COL)
        Me.layoutMainCtrl.Controls.Add(Me.btnLoadLedger)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_REFAC_GRP)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_AC_GRP)
        Me.layoutMainCtrl.Controls.Add(Me.btnLoadTrans)
        Me.layoutMainCtrl.Controls.Add(Me.btnPreview)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_GRP_ON)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_OPERATR)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT1)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE1)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS1)
        Me.layoutMainCtrl.Controls.Add(Me.btnClose)
        Me.layoutMainCtrl.Controls.Add(Me.btnLoad)
        Me.layoutMainCtrl.Controls.Add(Me.btnPrint)
        Me.layoutMainCtrl.Controls.Add(Me.btnBack)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_REP_TITLE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_LAY_OUT)
        Me.layoutMainCtrl.Controls.Add(Me.TABCTRL)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_TYPE)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_CMB_COMP)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_TO_DT)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_FRM_DT)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_ACCOUNT)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_REFERENCE)
        Me.layoutMainCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutMainCtrl.Location = New System.Drawing.Point(2, 2)
        Me.layoutMainCtrl.Name = "layoutMainCtrl"
        Me.layoutMainCtrl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(347, 221, 250, 350))
        Me.layoutMainCtrl.OptionsFocus.EnableAutoTabOrder = False
        Me.layoutMainCtrl.Root = Me.LayoutControlGroup2
        Me.layoutMainCtrl.Size = New System.Drawing.Size(1019, 413)
        Me.layoutMainCtrl.TabIndex = 0
        Me.layoutMainCtrl.Text = "LayoutControl2"
        '
        'CHK_ETYPES
        '
        Me.CHK_ETYPES.EnterMoveNextControl = True
        Me.CHK_ETYPES.Location = New System.Drawing.Point(87, 80)
        Me.CHK_ETYPES.Name = "CHK_ETYPES"
        Me.CHK_ETYPES.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ETYPES.Properties.Appearance.Options.UseFont = True
        Me.CHK_ETYPES.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ETYPES.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CHK_ETYPES.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ETYPES.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CHK_ETYPES.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ETYPES.Properties.AppearanceFocused.Options.UseFont = True
        Me.CHK_ETYPES.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ETYPES.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CHK_ETYPES.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CHK_ETYPES.Size = New System.Drawing.Size(402, 22)
        Me.CHK_ETYPES.StyleController = Me.layoutMainCtrl
        Me.CHK_ETYPES.TabIndex = 6
        '
        'PBAR_SRCH
        '
        Me.PBAR_SRCH.EditValue = 0
        Me.PBAR_SRCH.Location = New System.Drawing.Point(831, 126)
        Me.PBAR_SRCH.Name = "PBAR_SRCH"
        Me.PBAR_SRCH.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR_SRCH.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR_SRCH.Size = New System.Drawing.Size(178, 25)
        Me.PBAR_SRCH.StyleController = Me.layoutMainCtrl
        Me.PBAR_SRCH.TabIndex = 27
        Me.PBAR_SRCH.TabStop = True
        '
        'BTN_SRCH_SRCH
        '
        Me.BTN_SRCH_SRCH.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SRCH_SRCH.Appearance.Options.UseFont = True
        Me.BTN_SRCH_SRCH.Location = New System.Drawing.Point(945, 89)
        Me.BTN_SRCH_SRCH.Name = "BTN_SRCH_SRCH"
        Me.BTN_SRCH_SRCH.Size = New System.Drawing.Size(64, 23)
        Me.BTN_SRCH_SRCH.StyleController = Me.layoutMainCtrl
        Me.BTN_SRCH_SRCH.TabIndex = 8
        Me.BTN_SRCH_SRCH.Text = "Next [F3]"
        '
        'TXT_SRCH_TXT
        '
        Me.TXT_SRCH_TXT.EnterMoveNextControl = True
        Me.TXT_SRCH_TXT.Location = New System.Drawing.Point(831, 57)
        Me.TXT_SRCH_TXT.Name = "TXT_SRCH_TXT"
        Me.TXT_SRCH_TXT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SRCH_TXT.Properties.Appearance.Options.UseFont = True
        Me.TXT_SRCH_TXT.Size = New System.Drawing.Size(178, 22)
        Me.TXT_SRCH_TXT.StyleController = Me.layoutMainCtrl
        Me.TXT_SRCH_TXT.TabIndex = 25
        '
        'CMB_SRCH_COL
        '
        Me.CMB_SRCH_COL.EnterMoveNextControl = True
        Me.CMB_SRCH_COL.Location = New System.Drawing.Point(911, 31)
        Me.CMB_SRCH_COL.Name = "CMB_SRCH_COL"
        Me.CMB_SRCH_COL.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SRCH_COL.Properties.Appearance.Options.UseFont = True
        Me.CMB_SRCH_COL.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SRCH_COL.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SRCH_COL.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SRCH_COL.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SRCH_COL.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SRCH_COL.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SRCH_COL.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SRCH_COL.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SRCH_COL.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SRCH_COL.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys))
        Me.CMB_SRCH_COL.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_SRCH_COL.Size = New System.Drawing.Size(98, 22)
        Me.CMB_SRCH_COL.StyleController = Me.layoutMainCtrl
        Me.CMB_SRCH_COL.TabIndex = 18
        '
        'btnLoadLedger
        '
        Me.btnLoadLedger.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadLedger.Appearance.Options.UseFont = True
        Me.btnLoadLedger.Location = New System.Drawing.Point(368, 388)
        Me.btnLoadLedger.Name = "btnLoadLedger"
        Me.btnLoadLedger.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnLoadLedger.Size = New System.Drawing.Size(126, 22)
        Me.btnLoadLedger.StyleController = Me.layoutMainCtrl
        Me.btnLoadLedger.TabIndex = 9
        Me.btnLoadLedger.Text = "Ledger [Shift+Enter]"
        '
        'CHK_REFAC_GRP
        '
        Me.CHK_REFAC_GRP.EnterMoveNextControl = True
        Me.CHK_REFAC_GRP.Location = New System.Drawing.Point(217, 52)
        Me.CHK_REFAC_GRP.Name = "CHK_REFAC_GRP"
        Me.CHK_REFAC_GRP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_REFAC_GRP.Properties.Appearance.Options.UseFont = True
        Me.CHK_REFAC_GRP.Properties.Caption = "Group-&wise"
        Me.CHK_REFAC_GRP.Size = New System.Drawing.Size(88, 20)
        Me.CHK_REFAC_GRP.StyleController = Me.layoutMainCtrl
        Me.CHK_REFAC_GRP.TabIndex = 3
        '
        'CHK_AC_GRP
        '
        Me.CHK_AC_GRP.EnterMoveNextControl = True
        Me.CHK_AC_GRP.Location = New System.Drawing.Point(217, 28)
        Me.CHK_AC_GRP.Name = "CHK_AC_GRP"
        Me.CHK_AC_GRP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_AC_GRP.Properties.Appearance.Options.UseFont = True
        Me.CHK_AC_GRP.Properties.Caption = "&Group-wise"
        Me.CHK_AC_GRP.Size = New System.Drawing.Size(88, 20)
        Me.CHK_AC_GRP.StyleController = Me.layoutMainCtrl
        Me.CHK_AC_GRP.TabIndex = 1
        '
        'btnLoadTrans
        '
        Me.btnLoadTrans.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadTrans.Appearance.Options.UseFont = True
        Me.btnLoadTrans.Location = New System.Drawing.Point(236, 388)
        Me.btnLoadTrans.Name = "btnLoadTrans"
        Me.btnLoadTrans.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnLoadTrans.Size = New System.Drawing.Size(128, 22)
        Me.btnLoadTrans.StyleController = Me.layoutMainCtrl
        Me.btnLoadTrans.TabIndex = 8
        Me.btnLoadTrans.Text = "Load [Ctrl+Enter]"
        '
        'btnPreview
        '
        Me.btnPreview.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreview.Appearance.Options.UseFont = True
        Me.btnPreview.Location = New System.Drawing.Point(638, 388)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnPreview.Size = New System.Drawing.Size(116, 22)
        Me.btnPreview.StyleController = Me.layoutMainCtrl
        Me.btnPreview.TabIndex = 7
        Me.btnPreview.Text = "Preview [Ctrl+F5]"
        '
        'CMB_GRP_ON
        '
        Me.CMB_GRP_ON.EnterMoveNextControl = True
        Me.CMB_GRP_ON.Location = New System.Drawing.Point(573, 54)
        Me.CMB_GRP_ON.Name = "CMB_GRP_ON"
        Me.CMB_GRP_ON.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_GRP_ON.Properties.Appearance.Options.UseFont = True
        Me.CMB_GRP_ON.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_GRP_ON.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_GRP_ON.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_GRP_ON.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_GRP_ON.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_GRP_ON.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_GRP_ON.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_GRP_ON.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_GRP_ON.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_GRP_ON.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys))
        Me.CMB_GRP_ON.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_GRP_ON.Size = New System.Drawing.Size(243, 22)
        Me.CMB_GRP_ON.StyleController = Me.layoutMainCtrl
        Me.CMB_GRP_ON.TabIndex = 8
        '
        'TXT_COND_TEXT2
        '
        Me.TXT_COND_TEXT2.EnterMoveNextControl = True
        Me.TXT_COND_TEXT2.Location = New System.Drawing.Point(642, 106)
        Me.TXT_COND_TEXT2.Name = "TXT_COND_TEXT2"
        Me.TXT_COND_TEXT2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_COND_TEXT2.Properties.Appearance.Options.UseFont = True
        Me.TXT_COND_TEXT2.Size = New System.Drawing.Size(174, 22)
        Me.TXT_COND_TEXT2.StyleController = Me.layoutMainCtrl
        Me.TXT_COND_TEXT2.TabIndex = 16
        '
        'CMB_COND_TYPE2
        '
        Me.CMB_COND_TYPE2.EnterMoveNextControl = True
        Me.CMB_COND_TYPE2.Location = New System.Drawing.Point(551, 106)
        Me.CMB_COND_TYPE2.Name = "CMB_COND_TYPE2"
        Me.CMB_COND_TYPE2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE2.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_TYPE2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_TYPE2.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE2.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_TYPE2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE2.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_TYPE2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_TYPE2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_TYPE2.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys))
        Me.CMB_COND_TYPE2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_COND_TYPE2.Size = New System.Drawing.Size(87, 22)
        Me.CMB_COND_TYPE2.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_TYPE2.TabIndex = 15
        '
        'CMB_COND_FLDS2
        '
        Me.CMB_COND_FLDS2.EnterMoveNextControl = True
        Me.CMB_COND_FLDS2.Location = New System.Drawing.Point(389, 106)
        Me.CMB_COND_FLDS2.Name = "CMB_COND_FLDS2"
        Me.CMB_COND_FLDS2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS2.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_FLDS2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_FLDS2.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS2.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_FLDS2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS2.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_FLDS2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_FLDS2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_FLDS2.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys))
        Me.CMB_COND_FLDS2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_COND_FLDS2.Size = New System.Drawing.Size(158, 22)
        Me.CMB_COND_FLDS2.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_FLDS2.TabIndex = 14
        '
        'CMB_COND_OPERATR
        '
        Me.CMB_COND_OPERATR.EnterMoveNextControl = True
        Me.CMB_COND_OPERATR.Location = New System.Drawing.Point(255, 106)
        Me.CMB_COND_OPERATR.Name = "CMB_COND_OPERATR"
        Me.CMB_COND_OPERATR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_OPERATR.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_OPERATR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_OPERATR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_OPERATR.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_OPERATR.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_OPERATR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_OPERATR.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_OPERATR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_OPERATR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_OPERATR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_OPERATR.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys))
        Me.CMB_COND_OPERATR.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_COND_OPERATR.Size = New System.Drawing.Size(50, 22)
        Me.CMB_COND_OPERATR.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_OPERATR.TabIndex = 13
        '
        'TXT_COND_TEXT1
        '
        Me.TXT_COND_TEXT1.EnterMoveNextControl = True
        Me.TXT_COND_TEXT1.Location = New System.Drawing.Point(201, 106)
        Me.TXT_COND_TEXT1.Name = "TXT_COND_TEXT1"
        Me.TXT_COND_TEXT1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_COND_TEXT1.Properties.Appearance.Options.UseFont = True
        Me.TXT_COND_TEXT1.Size = New System.Drawing.Size(50, 22)
        Me.TXT_COND_TEXT1.StyleController = Me.layoutMainCtrl
        Me.TXT_COND_TEXT1.TabIndex = 12
        '
        'CMB_COND_TYPE1
        '
        Me.CMB_COND_TYPE1.EnterMoveNextControl = True
        Me.CMB_COND_TYPE1.Location = New System.Drawing.Point(147, 106)
        Me.CMB_COND_TYPE1.Name = "CMB_COND_TYPE1"
        Me.CMB_COND_TYPE1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE1.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_TYPE1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_TYPE1.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE1.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_TYPE1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE1.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_TYPE1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_TYPE1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_TYPE1.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys))
        Me.CMB_COND_TYPE1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_COND_TYPE1.Size = New System.Drawing.Size(50, 22)
        Me.CMB_COND_TYPE1.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_TYPE1.TabIndex = 11
        '
        'CMB_COND_FLDS1
        '
        Me.CMB_COND_FLDS1.EnterMoveNextControl = True
        Me.CMB_COND_FLDS1.Location = New System.Drawing.Point(87, 106)
        Me.CMB_COND_FLDS1.Name = "CMB_COND_FLDS1"
        Me.CMB_COND_FLDS1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS1.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_FLDS1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_FLDS1.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS1.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_FLDS1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS1.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_FLDS1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_FLDS1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_FLDS1.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.Alt), System.Windows.Forms.Keys))
        Me.CMB_COND_FLDS1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_COND_FLDS1.Size = New System.Drawing.Size(56, 22)
        Me.CMB_COND_FLDS1.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_FLDS1.TabIndex = 10
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(889, 388)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnClose.Size = New System.Drawing.Size(127, 22)
        Me.btnClose.StyleController = Me.layoutMainCtrl
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close [F9]"
        '
        'btnLoad
        '
        Me.btnLoad.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoad.Appearance.Options.UseFont = True
        Me.btnLoad.Location = New System.Drawing.Point(758, 388)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnLoad.Size = New System.Drawing.Size(127, 22)
        Me.btnLoad.StyleController = Me.layoutMainCtrl
        Me.btnLoad.TabIndex = 6
        Me.btnLoad.Text = "Load [F5]"
        '
        'btnPrint
        '
        Me.btnPrint.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Appearance.Options.UseFont = True
        Me.btnPrint.Location = New System.Drawing.Point(498, 388)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnPrint.Size = New System.Drawing.Size(136, 22)
        Me.btnPrint.StyleController = Me.layoutMainCtrl
        Me.btnPrint.TabIndex = 7
        Me.btnPrint.Text = "Print [Ctrl+P]"
        '
        'btnBack
        '
        Me.btnBack.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Appearance.Options.UseFont = True
        Me.btnBack.Location = New System.Drawing.Point(97, 388)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnBack.Size = New System.Drawing.Size(135, 22)
        Me.btnBack.StyleController = Me.layoutMainCtrl
        Me.btnBack.TabIndex = 7
        Me.btnBack.Text = "Back [Esc]"
        '
        'TXT_REP_TITLE
        '
        Me.TXT_REP_TITLE.EnterMoveNextControl = True
        Me.TXT_REP_TITLE.Location = New System.Drawing.Point(83, 136)
        Me.TXT_REP_TITLE.Name = "TXT_REP_TITLE"
        Me.TXT_REP_TITLE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REP_TITLE.Properties.Appearance.Options.UseFont = True
        Me.TXT_REP_TITLE.Size = New System.Drawing.Size(381, 22)
        Me.TXT_REP_TITLE.StyleController = Me.layoutMainCtrl
        Me.TXT_REP_TITLE.TabIndex = 17
        '
        'CMB_LAY_OUT
        '
        Me.CMB_LAY_OUT.EnterMoveNextControl = True
        Me.CMB_LAY_OUT.Location = New System.Drawing.Point(548, 136)
        Me.CMB_LAY_OUT.Name = "CMB_LAY_OUT"
        Me.CMB_LAY_OUT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAY_OUT.Properties.Appearance.Options.UseFont = True
        Me.CMB_LAY_OUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAY_OUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_LAY_OUT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAY_OUT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_LAY_OUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAY_OUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_LAY_OUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAY_OUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_LAY_OUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAY_OUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_LAY_OUT.Size = New System.Drawing.Size(272, 22)
        Me.CMB_LAY_OUT.StyleController = Me.layoutMainCtrl
        Me.CMB_LAY_OUT.TabIndex = 18
        '
        'TABCTRL
        '
        Me.TABCTRL.Location = New System.Drawing.Point(3, 162)
        Me.TABCTRL.Name = "TABCTRL"
        Me.TABCTRL.SelectedTabPage = Me.TP_MAINVIEW
        Me.TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.[False]
        Me.TABCTRL.Size = New System.Drawing.Size(1013, 222)
        Me.TABCTRL.TabIndex = 7
        Me.TABCTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_MAINVIEW, Me.TP_PRN_VIEW})
        '
        'TP_MAINVIEW
        '
        Me.TP_MAINVIEW.Controls.Add(Me.LayoutControl3)
        Me.TP_MAINVIEW.Name = "TP_MAINVIEW"
        Me.TP_MAINVIEW.Size = New System.Drawing.Size(1011, 197)
        Me.TP_MAINVIEW.Text = "MAIN VIEW"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.flxTotal)
        Me.LayoutControl3.Controls.Add(Me.flxLedger)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(357, 198, 250, 350))
        Me.LayoutControl3.Root = Me.LayoutControlGroup3
        Me.LayoutControl3.Size = New System.Drawing.Size(1011, 197)
        Me.LayoutControl3.TabIndex = 0
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'flxTotal
        '
        Me.flxTotal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxTotal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxTotal.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.flxTotal.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxTotal.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flxTotal.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxTotal.Location = New System.Drawing.Point(3, 170)
        Me.flxTotal.Name = "flxTotal"
        Me.flxTotal.Rows.DefaultSize = 22
        Me.flxTotal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxTotal.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.WhenEditing
        Me.flxTotal.ShowCellLabels = True
        Me.flxTotal.ShowCursor = True
        Me.flxTotal.ShowErrors = True
        Me.flxTotal.Size = New System.Drawing.Size(1005, 24)
        Me.flxTotal.StyleInfo = resources.GetString("flxTotal.StyleInfo")
        Me.flxTotal.TabIndex = 6
        Me.flxTotal.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flxLedger
        '
        Me.flxLedger.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxLedger.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxLedger.ColumnInfo = "0,0,0,0,0,110,Columns:"
        Me.flxLedger.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxLedger.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flxLedger.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxLedger.Location = New System.Drawing.Point(3, 3)
        Me.flxLedger.Name = "flxLedger"
        Me.flxLedger.Rows.DefaultSize = 22
        Me.flxLedger.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxLedger.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.WhenEditing
        Me.flxLedger.ShowCellLabels = True
        Me.flxLedger.ShowCursor = True
        Me.flxLedger.ShowErrors = True
        Me.flxLedger.Size = New System.Drawing.Size(1005, 163)
        Me.flxLedger.StyleInfo = resources.GetString("flxLedger.StyleInfo")
        Me.flxLedger.TabIndex = 5
        Me.flxLedger.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem16})
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1011, 197)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.flxLedger
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(1009, 167)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.flxTotal
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 167)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(0, 28)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(104, 28)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(1009, 28)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'TP_PRN_VIEW
        '
        Me.TP_PRN_VIEW.Controls.Add(Me.PRNTCTRL)
        Me.TP_PRN_VIEW.Name = "TP_PRN_VIEW"
        Me.TP_PRN_VIEW.Size = New System.Drawing.Size(1011, 197)
        Me.TP_PRN_VIEW.Text = "PRN VIEW"
        '
        'PRNTCTRL
        '
        Me.PRNTCTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.PRNTCTRL.Appearance.Options.UseFont = True
        Me.PRNTCTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PRNTCTRL.Location = New System.Drawing.Point(0, 0)
        Me.PRNTCTRL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PRNTCTRL.Name = "PRNTCTRL"
        Me.PRNTCTRL.Size = New System.Drawing.Size(1011, 197)
        Me.PRNTCTRL.TabIndex = 0
        '
        'CMB_TYPE
        '
        Me.CMB_TYPE.EnterMoveNextControl = True
        Me.CMB_TYPE.Location = New System.Drawing.Point(573, 80)
        Me.CMB_TYPE.Name = "CMB_TYPE"
        Me.CMB_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_TYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_TYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_TYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_TYPE.Properties.Items.AddRange(New Object() {"Whole", "Tallied", "Pending"})
        Me.CMB_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_TYPE.Size = New System.Drawing.Size(243, 22)
        Me.CMB_TYPE.StyleController = Me.layoutMainCtrl
        Me.CMB_TYPE.TabIndex = 9
        '
        'CHK_CMB_COMP
        '
        Me.CHK_CMB_COMP.EnterMoveNextControl = True
        Me.CHK_CMB_COMP.Location = New System.Drawing.Point(573, 28)
        Me.CHK_CMB_COMP.Name = "CHK_CMB_COMP"
        Me.CHK_CMB_COMP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_COMP.Properties.Appearance.Options.UseFont = True
        Me.CHK_CMB_COMP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_COMP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CHK_CMB_COMP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_COMP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CHK_CMB_COMP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_COMP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CHK_CMB_COMP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_COMP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CHK_CMB_COMP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CHK_CMB_COMP.Size = New System.Drawing.Size(243, 22)
        Me.CHK_CMB_COMP.StyleController = Me.layoutMainCtrl
        Me.CHK_CMB_COMP.TabIndex = 7
        '
        'TXT_TO_DT
        '
        Me.TXT_TO_DT.Culture = New System.Globalization.CultureInfo("")
        Me.TXT_TO_DT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TO_DT.ForeColor = System.Drawing.Color.Black
        Me.TXT_TO_DT.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.TXT_TO_DT.Location = New System.Drawing.Point(389, 52)
        Me.TXT_TO_DT.Mask = "00/00/0000"
        Me.TXT_TO_DT.Name = "TXT_TO_DT"
        Me.TXT_TO_DT.Size = New System.Drawing.Size(100, 24)
        Me.TXT_TO_DT.TabIndex = 5
        Me.TXT_TO_DT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TXT_TO_DT.ValidatingType = GetType(Date)
        '
        'TXT_FRM_DT
        '
        Me.TXT_FRM_DT.Culture = New System.Globalization.CultureInfo("")
        Me.TXT_FRM_DT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FRM_DT.ForeColor = System.Drawing.Color.Black
        Me.TXT_FRM_DT.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.TXT_FRM_DT.Location = New System.Drawing.Point(389, 28)
        Me.TXT_FRM_DT.Mask = "00/00/0000"
        Me.TXT_FRM_DT.Name = "TXT_FRM_DT"
        Me.TXT_FRM_DT.Size = New System.Drawing.Size(100, 20)
        Me.TXT_FRM_DT.TabIndex = 4
        Me.TXT_FRM_DT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TXT_FRM_DT.ValidatingType = GetType(Date)
        '
        'TXT_ACCOUNT
        '
        Me.TXT_ACCOUNT.Location = New System.Drawing.Point(87, 28)
        Me.TXT_ACCOUNT.Name = "TXT_ACCOUNT"
        Me.TXT_ACCOUNT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ACCOUNT.Properties.Appearance.Options.UseFont = True
        Me.TXT_ACCOUNT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ACCOUNT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ACCOUNT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ACCOUNT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ACCOUNT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ACCOUNT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ACCOUNT.Size = New System.Drawing.Size(126, 22)
        Me.TXT_ACCOUNT.StyleController = Me.layoutMainCtrl
        Me.TXT_ACCOUNT.TabIndex = 0
        '
        'TXT_REFERENCE
        '
        Me.TXT_REFERENCE.Location = New System.Drawing.Point(87, 54)
        Me.TXT_REFERENCE.Name = "TXT_REFERENCE"
        Me.TXT_REFERENCE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REFERENCE.Properties.Appearance.Options.UseFont = True
        Me.TXT_REFERENCE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REFERENCE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_REFERENCE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REFERENCE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_REFERENCE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REFERENCE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_REFERENCE.Size = New System.Drawing.Size(126, 22)
        Me.TXT_REFERENCE.StyleController = Me.layoutMainCtrl
        Me.TXT_REFERENCE.TabIndex = 2
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem9, Me.LayoutControlItem14, Me.LayoutControlItem13, Me.LayoutControlItem12, Me.LayoutControlItem15, Me.LayoutControlItem11, Me.LayoutControlItem10, Me.layctrl, Me.LayoutControlItem25, Me.LayoutControlItem29, Me.LCTRL_SARCH, Me.LayoutControlItem26, Me.EmptySpaceItem1})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1019, 413)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.TABCTRL
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 159)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(1017, 226)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.btnPrint
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(495, 385)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(140, 26)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(140, 26)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(140, 26)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.btnClose
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(886, 385)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(131, 26)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(131, 26)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(131, 26)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.btnLoad
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(755, 385)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(131, 26)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(131, 26)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(131, 26)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.btnBack
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(94, 385)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(139, 26)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(139, 26)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(139, 26)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.TXT_REP_TITLE
        Me.LayoutControlItem11.CustomizationFormText = "Report Title:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 133)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(465, 26)
        Me.LayoutControlItem11.Text = "Report Title:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.CMB_LAY_OUT
        Me.LayoutControlItem10.CustomizationFormText = "Layout:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(465, 133)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(356, 26)
        Me.LayoutControlItem10.Text = "Layout:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(77, 16)
        '
        'layctrl
        '
        Me.layctrl.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.layctrl.AppearanceGroup.Options.UseFont = True
        Me.layctrl.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.layctrl.AppearanceItemCaption.Options.UseFont = True
        Me.layctrl.CustomizationFormText = "LayoutControlGroup4"
        Me.layctrl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4, Me.LayoutControlItem3, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem24, Me.LayoutControlItem17, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem20, Me.LayoutControlItem21, Me.LayoutControlItem22, Me.LayoutControlItem23, Me.LayoutControlItem27, Me.LayoutControlItem28, Me.LayoutControlItem7, Me.LayoutControlItem34, Me.LayoutControlItem8})
        Me.layctrl.Location = New System.Drawing.Point(0, 0)
        Me.layctrl.Name = "layctrl"
        Me.layctrl.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.layctrl.Size = New System.Drawing.Size(821, 133)
        Me.layctrl.Text = "Ledger Filters [Press F3 to search]"
        Me.layctrl.TextLocation = DevExpress.Utils.Locations.[Default]
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.TXT_ACCOUNT
        Me.LayoutControlItem4.CustomizationFormText = "Account:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(210, 26)
        Me.LayoutControlItem4.Text = "Account:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.TXT_FRM_DT
        Me.LayoutControlItem3.CustomizationFormText = "From Date:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(302, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(184, 24)
        Me.LayoutControlItem3.Text = "From Date:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.TXT_REFERENCE
        Me.LayoutControlItem5.CustomizationFormText = "Ref. Account:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(210, 26)
        Me.LayoutControlItem5.Text = "Ref. Account:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.TXT_TO_DT
        Me.LayoutControlItem6.CustomizationFormText = "To Date:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(302, 24)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(184, 28)
        Me.LayoutControlItem6.Text = "To Date:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem24.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem24.Control = Me.CMB_GRP_ON
        Me.LayoutControlItem24.CustomizationFormText = "Group On:"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(486, 26)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(327, 26)
        Me.LayoutControlItem24.Text = "Group On:"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.CMB_COND_FLDS1
        Me.LayoutControlItem17.CustomizationFormText = "Condition 1:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 78)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(140, 26)
        Me.LayoutControlItem17.Text = "Condition 1:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.CMB_COND_TYPE1
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(140, 78)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(54, 26)
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.TXT_COND_TEXT1
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(194, 78)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(54, 26)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.CMB_COND_OPERATR
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(248, 78)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(54, 26)
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem21.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem21.Control = Me.CMB_COND_FLDS2
        Me.LayoutControlItem21.CustomizationFormText = "Condition 2:"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(302, 78)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(242, 26)
        Me.LayoutControlItem21.Text = "Condition 2:"
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.CMB_COND_TYPE2
        Me.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(544, 78)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(91, 26)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.TXT_COND_TEXT2
        Me.LayoutControlItem23.CustomizationFormText = "LayoutControlItem23"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(635, 78)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(178, 26)
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.CHK_AC_GRP
        Me.LayoutControlItem27.CustomizationFormText = "LayoutControlItem27"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(210, 0)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(92, 24)
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem27.TextVisible = False
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.CHK_REFAC_GRP
        Me.LayoutControlItem28.CustomizationFormText = "LayoutControlItem28"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(210, 24)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(92, 28)
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem28.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.CHK_CMB_COMP
        Me.LayoutControlItem7.CustomizationFormText = "Company:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(486, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(327, 26)
        Me.LayoutControlItem7.Text = "Company:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem34.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem34.Control = Me.CHK_ETYPES
        Me.LayoutControlItem34.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(486, 26)
        Me.LayoutControlItem34.Text = "Entry Type:"
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.CMB_TYPE
        Me.LayoutControlItem8.CustomizationFormText = "Group On:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(486, 52)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(327, 26)
        Me.LayoutControlItem8.Text = "Ledger Type:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.btnPreview
        Me.LayoutControlItem25.CustomizationFormText = "LayoutControlItem25"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(635, 385)
        Me.LayoutControlItem25.MaxSize = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem25.MinSize = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem25.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextVisible = False
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.Control = Me.btnLoadLedger
        Me.LayoutControlItem29.CustomizationFormText = "LayoutControlItem29"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(365, 385)
        Me.LayoutControlItem29.MaxSize = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem29.MinSize = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(130, 26)
        Me.LayoutControlItem29.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextVisible = False
        '
        'LCTRL_SARCH
        '
        Me.LCTRL_SARCH.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LCTRL_SARCH.AppearanceGroup.Options.UseFont = True
        Me.LCTRL_SARCH.CustomizationFormText = "Search"
        Me.LCTRL_SARCH.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem30, Me.LayoutControlItem31, Me.LayoutControlItem32, Me.EmptySpaceItem2, Me.LayoutControlItem33, Me.EmptySpaceItem3})
        Me.LCTRL_SARCH.Location = New System.Drawing.Point(821, 0)
        Me.LCTRL_SARCH.Name = "LCTRL_SARCH"
        Me.LCTRL_SARCH.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LCTRL_SARCH.Size = New System.Drawing.Size(196, 159)
        Me.LCTRL_SARCH.Text = "Search [Esc to Cancel]"
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem30.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem30.Control = Me.CMB_SRCH_COL
        Me.LayoutControlItem30.CustomizationFormText = "Column:"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem30.MaxSize = New System.Drawing.Size(182, 26)
        Me.LayoutControlItem30.MinSize = New System.Drawing.Size(182, 26)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(182, 26)
        Me.LayoutControlItem30.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem30.Text = "Column:"
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(77, 16)
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.Control = Me.TXT_SRCH_TXT
        Me.LayoutControlItem31.CustomizationFormText = "LayoutControlItem31"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem31.MinSize = New System.Drawing.Size(54, 26)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(182, 32)
        Me.LayoutControlItem31.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem31.TextVisible = False
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.Control = Me.BTN_SRCH_SRCH
        Me.LayoutControlItem32.CustomizationFormText = "LayoutControlItem32"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(114, 58)
        Me.LayoutControlItem32.MaxSize = New System.Drawing.Size(68, 27)
        Me.LayoutControlItem32.MinSize = New System.Drawing.Size(68, 27)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(68, 27)
        Me.LayoutControlItem32.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem32.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 58)
        Me.EmptySpaceItem2.MaxSize = New System.Drawing.Size(114, 27)
        Me.EmptySpaceItem2.MinSize = New System.Drawing.Size(114, 27)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(114, 27)
        Me.EmptySpaceItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.Control = Me.PBAR_SRCH
        Me.LayoutControlItem33.ControlAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.LayoutControlItem33.CustomizationFormText = "LayoutControlItem33"
        Me.LayoutControlItem33.Location = New System.Drawing.Point(0, 95)
        Me.LayoutControlItem33.MinSize = New System.Drawing.Size(54, 16)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(182, 29)
        Me.LayoutControlItem33.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem33.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 85)
        Me.EmptySpaceItem3.MaxSize = New System.Drawing.Size(182, 10)
        Me.EmptySpaceItem3.MinSize = New System.Drawing.Size(182, 10)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(182, 10)
        Me.EmptySpaceItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.btnLoadTrans
        Me.LayoutControlItem26.CustomizationFormText = "LayoutControlItem26"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(233, 385)
        Me.LayoutControlItem26.MaxSize = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem26.MinSize = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(132, 26)
        Me.LayoutControlItem26.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 385)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(94, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1031, 425)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.GroupControl1
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(1027, 421)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'xtraLedger
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1031, 425)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraLedger.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "xtraLedger"
        Me.ShowInTaskbar = False
        Me.Text = "xtraLedger"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutMainCtrl.ResumeLayout(False)
        CType(Me.CHK_ETYPES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR_SRCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SRCH_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SRCH_COL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_REFAC_GRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_AC_GRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_GRP_ON.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_COND_TEXT2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_TYPE2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_FLDS2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_OPERATR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_COND_TEXT1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_TYPE1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_FLDS1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REP_TITLE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAY_OUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TABCTRL.ResumeLayout(False)
        Me.TP_MAINVIEW.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.flxTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxLedger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_PRN_VIEW.ResumeLayout(False)
        CType(Me.CMB_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CMB_COMP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ACCOUNT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REFERENCE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layctrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCTRL_SARCH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
