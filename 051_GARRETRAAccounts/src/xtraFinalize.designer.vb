Partial Class xtraFinalize
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraFinalize))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.TXT_TOT_DRNOTE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_TOT_CRNOTE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_TOT_GR = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_TOT_SALES = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_BS_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_TO_DATE = New DevExpress.XtraEditors.DateEdit()
        Me.CMB_PL_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PIC_BS = New DevExpress.XtraEditors.PictureEdit()
        Me.CMB_TRD_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_TRD_AC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CAP_AC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PL_AC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_STK_AC = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_NP_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.PIC_PL = New DevExpress.XtraEditors.PictureEdit()
        Me.TABCTRL_MAIN = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_REMOVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_FINAL = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.TABCTRL_DATA = New DevExpress.XtraTab.XtraTabControl()
        Me.tp_trading = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl6 = New DevExpress.XtraLayout.LayoutControl()
        Me.flx_TRD = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LayoutControlGroup6 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.tp_pl = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl7 = New DevExpress.XtraLayout.LayoutControl()
        Me.flx_PL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LayoutControlGroup7 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.tp_bs = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl8 = New DevExpress.XtraLayout.LayoutControl()
        Me.flx_BS = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LayoutControlGroup8 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_TRDING_BCK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPRE_TRDAC = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl4 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_PL_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPRE_PLAC = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem6 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.XtraTabPage4 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl5 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_BS_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPRE_BSHEET = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem7 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CHK_BS = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_STOCK = New DevExpress.XtraEditors.TextEdit()
        Me.PIC_TRAD = New DevExpress.XtraEditors.PictureEdit()
        Me.TXT_GP_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_TRADING = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_FOM_DT = New DevExpress.XtraEditors.DateEdit()
        Me.CHK_PL = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup9 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem8 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlGroup10 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup11 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlGroup12 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup13 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem38 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem39 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem9 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem10 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem11 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem12 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.IMG_COLL = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.TXT_TOT_DRNOTE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TOT_CRNOTE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TOT_GR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TOT_SALES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_BS_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TO_DATE.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TO_DATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PL_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_BS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_TRD_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TRD_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CAP_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PL_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_STK_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_NP_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_PL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TABCTRL_MAIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TABCTRL_MAIN.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.TABCTRL_DATA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TABCTRL_DATA.SuspendLayout()
        Me.tp_trading.SuspendLayout()
        CType(Me.LayoutControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl6.SuspendLayout()
        CType(Me.flx_TRD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tp_pl.SuspendLayout()
        CType(Me.LayoutControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl7.SuspendLayout()
        CType(Me.flx_PL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tp_bs.SuspendLayout()
        CType(Me.LayoutControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl8.SuspendLayout()
        CType(Me.flx_BS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage3.SuspendLayout()
        CType(Me.LayoutControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl4.SuspendLayout()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage4.SuspendLayout()
        CType(Me.LayoutControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl5.SuspendLayout()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_BS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_STOCK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_TRAD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GP_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_TRADING.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FOM_DT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FOM_DT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_COLL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.TXT_TOT_DRNOTE)
        Me.LayoutControl1.Controls.Add(Me.TXT_TOT_CRNOTE)
        Me.LayoutControl1.Controls.Add(Me.TXT_TOT_GR)
        Me.LayoutControl1.Controls.Add(Me.TXT_TOT_SALES)
        Me.LayoutControl1.Controls.Add(Me.CMB_BS_LAYOUT)
        Me.LayoutControl1.Controls.Add(Me.TXT_TO_DATE)
        Me.LayoutControl1.Controls.Add(Me.CMB_PL_LAYOUT)
        Me.LayoutControl1.Controls.Add(Me.PIC_BS)
        Me.LayoutControl1.Controls.Add(Me.CMB_TRD_LAYOUT)
        Me.LayoutControl1.Controls.Add(Me.TXT_TRD_AC)
        Me.LayoutControl1.Controls.Add(Me.TXT_CAP_AC)
        Me.LayoutControl1.Controls.Add(Me.TXT_PL_AC)
        Me.LayoutControl1.Controls.Add(Me.TXT_STK_AC)
        Me.LayoutControl1.Controls.Add(Me.TXT_NP_PERC)
        Me.LayoutControl1.Controls.Add(Me.PIC_PL)
        Me.LayoutControl1.Controls.Add(Me.TABCTRL_MAIN)
        Me.LayoutControl1.Controls.Add(Me.CHK_BS)
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Controls.Add(Me.TXT_STOCK)
        Me.LayoutControl1.Controls.Add(Me.PIC_TRAD)
        Me.LayoutControl1.Controls.Add(Me.TXT_GP_PERC)
        Me.LayoutControl1.Controls.Add(Me.CHK_TRADING)
        Me.LayoutControl1.Controls.Add(Me.TXT_FOM_DT)
        Me.LayoutControl1.Controls.Add(Me.CHK_PL)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1157, 617)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'TXT_TOT_DRNOTE
        '
        Me.TXT_TOT_DRNOTE.EditValue = 0.0R
        Me.TXT_TOT_DRNOTE.EnterMoveNextControl = True
        Me.TXT_TOT_DRNOTE.Location = New System.Drawing.Point(958, 525)
        Me.TXT_TOT_DRNOTE.Name = "TXT_TOT_DRNOTE"
        Me.TXT_TOT_DRNOTE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_DRNOTE.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOT_DRNOTE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TOT_DRNOTE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TOT_DRNOTE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_DRNOTE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TOT_DRNOTE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_DRNOTE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TOT_DRNOTE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_DRNOTE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOT_DRNOTE.Properties.Mask.EditMask = "f2"
        Me.TXT_TOT_DRNOTE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_TOT_DRNOTE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_TOT_DRNOTE.Properties.ReadOnly = True
        Me.TXT_TOT_DRNOTE.Size = New System.Drawing.Size(128, 24)
        Me.TXT_TOT_DRNOTE.StyleController = Me.LayoutControl1
        Me.TXT_TOT_DRNOTE.TabIndex = 23
        '
        'TXT_TOT_CRNOTE
        '
        Me.TXT_TOT_CRNOTE.EditValue = 0.0R
        Me.TXT_TOT_CRNOTE.EnterMoveNextControl = True
        Me.TXT_TOT_CRNOTE.Location = New System.Drawing.Point(958, 581)
        Me.TXT_TOT_CRNOTE.Name = "TXT_TOT_CRNOTE"
        Me.TXT_TOT_CRNOTE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_CRNOTE.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOT_CRNOTE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TOT_CRNOTE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TOT_CRNOTE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_CRNOTE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TOT_CRNOTE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_CRNOTE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TOT_CRNOTE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_CRNOTE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOT_CRNOTE.Properties.Mask.EditMask = "f2"
        Me.TXT_TOT_CRNOTE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_TOT_CRNOTE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_TOT_CRNOTE.Properties.ReadOnly = True
        Me.TXT_TOT_CRNOTE.Size = New System.Drawing.Size(128, 24)
        Me.TXT_TOT_CRNOTE.StyleController = Me.LayoutControl1
        Me.TXT_TOT_CRNOTE.TabIndex = 22
        '
        'TXT_TOT_GR
        '
        Me.TXT_TOT_GR.EditValue = 0.0R
        Me.TXT_TOT_GR.EnterMoveNextControl = True
        Me.TXT_TOT_GR.Location = New System.Drawing.Point(958, 553)
        Me.TXT_TOT_GR.Name = "TXT_TOT_GR"
        Me.TXT_TOT_GR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_GR.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOT_GR.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TOT_GR.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TOT_GR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_GR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TOT_GR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_GR.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TOT_GR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_GR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOT_GR.Properties.Mask.EditMask = "f2"
        Me.TXT_TOT_GR.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_TOT_GR.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_TOT_GR.Properties.ReadOnly = True
        Me.TXT_TOT_GR.Size = New System.Drawing.Size(128, 24)
        Me.TXT_TOT_GR.StyleController = Me.LayoutControl1
        Me.TXT_TOT_GR.TabIndex = 21
        '
        'TXT_TOT_SALES
        '
        Me.TXT_TOT_SALES.EditValue = 0.0R
        Me.TXT_TOT_SALES.EnterMoveNextControl = True
        Me.TXT_TOT_SALES.Location = New System.Drawing.Point(958, 497)
        Me.TXT_TOT_SALES.Name = "TXT_TOT_SALES"
        Me.TXT_TOT_SALES.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_SALES.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOT_SALES.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TOT_SALES.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TOT_SALES.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_SALES.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TOT_SALES.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_SALES.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TOT_SALES.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TOT_SALES.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOT_SALES.Properties.Mask.EditMask = "f2"
        Me.TXT_TOT_SALES.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_TOT_SALES.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_TOT_SALES.Properties.ReadOnly = True
        Me.TXT_TOT_SALES.Size = New System.Drawing.Size(128, 24)
        Me.TXT_TOT_SALES.StyleController = Me.LayoutControl1
        Me.TXT_TOT_SALES.TabIndex = 20
        '
        'CMB_BS_LAYOUT
        '
        Me.CMB_BS_LAYOUT.EnterMoveNextControl = True
        Me.CMB_BS_LAYOUT.Location = New System.Drawing.Point(954, 444)
        Me.CMB_BS_LAYOUT.Name = "CMB_BS_LAYOUT"
        Me.CMB_BS_LAYOUT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_BS_LAYOUT.Properties.Appearance.Options.UseFont = True
        Me.CMB_BS_LAYOUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BS_LAYOUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_BS_LAYOUT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BS_LAYOUT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_BS_LAYOUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BS_LAYOUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_BS_LAYOUT.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BS_LAYOUT.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_BS_LAYOUT.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BS_LAYOUT.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_BS_LAYOUT.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BS_LAYOUT.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_BS_LAYOUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_BS_LAYOUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_BS_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_BS_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_BS_LAYOUT.Size = New System.Drawing.Size(197, 24)
        Me.CMB_BS_LAYOUT.StyleController = Me.LayoutControl1
        Me.CMB_BS_LAYOUT.TabIndex = 5
        '
        'TXT_TO_DATE
        '
        Me.TXT_TO_DATE.EditValue = New Date(2022, 11, 2, 13, 46, 55, 574)
        Me.TXT_TO_DATE.EnterMoveNextControl = True
        Me.TXT_TO_DATE.Location = New System.Drawing.Point(1072, 134)
        Me.TXT_TO_DATE.Name = "TXT_TO_DATE"
        Me.TXT_TO_DATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TO_DATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.Button.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.Button.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.ButtonHighlighted.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.ButtonHighlighted.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.ButtonPressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.ButtonPressed.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.CalendarHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.CalendarHeader.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCell.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellDisabled.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellHighlighted.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellHighlighted.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellHoliday.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellHoliday.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellInactive.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellInactive.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellPressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellPressed.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellSelected.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellSpecial.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellSpecial.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellSpecialHighlighted.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellSpecialHighlighted.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellSpecialPressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellSpecialPressed.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellSpecialSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellSpecialSelected.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellToday.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.DayCellToday.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.Header.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.Header.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.HeaderHighlighted.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.HeaderHighlighted.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.HeaderPressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.HeaderPressed.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.WeekDay.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.WeekDay.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.WeekNumber.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceCalendar.WeekNumber.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TO_DATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_TO_DATE.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_TO_DATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_TO_DATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_TO_DATE.Size = New System.Drawing.Size(79, 24)
        Me.TXT_TO_DATE.StyleController = Me.LayoutControl1
        Me.TXT_TO_DATE.TabIndex = 16
        '
        'CMB_PL_LAYOUT
        '
        Me.CMB_PL_LAYOUT.EnterMoveNextControl = True
        Me.CMB_PL_LAYOUT.Location = New System.Drawing.Point(954, 416)
        Me.CMB_PL_LAYOUT.Name = "CMB_PL_LAYOUT"
        Me.CMB_PL_LAYOUT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_PL_LAYOUT.Properties.Appearance.Options.UseFont = True
        Me.CMB_PL_LAYOUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PL_LAYOUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_PL_LAYOUT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PL_LAYOUT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_PL_LAYOUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PL_LAYOUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_PL_LAYOUT.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PL_LAYOUT.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_PL_LAYOUT.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PL_LAYOUT.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_PL_LAYOUT.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PL_LAYOUT.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_PL_LAYOUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_PL_LAYOUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_PL_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PL_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_PL_LAYOUT.Size = New System.Drawing.Size(197, 24)
        Me.CMB_PL_LAYOUT.StyleController = Me.LayoutControl1
        Me.CMB_PL_LAYOUT.TabIndex = 4
        '
        'PIC_BS
        '
        Me.PIC_BS.EnterMoveNextControl = True
        Me.PIC_BS.Location = New System.Drawing.Point(1024, 81)
        Me.PIC_BS.Name = "PIC_BS"
        Me.PIC_BS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PIC_BS.Properties.Appearance.Options.UseBackColor = True
        Me.PIC_BS.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PIC_BS.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PIC_BS.Properties.ShowMenu = False
        Me.PIC_BS.Properties.ShowScrollBars = True
        Me.PIC_BS.Properties.ShowZoomSubMenu = DevExpress.Utils.DefaultBoolean.[False]
        Me.PIC_BS.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PIC_BS.Size = New System.Drawing.Size(20, 20)
        Me.PIC_BS.StyleController = Me.LayoutControl1
        Me.PIC_BS.TabIndex = 19
        '
        'CMB_TRD_LAYOUT
        '
        Me.CMB_TRD_LAYOUT.EnterMoveNextControl = True
        Me.CMB_TRD_LAYOUT.Location = New System.Drawing.Point(954, 388)
        Me.CMB_TRD_LAYOUT.Name = "CMB_TRD_LAYOUT"
        Me.CMB_TRD_LAYOUT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_TRD_LAYOUT.Properties.Appearance.Options.UseFont = True
        Me.CMB_TRD_LAYOUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRD_LAYOUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_TRD_LAYOUT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRD_LAYOUT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_TRD_LAYOUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRD_LAYOUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_TRD_LAYOUT.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRD_LAYOUT.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_TRD_LAYOUT.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRD_LAYOUT.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_TRD_LAYOUT.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRD_LAYOUT.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_TRD_LAYOUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRD_LAYOUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_TRD_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_TRD_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_TRD_LAYOUT.Size = New System.Drawing.Size(197, 24)
        Me.CMB_TRD_LAYOUT.StyleController = Me.LayoutControl1
        Me.CMB_TRD_LAYOUT.TabIndex = 3
        '
        'TXT_TRD_AC
        '
        Me.TXT_TRD_AC.Location = New System.Drawing.Point(954, 275)
        Me.TXT_TRD_AC.Name = "TXT_TRD_AC"
        Me.TXT_TRD_AC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRD_AC.Properties.Appearance.Options.UseFont = True
        Me.TXT_TRD_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRD_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TRD_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRD_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TRD_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRD_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TRD_AC.Size = New System.Drawing.Size(197, 24)
        Me.TXT_TRD_AC.StyleController = Me.LayoutControl1
        Me.TXT_TRD_AC.TabIndex = 5
        '
        'TXT_CAP_AC
        '
        Me.TXT_CAP_AC.Location = New System.Drawing.Point(954, 331)
        Me.TXT_CAP_AC.Name = "TXT_CAP_AC"
        Me.TXT_CAP_AC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CAP_AC.Properties.Appearance.Options.UseFont = True
        Me.TXT_CAP_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CAP_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CAP_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CAP_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CAP_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CAP_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CAP_AC.Size = New System.Drawing.Size(197, 24)
        Me.TXT_CAP_AC.StyleController = Me.LayoutControl1
        Me.TXT_CAP_AC.TabIndex = 5
        '
        'TXT_PL_AC
        '
        Me.TXT_PL_AC.Location = New System.Drawing.Point(954, 303)
        Me.TXT_PL_AC.Name = "TXT_PL_AC"
        Me.TXT_PL_AC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PL_AC.Properties.Appearance.Options.UseFont = True
        Me.TXT_PL_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PL_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PL_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PL_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PL_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PL_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PL_AC.Size = New System.Drawing.Size(197, 24)
        Me.TXT_PL_AC.StyleController = Me.LayoutControl1
        Me.TXT_PL_AC.TabIndex = 6
        '
        'TXT_STK_AC
        '
        Me.TXT_STK_AC.Location = New System.Drawing.Point(954, 247)
        Me.TXT_STK_AC.Name = "TXT_STK_AC"
        Me.TXT_STK_AC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STK_AC.Properties.Appearance.Options.UseFont = True
        Me.TXT_STK_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STK_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_STK_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STK_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_STK_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STK_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_STK_AC.Size = New System.Drawing.Size(197, 24)
        Me.TXT_STK_AC.StyleController = Me.LayoutControl1
        Me.TXT_STK_AC.TabIndex = 4
        '
        'TXT_NP_PERC
        '
        Me.TXT_NP_PERC.EditValue = 0.0R
        Me.TXT_NP_PERC.EnterMoveNextControl = True
        Me.TXT_NP_PERC.Location = New System.Drawing.Point(1096, 55)
        Me.TXT_NP_PERC.Name = "TXT_NP_PERC"
        Me.TXT_NP_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NP_PERC.Properties.Appearance.ForeColor = System.Drawing.Color.Crimson
        Me.TXT_NP_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_NP_PERC.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_NP_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_NP_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_NP_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NP_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_NP_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NP_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_NP_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NP_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_NP_PERC.Properties.Mask.EditMask = "f2"
        Me.TXT_NP_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_NP_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_NP_PERC.Properties.ReadOnly = True
        Me.TXT_NP_PERC.Size = New System.Drawing.Size(55, 24)
        Me.TXT_NP_PERC.StyleController = Me.LayoutControl1
        Me.TXT_NP_PERC.TabIndex = 6
        '
        'PIC_PL
        '
        Me.PIC_PL.EnterMoveNextControl = True
        Me.PIC_PL.Location = New System.Drawing.Point(1024, 57)
        Me.PIC_PL.Name = "PIC_PL"
        Me.PIC_PL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PIC_PL.Properties.Appearance.Options.UseBackColor = True
        Me.PIC_PL.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PIC_PL.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PIC_PL.Properties.ShowMenu = False
        Me.PIC_PL.Properties.ShowScrollBars = True
        Me.PIC_PL.Properties.ShowZoomSubMenu = DevExpress.Utils.DefaultBoolean.[False]
        Me.PIC_PL.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PIC_PL.Size = New System.Drawing.Size(20, 20)
        Me.PIC_PL.StyleController = Me.LayoutControl1
        Me.PIC_PL.TabIndex = 18
        '
        'TABCTRL_MAIN
        '
        Me.TABCTRL_MAIN.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.TABCTRL_MAIN.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TABCTRL_MAIN.Appearance.Options.UseBackColor = True
        Me.TABCTRL_MAIN.Appearance.Options.UseFont = True
        Me.TABCTRL_MAIN.AppearancePage.Header.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TABCTRL_MAIN.AppearancePage.Header.Options.UseFont = True
        Me.TABCTRL_MAIN.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TABCTRL_MAIN.AppearancePage.HeaderActive.Options.UseFont = True
        Me.TABCTRL_MAIN.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TABCTRL_MAIN.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.TABCTRL_MAIN.AppearancePage.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.TABCTRL_MAIN.AppearancePage.PageClient.Options.UseBackColor = True
        Me.TABCTRL_MAIN.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TABCTRL_MAIN.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TABCTRL_MAIN.Location = New System.Drawing.Point(0, 0)
        Me.TABCTRL_MAIN.Name = "TABCTRL_MAIN"
        Me.TABCTRL_MAIN.SelectedTabPage = Me.XtraTabPage1
        Me.TABCTRL_MAIN.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.[False]
        Me.TABCTRL_MAIN.Size = New System.Drawing.Size(820, 617)
        Me.TABCTRL_MAIN.TabIndex = 4
        Me.TABCTRL_MAIN.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2, Me.XtraTabPage3, Me.XtraTabPage4})
        Me.TABCTRL_MAIN.Transition.AllowTransition = DevExpress.Utils.DefaultBoolean.[True]
        Me.TABCTRL_MAIN.Transition.EasingMode = DevExpress.Data.Utils.EasingMode.EaseInOut
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.LayoutControl2)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(818, 588)
        Me.XtraTabPage1.Text = "Home"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl2.Controls.Add(Me.BTN_PRINT)
        Me.LayoutControl2.Controls.Add(Me.BTN_REMOVE)
        Me.LayoutControl2.Controls.Add(Me.BTN_FINAL)
        Me.LayoutControl2.Controls.Add(Me.BTN_CANCEL)
        Me.LayoutControl2.Controls.Add(Me.TABCTRL_DATA)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(537, 254, 250, 350)
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(818, 588)
        Me.LayoutControl2.StyleController = Me.STYLE_CTRL
        Me.LayoutControl2.TabIndex = 1
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearanceDisabled.Options.UseFont = True
        Me.BTN_LOAD.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearanceHovered.Options.UseFont = True
        Me.BTN_LOAD.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearancePressed.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(138, 564)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_LOAD.Size = New System.Drawing.Size(132, 22)
        Me.BTN_LOAD.StyleController = Me.LayoutControl2
        Me.BTN_LOAD.TabIndex = 10
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearanceDisabled.Options.UseFont = True
        Me.BTN_PRINT.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearanceHovered.Options.UseFont = True
        Me.BTN_PRINT.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PRINT.AppearancePressed.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(274, 564)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_PRINT.Size = New System.Drawing.Size(132, 22)
        Me.BTN_PRINT.StyleController = Me.LayoutControl2
        Me.BTN_PRINT.TabIndex = 9
        Me.BTN_PRINT.Text = "Preview [Ctrl+P]"
        '
        'BTN_REMOVE
        '
        Me.BTN_REMOVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_REMOVE.Appearance.Options.UseFont = True
        Me.BTN_REMOVE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_REMOVE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_REMOVE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_REMOVE.AppearanceHovered.Options.UseFont = True
        Me.BTN_REMOVE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_REMOVE.AppearancePressed.Options.UseFont = True
        Me.BTN_REMOVE.Location = New System.Drawing.Point(546, 564)
        Me.BTN_REMOVE.Name = "BTN_REMOVE"
        Me.BTN_REMOVE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_REMOVE.Size = New System.Drawing.Size(133, 22)
        Me.BTN_REMOVE.StyleController = Me.LayoutControl2
        Me.BTN_REMOVE.TabIndex = 10
        Me.BTN_REMOVE.Text = "Remove [Ctrl+R]"
        '
        'BTN_FINAL
        '
        Me.BTN_FINAL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_FINAL.Appearance.Options.UseFont = True
        Me.BTN_FINAL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_FINAL.AppearanceDisabled.Options.UseFont = True
        Me.BTN_FINAL.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_FINAL.AppearanceHovered.Options.UseFont = True
        Me.BTN_FINAL.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_FINAL.AppearancePressed.Options.UseFont = True
        Me.BTN_FINAL.Location = New System.Drawing.Point(410, 564)
        Me.BTN_FINAL.Name = "BTN_FINAL"
        Me.BTN_FINAL.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_FINAL.Size = New System.Drawing.Size(132, 22)
        Me.BTN_FINAL.StyleController = Me.LayoutControl2
        Me.BTN_FINAL.TabIndex = 9
        Me.BTN_FINAL.Text = "Finalize [F6]"
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CANCEL.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.AppearanceHovered.Options.UseFont = True
        Me.BTN_CANCEL.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.AppearancePressed.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(683, 564)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CANCEL.Size = New System.Drawing.Size(133, 22)
        Me.BTN_CANCEL.StyleController = Me.LayoutControl2
        Me.BTN_CANCEL.TabIndex = 7
        Me.BTN_CANCEL.Text = "Close [F9]"
        '
        'TABCTRL_DATA
        '
        Me.TABCTRL_DATA.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TABCTRL_DATA.Appearance.Options.UseFont = True
        Me.TABCTRL_DATA.AppearancePage.Header.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TABCTRL_DATA.AppearancePage.Header.Options.UseFont = True
        Me.TABCTRL_DATA.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TABCTRL_DATA.AppearancePage.HeaderActive.Options.UseFont = True
        Me.TABCTRL_DATA.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TABCTRL_DATA.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.TABCTRL_DATA.AppearancePage.HeaderHotTracked.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TABCTRL_DATA.AppearancePage.HeaderHotTracked.Options.UseFont = True
        Me.TABCTRL_DATA.AppearancePage.PageClient.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TABCTRL_DATA.AppearancePage.PageClient.Options.UseFont = True
        Me.TABCTRL_DATA.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TABCTRL_DATA.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TABCTRL_DATA.Location = New System.Drawing.Point(2, 2)
        Me.TABCTRL_DATA.Name = "TABCTRL_DATA"
        Me.TABCTRL_DATA.SelectedTabPage = Me.tp_trading
        Me.TABCTRL_DATA.Size = New System.Drawing.Size(814, 558)
        Me.TABCTRL_DATA.TabIndex = 0
        Me.TABCTRL_DATA.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tp_trading, Me.tp_pl, Me.tp_bs})
        Me.TABCTRL_DATA.Transition.AllowTransition = DevExpress.Utils.DefaultBoolean.[True]
        Me.TABCTRL_DATA.Transition.EasingMode = DevExpress.Data.Utils.EasingMode.EaseInOut
        '
        'tp_trading
        '
        Me.tp_trading.Controls.Add(Me.LayoutControl6)
        Me.tp_trading.Name = "tp_trading"
        Me.tp_trading.Size = New System.Drawing.Size(812, 530)
        Me.tp_trading.Text = "Trading Accounts [Ctrl+T]"
        '
        'LayoutControl6
        '
        Me.LayoutControl6.Controls.Add(Me.flx_TRD)
        Me.LayoutControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl6.Name = "LayoutControl6"
        Me.LayoutControl6.Root = Me.LayoutControlGroup6
        Me.LayoutControl6.Size = New System.Drawing.Size(812, 530)
        Me.LayoutControl6.StyleController = Me.STYLE_CTRL
        Me.LayoutControl6.TabIndex = 3
        Me.LayoutControl6.Text = "LayoutControl6"
        '
        'flx_TRD
        '
        Me.flx_TRD.AllowEditing = False
        Me.flx_TRD.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_TRD.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_TRD.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.flx_TRD.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_TRD.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flx_TRD.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_TRD.Location = New System.Drawing.Point(6, 6)
        Me.flx_TRD.Name = "flx_TRD"
        Me.flx_TRD.Rows.DefaultSize = 25
        Me.flx_TRD.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_TRD.ShowCellLabels = True
        Me.flx_TRD.ShowCursor = True
        Me.flx_TRD.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_TRD.Size = New System.Drawing.Size(800, 518)
        Me.flx_TRD.StyleInfo = resources.GetString("flx_TRD.StyleInfo")
        Me.flx_TRD.TabIndex = 2
        '
        'LayoutControlGroup6
        '
        Me.LayoutControlGroup6.CustomizationFormText = "LayoutControlGroup6"
        Me.LayoutControlGroup6.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup6.GroupBordersVisible = False
        Me.LayoutControlGroup6.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem21})
        Me.LayoutControlGroup6.Name = "LayoutControlGroup6"
        Me.LayoutControlGroup6.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup6.Size = New System.Drawing.Size(812, 530)
        Me.LayoutControlGroup6.TextVisible = False
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.flx_TRD
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(804, 522)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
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
        '
        'tp_pl
        '
        Me.tp_pl.Controls.Add(Me.LayoutControl7)
        Me.tp_pl.Name = "tp_pl"
        Me.tp_pl.Size = New System.Drawing.Size(812, 530)
        Me.tp_pl.Text = "Profit and Loss Accounts [Ctrl+U]"
        '
        'LayoutControl7
        '
        Me.LayoutControl7.Controls.Add(Me.flx_PL)
        Me.LayoutControl7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl7.Name = "LayoutControl7"
        Me.LayoutControl7.Root = Me.LayoutControlGroup7
        Me.LayoutControl7.Size = New System.Drawing.Size(812, 530)
        Me.LayoutControl7.TabIndex = 3
        Me.LayoutControl7.Text = "LayoutControl7"
        '
        'flx_PL
        '
        Me.flx_PL.AllowEditing = False
        Me.flx_PL.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_PL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_PL.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.flx_PL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_PL.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flx_PL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_PL.Location = New System.Drawing.Point(6, 6)
        Me.flx_PL.Name = "flx_PL"
        Me.flx_PL.Rows.DefaultSize = 25
        Me.flx_PL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_PL.ShowCellLabels = True
        Me.flx_PL.ShowCursor = True
        Me.flx_PL.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_PL.Size = New System.Drawing.Size(800, 518)
        Me.flx_PL.StyleInfo = resources.GetString("flx_PL.StyleInfo")
        Me.flx_PL.TabIndex = 2
        '
        'LayoutControlGroup7
        '
        Me.LayoutControlGroup7.CustomizationFormText = "LayoutControlGroup7"
        Me.LayoutControlGroup7.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup7.GroupBordersVisible = False
        Me.LayoutControlGroup7.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem22})
        Me.LayoutControlGroup7.Name = "LayoutControlGroup7"
        Me.LayoutControlGroup7.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup7.Size = New System.Drawing.Size(812, 530)
        Me.LayoutControlGroup7.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.flx_PL
        Me.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(804, 522)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'tp_bs
        '
        Me.tp_bs.Controls.Add(Me.LayoutControl8)
        Me.tp_bs.Name = "tp_bs"
        Me.tp_bs.Size = New System.Drawing.Size(812, 530)
        Me.tp_bs.Text = "Balance Sheet [Ctrl+B]"
        '
        'LayoutControl8
        '
        Me.LayoutControl8.Controls.Add(Me.flx_BS)
        Me.LayoutControl8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl8.Name = "LayoutControl8"
        Me.LayoutControl8.Root = Me.LayoutControlGroup8
        Me.LayoutControl8.Size = New System.Drawing.Size(812, 530)
        Me.LayoutControl8.TabIndex = 5
        Me.LayoutControl8.Text = "LayoutControl8"
        '
        'flx_BS
        '
        Me.flx_BS.AllowEditing = False
        Me.flx_BS.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_BS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_BS.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.flx_BS.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_BS.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flx_BS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_BS.Location = New System.Drawing.Point(6, 6)
        Me.flx_BS.Name = "flx_BS"
        Me.flx_BS.Rows.DefaultSize = 25
        Me.flx_BS.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_BS.ShowCellLabels = True
        Me.flx_BS.ShowCursor = True
        Me.flx_BS.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_BS.Size = New System.Drawing.Size(800, 518)
        Me.flx_BS.StyleInfo = resources.GetString("flx_BS.StyleInfo")
        Me.flx_BS.TabIndex = 4
        '
        'LayoutControlGroup8
        '
        Me.LayoutControlGroup8.CustomizationFormText = "LayoutControlGroup8"
        Me.LayoutControlGroup8.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup8.GroupBordersVisible = False
        Me.LayoutControlGroup8.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem24})
        Me.LayoutControlGroup8.Name = "LayoutControlGroup8"
        Me.LayoutControlGroup8.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup8.Size = New System.Drawing.Size(812, 530)
        Me.LayoutControlGroup8.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.flx_BS
        Me.LayoutControlItem24.CustomizationFormText = "LayoutControlItem24"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(804, 522)
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem9, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.LayoutControlItem14, Me.LayoutControlItem10, Me.EmptySpaceItem3})
        Me.LayoutControlGroup2.Name = "Root"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(818, 588)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TABCTRL_DATA
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(818, 562)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.BTN_CANCEL
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(681, 562)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.BTN_FINAL
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(408, 562)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.BTN_REMOVE
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(544, 562)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.BTN_PRINT
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(272, 562)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.BTN_LOAD
        Me.LayoutControlItem10.Location = New System.Drawing.Point(136, 562)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 562)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(136, 26)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl3)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(818, 588)
        Me.XtraTabPage2.Text = "Trading Preview"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.BTN_TRDING_BCK)
        Me.LayoutControl3.Controls.Add(Me.SASPRE_TRDAC)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.LayoutControlGroup3
        Me.LayoutControl3.Size = New System.Drawing.Size(818, 588)
        Me.LayoutControl3.TabIndex = 0
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'BTN_TRDING_BCK
        '
        Me.BTN_TRDING_BCK.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRDING_BCK.Appearance.Options.UseFont = True
        Me.BTN_TRDING_BCK.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRDING_BCK.AppearanceDisabled.Options.UseFont = True
        Me.BTN_TRDING_BCK.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRDING_BCK.AppearanceHovered.Options.UseFont = True
        Me.BTN_TRDING_BCK.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_TRDING_BCK.AppearancePressed.Options.UseFont = True
        Me.BTN_TRDING_BCK.Location = New System.Drawing.Point(679, 560)
        Me.BTN_TRDING_BCK.Name = "BTN_TRDING_BCK"
        Me.BTN_TRDING_BCK.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_TRDING_BCK.Size = New System.Drawing.Size(133, 22)
        Me.BTN_TRDING_BCK.StyleController = Me.LayoutControl3
        Me.BTN_TRDING_BCK.TabIndex = 9
        Me.BTN_TRDING_BCK.Text = "Back [Esc]"
        '
        'SASPRE_TRDAC
        '
        Me.SASPRE_TRDAC.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPRE_TRDAC.Appearance.Options.UseFont = True
        Me.SASPRE_TRDAC.Location = New System.Drawing.Point(6, 6)
        Me.SASPRE_TRDAC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPRE_TRDAC.Name = "SASPRE_TRDAC"
        Me.SASPRE_TRDAC.Size = New System.Drawing.Size(806, 550)
        Me.SASPRE_TRDAC.TabIndex = 4
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem17, Me.LayoutControlItem31, Me.EmptySpaceItem1})
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(818, 588)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.SASPRE_TRDAC
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(810, 554)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.Control = Me.BTN_TRDING_BCK
        Me.LayoutControlItem31.Location = New System.Drawing.Point(673, 554)
        Me.LayoutControlItem31.MaxSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem31.MinSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem31.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem31.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 554)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(673, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'XtraTabPage3
        '
        Me.XtraTabPage3.Controls.Add(Me.LayoutControl4)
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.XtraTabPage3.Size = New System.Drawing.Size(818, 588)
        Me.XtraTabPage3.Text = "PL Preview"
        '
        'LayoutControl4
        '
        Me.LayoutControl4.Controls.Add(Me.BTN_PL_BACK)
        Me.LayoutControl4.Controls.Add(Me.SASPRE_PLAC)
        Me.LayoutControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl4.Name = "LayoutControl4"
        Me.LayoutControl4.Root = Me.LayoutControlGroup4
        Me.LayoutControl4.Size = New System.Drawing.Size(818, 588)
        Me.LayoutControl4.TabIndex = 0
        Me.LayoutControl4.Text = "LayoutControl4"
        '
        'BTN_PL_BACK
        '
        Me.BTN_PL_BACK.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PL_BACK.Appearance.Options.UseFont = True
        Me.BTN_PL_BACK.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PL_BACK.AppearanceDisabled.Options.UseFont = True
        Me.BTN_PL_BACK.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PL_BACK.AppearanceHovered.Options.UseFont = True
        Me.BTN_PL_BACK.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_PL_BACK.AppearancePressed.Options.UseFont = True
        Me.BTN_PL_BACK.Location = New System.Drawing.Point(679, 560)
        Me.BTN_PL_BACK.Name = "BTN_PL_BACK"
        Me.BTN_PL_BACK.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_PL_BACK.Size = New System.Drawing.Size(133, 22)
        Me.BTN_PL_BACK.StyleController = Me.LayoutControl4
        Me.BTN_PL_BACK.TabIndex = 10
        Me.BTN_PL_BACK.Text = "Back [Esc]"
        '
        'SASPRE_PLAC
        '
        Me.SASPRE_PLAC.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPRE_PLAC.Appearance.Options.UseFont = True
        Me.SASPRE_PLAC.Location = New System.Drawing.Point(6, 6)
        Me.SASPRE_PLAC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPRE_PLAC.Name = "SASPRE_PLAC"
        Me.SASPRE_PLAC.Size = New System.Drawing.Size(806, 550)
        Me.SASPRE_PLAC.TabIndex = 4
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.CustomizationFormText = "LayoutControlGroup4"
        Me.LayoutControlGroup4.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup4.GroupBordersVisible = False
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem18, Me.LayoutControlItem32, Me.EmptySpaceItem6})
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(818, 588)
        Me.LayoutControlGroup4.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.SASPRE_PLAC
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(810, 554)
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.Control = Me.BTN_PL_BACK
        Me.LayoutControlItem32.Location = New System.Drawing.Point(673, 554)
        Me.LayoutControlItem32.MaxSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem32.MinSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem32.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem32.TextVisible = False
        '
        'EmptySpaceItem6
        '
        Me.EmptySpaceItem6.AllowHotTrack = False
        Me.EmptySpaceItem6.Location = New System.Drawing.Point(0, 554)
        Me.EmptySpaceItem6.Name = "EmptySpaceItem6"
        Me.EmptySpaceItem6.Size = New System.Drawing.Size(673, 26)
        Me.EmptySpaceItem6.TextSize = New System.Drawing.Size(0, 0)
        '
        'XtraTabPage4
        '
        Me.XtraTabPage4.Controls.Add(Me.LayoutControl5)
        Me.XtraTabPage4.Name = "XtraTabPage4"
        Me.XtraTabPage4.Size = New System.Drawing.Size(818, 588)
        Me.XtraTabPage4.Text = "BS Preview"
        '
        'LayoutControl5
        '
        Me.LayoutControl5.Controls.Add(Me.BTN_BS_BACK)
        Me.LayoutControl5.Controls.Add(Me.SASPRE_BSHEET)
        Me.LayoutControl5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl5.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl5.Name = "LayoutControl5"
        Me.LayoutControl5.Root = Me.LayoutControlGroup5
        Me.LayoutControl5.Size = New System.Drawing.Size(818, 588)
        Me.LayoutControl5.TabIndex = 0
        Me.LayoutControl5.Text = "LayoutControl5"
        '
        'BTN_BS_BACK
        '
        Me.BTN_BS_BACK.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BS_BACK.Appearance.Options.UseFont = True
        Me.BTN_BS_BACK.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BS_BACK.AppearanceDisabled.Options.UseFont = True
        Me.BTN_BS_BACK.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BS_BACK.AppearanceHovered.Options.UseFont = True
        Me.BTN_BS_BACK.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BS_BACK.AppearancePressed.Options.UseFont = True
        Me.BTN_BS_BACK.Location = New System.Drawing.Point(680, 560)
        Me.BTN_BS_BACK.Name = "BTN_BS_BACK"
        Me.BTN_BS_BACK.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_BS_BACK.Size = New System.Drawing.Size(132, 22)
        Me.BTN_BS_BACK.StyleController = Me.LayoutControl5
        Me.BTN_BS_BACK.TabIndex = 11
        Me.BTN_BS_BACK.Text = "Back [Esc]"
        '
        'SASPRE_BSHEET
        '
        Me.SASPRE_BSHEET.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPRE_BSHEET.Appearance.Options.UseFont = True
        Me.SASPRE_BSHEET.Location = New System.Drawing.Point(6, 6)
        Me.SASPRE_BSHEET.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPRE_BSHEET.Name = "SASPRE_BSHEET"
        Me.SASPRE_BSHEET.Size = New System.Drawing.Size(806, 550)
        Me.SASPRE_BSHEET.TabIndex = 4
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.CustomizationFormText = "LayoutControlGroup5"
        Me.LayoutControlGroup5.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup5.GroupBordersVisible = False
        Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem19, Me.LayoutControlItem33, Me.EmptySpaceItem7})
        Me.LayoutControlGroup5.Name = "LayoutControlGroup5"
        Me.LayoutControlGroup5.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup5.Size = New System.Drawing.Size(818, 588)
        Me.LayoutControlGroup5.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.SASPRE_BSHEET
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(810, 554)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.Control = Me.BTN_BS_BACK
        Me.LayoutControlItem33.Location = New System.Drawing.Point(674, 554)
        Me.LayoutControlItem33.MaxSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem33.MinSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem33.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem33.TextVisible = False
        '
        'EmptySpaceItem7
        '
        Me.EmptySpaceItem7.AllowHotTrack = False
        Me.EmptySpaceItem7.Location = New System.Drawing.Point(0, 554)
        Me.EmptySpaceItem7.Name = "EmptySpaceItem7"
        Me.EmptySpaceItem7.Size = New System.Drawing.Size(674, 26)
        Me.EmptySpaceItem7.TextSize = New System.Drawing.Size(0, 0)
        '
        'CHK_BS
        '
        Me.CHK_BS.EnterMoveNextControl = True
        Me.CHK_BS.Location = New System.Drawing.Point(826, 79)
        Me.CHK_BS.Name = "CHK_BS"
        Me.CHK_BS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_BS.Properties.Appearance.Options.UseFont = True
        Me.CHK_BS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_BS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CHK_BS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_BS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CHK_BS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_BS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CHK_BS.Properties.Caption = "Balance Sheet [Ctrl+Num 3]"
        Me.CHK_BS.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch1
        Me.CHK_BS.Size = New System.Drawing.Size(194, 22)
        Me.CHK_BS.StyleController = Me.LayoutControl1
        Me.CHK_BS.TabIndex = 5
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(954, 162)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Size = New System.Drawing.Size(197, 24)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 12
        '
        'TXT_STOCK
        '
        Me.TXT_STOCK.EditValue = 0.0R
        Me.TXT_STOCK.EnterMoveNextControl = True
        Me.TXT_STOCK.Location = New System.Drawing.Point(954, 219)
        Me.TXT_STOCK.Name = "TXT_STOCK"
        Me.TXT_STOCK.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STOCK.Properties.Appearance.Options.UseFont = True
        Me.TXT_STOCK.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_STOCK.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_STOCK.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STOCK.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_STOCK.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STOCK.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_STOCK.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STOCK.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_STOCK.Properties.Mask.EditMask = "f2"
        Me.TXT_STOCK.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_STOCK.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_STOCK.Size = New System.Drawing.Size(122, 24)
        Me.TXT_STOCK.StyleController = Me.LayoutControl1
        Me.TXT_STOCK.TabIndex = 4
        '
        'PIC_TRAD
        '
        Me.PIC_TRAD.EnterMoveNextControl = True
        Me.PIC_TRAD.Location = New System.Drawing.Point(1024, 27)
        Me.PIC_TRAD.Name = "PIC_TRAD"
        Me.PIC_TRAD.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PIC_TRAD.Properties.Appearance.Options.UseBackColor = True
        Me.PIC_TRAD.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PIC_TRAD.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PIC_TRAD.Properties.ShowMenu = False
        Me.PIC_TRAD.Properties.ShowScrollBars = True
        Me.PIC_TRAD.Properties.ShowZoomSubMenu = DevExpress.Utils.DefaultBoolean.[False]
        Me.PIC_TRAD.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PIC_TRAD.Size = New System.Drawing.Size(20, 26)
        Me.PIC_TRAD.StyleController = Me.LayoutControl1
        Me.PIC_TRAD.TabIndex = 17
        '
        'TXT_GP_PERC
        '
        Me.TXT_GP_PERC.EditValue = 0.0R
        Me.TXT_GP_PERC.EnterMoveNextControl = True
        Me.TXT_GP_PERC.Location = New System.Drawing.Point(1097, 27)
        Me.TXT_GP_PERC.Name = "TXT_GP_PERC"
        Me.TXT_GP_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GP_PERC.Properties.Appearance.ForeColor = System.Drawing.Color.Crimson
        Me.TXT_GP_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_GP_PERC.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_GP_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GP_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GP_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GP_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GP_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GP_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GP_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GP_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GP_PERC.Properties.Mask.EditMask = "f2"
        Me.TXT_GP_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_GP_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_GP_PERC.Properties.ReadOnly = True
        Me.TXT_GP_PERC.Size = New System.Drawing.Size(54, 24)
        Me.TXT_GP_PERC.StyleController = Me.LayoutControl1
        Me.TXT_GP_PERC.TabIndex = 5
        '
        'CHK_TRADING
        '
        Me.CHK_TRADING.EditValue = True
        Me.CHK_TRADING.EnterMoveNextControl = True
        Me.CHK_TRADING.Location = New System.Drawing.Point(826, 27)
        Me.CHK_TRADING.Name = "CHK_TRADING"
        Me.CHK_TRADING.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_TRADING.Properties.Appearance.Options.UseFont = True
        Me.CHK_TRADING.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_TRADING.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CHK_TRADING.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_TRADING.Properties.AppearanceFocused.Options.UseFont = True
        Me.CHK_TRADING.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_TRADING.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CHK_TRADING.Properties.Caption = "Trading [Ctrl+Num 1]"
        Me.CHK_TRADING.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch1
        Me.CHK_TRADING.Size = New System.Drawing.Size(194, 22)
        Me.CHK_TRADING.StyleController = Me.LayoutControl1
        Me.CHK_TRADING.TabIndex = 3
        '
        'TXT_FOM_DT
        '
        Me.TXT_FOM_DT.EditValue = New Date(2022, 11, 2, 13, 46, 55, 574)
        Me.TXT_FOM_DT.EnterMoveNextControl = True
        Me.TXT_FOM_DT.Location = New System.Drawing.Point(954, 134)
        Me.TXT_FOM_DT.Name = "TXT_FOM_DT"
        Me.TXT_FOM_DT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FOM_DT.Properties.Appearance.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.Button.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.Button.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.ButtonHighlighted.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.ButtonHighlighted.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.ButtonPressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.ButtonPressed.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.CalendarHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.CalendarHeader.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCell.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellDisabled.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellHighlighted.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellHighlighted.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellHoliday.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellHoliday.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellInactive.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellInactive.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellPressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellPressed.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellSelected.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellSpecial.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellSpecial.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellSpecialHighlighted.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellSpecialHighlighted.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellSpecialPressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellSpecialPressed.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellSpecialSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellSpecialSelected.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellToday.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.DayCellToday.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.Header.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.Header.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.HeaderHighlighted.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.HeaderHighlighted.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.HeaderPressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.HeaderPressed.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.WeekDay.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.WeekDay.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.WeekNumber.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceCalendar.WeekNumber.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FOM_DT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_FOM_DT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_FOM_DT.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_FOM_DT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_FOM_DT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_FOM_DT.Size = New System.Drawing.Size(91, 24)
        Me.TXT_FOM_DT.StyleController = Me.LayoutControl1
        Me.TXT_FOM_DT.TabIndex = 15
        '
        'CHK_PL
        '
        Me.CHK_PL.EnterMoveNextControl = True
        Me.CHK_PL.Location = New System.Drawing.Point(826, 53)
        Me.CHK_PL.Name = "CHK_PL"
        Me.CHK_PL.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_PL.Properties.Appearance.Options.UseFont = True
        Me.CHK_PL.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_PL.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CHK_PL.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_PL.Properties.AppearanceFocused.Options.UseFont = True
        Me.CHK_PL.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_PL.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CHK_PL.Properties.Caption = "Profit && Loss [Ctrl+Num 2]"
        Me.CHK_PL.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch1
        Me.CHK_PL.Size = New System.Drawing.Size(194, 22)
        Me.CHK_PL.StyleController = Me.LayoutControl1
        Me.CHK_PL.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlGroup9, Me.LayoutControlGroup10, Me.LayoutControlGroup11, Me.LayoutControlGroup12})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1157, 617)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TABCTRL_MAIN
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlItem1.Size = New System.Drawing.Size(820, 617)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlGroup9
        '
        Me.LayoutControlGroup9.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem15, Me.LayoutControlItem29, Me.LayoutControlItem16, Me.LayoutControlItem35, Me.LayoutControlItem30, Me.LayoutControlItem26, Me.LayoutControlItem36, Me.LayoutControlItem34, Me.EmptySpaceItem2, Me.EmptySpaceItem5, Me.EmptySpaceItem8})
        Me.LayoutControlGroup9.Location = New System.Drawing.Point(820, 0)
        Me.LayoutControlGroup9.Name = "LayoutControlGroup9"
        Me.LayoutControlGroup9.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup9.Size = New System.Drawing.Size(337, 107)
        Me.LayoutControlGroup9.Text = "Final Reports"
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.CHK_TRADING
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.Control = Me.TXT_GP_PERC
        Me.LayoutControlItem29.Location = New System.Drawing.Point(234, 0)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(95, 28)
        Me.LayoutControlItem29.Text = "GP %"
        Me.LayoutControlItem29.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(32, 17)
        Me.LayoutControlItem29.TextToControlDistance = 5
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.CHK_PL
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.Control = Me.PIC_PL
        Me.LayoutControlItem35.Location = New System.Drawing.Point(198, 30)
        Me.LayoutControlItem35.MaxSize = New System.Drawing.Size(24, 24)
        Me.LayoutControlItem35.MinSize = New System.Drawing.Size(24, 24)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(24, 24)
        Me.LayoutControlItem35.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem35.TextVisible = False
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.Control = Me.TXT_NP_PERC
        Me.LayoutControlItem30.Location = New System.Drawing.Point(232, 28)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(97, 28)
        Me.LayoutControlItem30.Text = "NP %"
        Me.LayoutControlItem30.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(33, 17)
        Me.LayoutControlItem30.TextToControlDistance = 5
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.CHK_BS
        Me.LayoutControlItem26.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem26.MaxSize = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem26.MinSize = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(198, 26)
        Me.LayoutControlItem26.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'LayoutControlItem36
        '
        Me.LayoutControlItem36.Control = Me.PIC_BS
        Me.LayoutControlItem36.Location = New System.Drawing.Point(198, 54)
        Me.LayoutControlItem36.MaxSize = New System.Drawing.Size(24, 24)
        Me.LayoutControlItem36.MinSize = New System.Drawing.Size(24, 24)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(24, 24)
        Me.LayoutControlItem36.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem36.TextVisible = False
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.Control = Me.PIC_TRAD
        Me.LayoutControlItem34.Location = New System.Drawing.Point(198, 0)
        Me.LayoutControlItem34.MaxSize = New System.Drawing.Size(24, 30)
        Me.LayoutControlItem34.MinSize = New System.Drawing.Size(24, 30)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(24, 30)
        Me.LayoutControlItem34.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem34.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(222, 56)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(107, 22)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(222, 0)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(12, 28)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem8
        '
        Me.EmptySpaceItem8.AllowHotTrack = False
        Me.EmptySpaceItem8.Location = New System.Drawing.Point(222, 28)
        Me.EmptySpaceItem8.Name = "EmptySpaceItem8"
        Me.EmptySpaceItem8.Size = New System.Drawing.Size(10, 28)
        Me.EmptySpaceItem8.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlGroup10
        '
        Me.LayoutControlGroup10.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4, Me.LayoutControlItem28, Me.LayoutControlItem3})
        Me.LayoutControlGroup10.Location = New System.Drawing.Point(820, 107)
        Me.LayoutControlGroup10.Name = "LayoutControlGroup10"
        Me.LayoutControlGroup10.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup10.Size = New System.Drawing.Size(337, 85)
        Me.LayoutControlGroup10.Text = "Report Filters"
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.TXT_FOM_DT
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(223, 28)
        Me.LayoutControlItem4.Text = "Finalize from:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.TXT_TO_DATE
        Me.LayoutControlItem28.Location = New System.Drawing.Point(223, 0)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(106, 28)
        Me.LayoutControlItem28.Text = "To:"
        Me.LayoutControlItem28.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(18, 17)
        Me.LayoutControlItem28.TextToControlDistance = 5
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CMB_COMPANY
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(329, 28)
        Me.LayoutControlItem3.Text = "Company:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlGroup11
        '
        Me.LayoutControlGroup11.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem13, Me.EmptySpaceItem4})
        Me.LayoutControlGroup11.Location = New System.Drawing.Point(820, 192)
        Me.LayoutControlGroup11.Name = "LayoutControlGroup11"
        Me.LayoutControlGroup11.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup11.Size = New System.Drawing.Size(337, 169)
        Me.LayoutControlGroup11.Text = "Stock && Accounts for Auto JV"
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.TXT_STOCK
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(254, 28)
        Me.LayoutControlItem5.Text = "Closing stock value:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.TXT_STK_AC
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(329, 28)
        Me.LayoutControlItem6.Text = "Closing stock A\C:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.TXT_TRD_AC
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(329, 28)
        Me.LayoutControlItem7.Text = "Trading && Mfg. A\C:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.TXT_PL_AC
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(329, 28)
        Me.LayoutControlItem8.Text = "Profit && Loss A\C:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.TXT_CAP_AC
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 112)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(329, 28)
        Me.LayoutControlItem13.Text = "Capital/P&&L Adj. A\C:"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(125, 17)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(254, 0)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(75, 28)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlGroup12
        '
        Me.LayoutControlGroup12.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem20, Me.LayoutControlItem23, Me.LayoutControlItem25, Me.LayoutControlGroup13})
        Me.LayoutControlGroup12.Location = New System.Drawing.Point(820, 361)
        Me.LayoutControlGroup12.Name = "LayoutControlGroup12"
        Me.LayoutControlGroup12.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup12.Size = New System.Drawing.Size(337, 256)
        Me.LayoutControlGroup12.Text = "Print Layouts"
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.CMB_TRD_LAYOUT
        Me.LayoutControlItem20.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(329, 28)
        Me.LayoutControlItem20.Text = "Trading:"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.CMB_PL_LAYOUT
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(329, 28)
        Me.LayoutControlItem23.Text = "Profit && Loss:"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.CMB_BS_LAYOUT
        Me.LayoutControlItem25.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(329, 28)
        Me.LayoutControlItem25.Text = "Balance sheet:"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlGroup13
        '
        Me.LayoutControlGroup13.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem27, Me.LayoutControlItem37, Me.LayoutControlItem38, Me.LayoutControlItem39, Me.EmptySpaceItem9, Me.EmptySpaceItem10, Me.EmptySpaceItem11, Me.EmptySpaceItem12})
        Me.LayoutControlGroup13.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlGroup13.Name = "LayoutControlGroup13"
        Me.LayoutControlGroup13.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup13.Size = New System.Drawing.Size(329, 143)
        Me.LayoutControlGroup13.Text = "Net Sales"
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.TXT_TOT_SALES
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(260, 28)
        Me.LayoutControlItem27.Text = "Total sales:"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlItem37
        '
        Me.LayoutControlItem37.Control = Me.TXT_TOT_GR
        Me.LayoutControlItem37.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(260, 28)
        Me.LayoutControlItem37.Text = "Total GR:"
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlItem38
        '
        Me.LayoutControlItem38.Control = Me.TXT_TOT_CRNOTE
        Me.LayoutControlItem38.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem38.Name = "LayoutControlItem38"
        Me.LayoutControlItem38.Size = New System.Drawing.Size(260, 30)
        Me.LayoutControlItem38.Text = "Total credit note:"
        Me.LayoutControlItem38.TextSize = New System.Drawing.Size(125, 17)
        '
        'LayoutControlItem39
        '
        Me.LayoutControlItem39.Control = Me.TXT_TOT_DRNOTE
        Me.LayoutControlItem39.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem39.Name = "LayoutControlItem39"
        Me.LayoutControlItem39.Size = New System.Drawing.Size(260, 28)
        Me.LayoutControlItem39.Text = "Total debit note:"
        Me.LayoutControlItem39.TextSize = New System.Drawing.Size(125, 17)
        '
        'EmptySpaceItem9
        '
        Me.EmptySpaceItem9.AllowHotTrack = False
        Me.EmptySpaceItem9.Location = New System.Drawing.Point(260, 0)
        Me.EmptySpaceItem9.Name = "EmptySpaceItem9"
        Me.EmptySpaceItem9.Size = New System.Drawing.Size(61, 28)
        Me.EmptySpaceItem9.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem10
        '
        Me.EmptySpaceItem10.AllowHotTrack = False
        Me.EmptySpaceItem10.Location = New System.Drawing.Point(260, 28)
        Me.EmptySpaceItem10.Name = "EmptySpaceItem10"
        Me.EmptySpaceItem10.Size = New System.Drawing.Size(61, 28)
        Me.EmptySpaceItem10.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem11
        '
        Me.EmptySpaceItem11.AllowHotTrack = False
        Me.EmptySpaceItem11.Location = New System.Drawing.Point(260, 56)
        Me.EmptySpaceItem11.Name = "EmptySpaceItem11"
        Me.EmptySpaceItem11.Size = New System.Drawing.Size(61, 28)
        Me.EmptySpaceItem11.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem12
        '
        Me.EmptySpaceItem12.AllowHotTrack = False
        Me.EmptySpaceItem12.Location = New System.Drawing.Point(260, 84)
        Me.EmptySpaceItem12.Name = "EmptySpaceItem12"
        Me.EmptySpaceItem12.Size = New System.Drawing.Size(61, 30)
        Me.EmptySpaceItem12.TextSize = New System.Drawing.Size(0, 0)
        '
        'IMG_COLL
        '
        Me.IMG_COLL.ImageStream = CType(resources.GetObject("IMG_COLL.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.IMG_COLL.Images.SetKeyName(0, "close_app.png")
        Me.IMG_COLL.Images.SetKeyName(1, "sign-check-icon.png")
        '
        'xtraFinalize
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1157, 617)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.IconOptions.Icon = CType(resources.GetObject("xtraFinalize.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraFinalize"
        Me.ShowInTaskbar = False
        Me.Text = "xtraFinalize"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.TXT_TOT_DRNOTE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TOT_CRNOTE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TOT_GR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TOT_SALES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_BS_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TO_DATE.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TO_DATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PL_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_BS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_TRD_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TRD_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CAP_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PL_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_STK_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_NP_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_PL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TABCTRL_MAIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TABCTRL_MAIN.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.TABCTRL_DATA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TABCTRL_DATA.ResumeLayout(False)
        Me.tp_trading.ResumeLayout(False)
        CType(Me.LayoutControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl6.ResumeLayout(False)
        CType(Me.flx_TRD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tp_pl.ResumeLayout(False)
        CType(Me.LayoutControl7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl7.ResumeLayout(False)
        CType(Me.flx_PL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tp_bs.ResumeLayout(False)
        CType(Me.LayoutControl8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl8.ResumeLayout(False)
        CType(Me.flx_BS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage3.ResumeLayout(False)
        CType(Me.LayoutControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl4.ResumeLayout(False)
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage4.ResumeLayout(False)
        CType(Me.LayoutControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl5.ResumeLayout(False)
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_BS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_STOCK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_TRAD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GP_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_TRADING.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FOM_DT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FOM_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_COLL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
