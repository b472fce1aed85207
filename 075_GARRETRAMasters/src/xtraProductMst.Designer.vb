Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraLayout
Partial Class xtraProductMst
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraProductMst))
        Me.FLX_ITEMS = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.PIC_ITEM = New DevExpress.XtraEditors.PictureEdit()
        Me.HLINK_IMG = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.IMG_COLL = New DevExpress.Utils.ImageCollection(Me.components)
        Me.CAMERA_CTRL = New DevExpress.XtraEditors.Camera.CameraControl()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_MAIN = New DevExpress.XtraTab.XtraTabPage()
        Me.CMB_SUBITEM = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SCR5 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl32 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SCR4 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl31 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SCR3 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl30 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SCR2 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl29 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SCR1 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl28 = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_USE_BATCH = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_SHW_STK = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_INCL_TAX = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl27 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_DEL = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DESC = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_COMPNY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MTR_DTLS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BRAND = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COLOUR = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SIZE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_WIDTH = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_LENTH = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_RL5 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_RL4 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_RL3 = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_RL2 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_RL1 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_RETRATE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PACK = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CUT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BATCHNO = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SALERATE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PURRATE = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_KFC = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LBL_KFC = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_GST_CES = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_GST_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_GST_SLB = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_UNIT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_HSN = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_GROUP = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_CODE = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_CODE = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PRODCT = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_NAME = New DevExpress.XtraEditors.LabelControl()
        Me.HLINK_CAMERA = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.TP_CAMERA = New DevExpress.XtraTab.XtraTabPage()
        Me.HLINK_REFRESH = New DevExpress.XtraEditors.HyperlinkLabelControl()
        CType(Me.FLX_ITEMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_ITEM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_COLL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.TP_MAIN.SuspendLayout()
        CType(Me.CMB_SUBITEM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SCR5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SCR4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SCR3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SCR2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SCR1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_USE_BATCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHW_STK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_INCL_TAX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DESC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPNY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MTR_DTLS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BRAND.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COLOUR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SIZE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_WIDTH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_LENTH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RL5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RL4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RL3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RL2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RL1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RETRATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PACK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BATCHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SALERATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PURRATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_KFC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_GST_CES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GST_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_GST_SLB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_UNIT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_HSN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_GROUP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PRODCT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_CAMERA.SuspendLayout()
        Me.SuspendLayout()
        '
        'FLX_ITEMS
        '
        Me.FLX_ITEMS.AllowEditing = False
        Me.FLX_ITEMS.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.FLX_ITEMS.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_ITEMS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_ITEMS.ColumnInfo = "10,1,0,0,0,120,Columns:"
        Me.FLX_ITEMS.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_ITEMS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ITEMS.Location = New System.Drawing.Point(4, 37)
        Me.FLX_ITEMS.Name = "FLX_ITEMS"
        Me.FLX_ITEMS.Rows.DefaultSize = 24
        Me.FLX_ITEMS.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_ITEMS.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Standard
        Me.FLX_ITEMS.Size = New System.Drawing.Size(359, 441)
        Me.FLX_ITEMS.StyleInfo = resources.GetString("FLX_ITEMS.StyleInfo")
        Me.FLX_ITEMS.TabIndex = 35
        Me.FLX_ITEMS.TabStop = False
        '
        'PBAR
        '
        Me.PBAR.EditValue = "50"
        Me.PBAR.EnterMoveNextControl = True
        Me.PBAR.Location = New System.Drawing.Point(3, 33)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(363, 3)
        Me.PBAR.TabIndex = 3
        '
        'PIC_ITEM
        '
        Me.PIC_ITEM.Cursor = System.Windows.Forms.Cursors.Default
        Me.PIC_ITEM.EnterMoveNextControl = True
        Me.PIC_ITEM.Location = New System.Drawing.Point(604, 3)
        Me.PIC_ITEM.Name = "PIC_ITEM"
        Me.PIC_ITEM.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PIC_ITEM.Properties.Appearance.Options.UseBackColor = True
        Me.PIC_ITEM.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PIC_ITEM.Properties.ShowMenu = False
        Me.PIC_ITEM.Properties.ShowZoomSubMenu = DevExpress.Utils.DefaultBoolean.[False]
        Me.PIC_ITEM.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PIC_ITEM.Size = New System.Drawing.Size(140, 124)
        Me.PIC_ITEM.TabIndex = 4
        '
        'HLINK_IMG
        '
        Me.HLINK_IMG.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_IMG.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLINK_IMG.Appearance.ImageIndex = 1
        Me.HLINK_IMG.Appearance.ImageList = Me.IMG_COLL
        Me.HLINK_IMG.Appearance.Options.UseFont = True
        Me.HLINK_IMG.Appearance.Options.UseImageAlign = True
        Me.HLINK_IMG.Appearance.Options.UseImageIndex = True
        Me.HLINK_IMG.Appearance.Options.UseImageList = True
        Me.HLINK_IMG.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_IMG.AppearanceDisabled.Options.UseFont = True
        Me.HLINK_IMG.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_IMG.AppearanceHovered.Options.UseFont = True
        Me.HLINK_IMG.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_IMG.AppearancePressed.Options.UseFont = True
        Me.HLINK_IMG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HLINK_IMG.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLINK_IMG.Location = New System.Drawing.Point(607, 132)
        Me.HLINK_IMG.Name = "HLINK_IMG"
        Me.HLINK_IMG.Size = New System.Drawing.Size(132, 32)
        Me.HLINK_IMG.TabIndex = 41
        Me.HLINK_IMG.Text = "Photos [Ctrl+F8]"
        '
        'IMG_COLL
        '
        Me.IMG_COLL.ImageSize = New System.Drawing.Size(28, 28)
        Me.IMG_COLL.ImageStream = CType(resources.GetObject("IMG_COLL.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.IMG_COLL.Images.SetKeyName(0, "default.png")
        Me.IMG_COLL.Images.SetKeyName(1, "Image.png")
        Me.IMG_COLL.Images.SetKeyName(2, "camera.png")
        Me.IMG_COLL.Images.SetKeyName(3, "reload.png")
        '
        'CAMERA_CTRL
        '
        Me.CAMERA_CTRL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CAMERA_CTRL.Location = New System.Drawing.Point(38, 40)
        Me.CAMERA_CTRL.Name = "CAMERA_CTRL"
        Me.CAMERA_CTRL.Size = New System.Drawing.Size(400, 250)
        Me.CAMERA_CTRL.TabIndex = 6
        Me.CAMERA_CTRL.Text = "CameraControl1"
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Location = New System.Drawing.Point(367, 3)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.TP_MAIN
        Me.TAB_CTRL.Size = New System.Drawing.Size(749, 476)
        Me.TAB_CTRL.TabIndex = 7
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_MAIN, Me.TP_CAMERA})
        '
        'TP_MAIN
        '
        Me.TP_MAIN.Controls.Add(Me.CMB_SUBITEM)
        Me.TP_MAIN.Controls.Add(Me.LabelControl18)
        Me.TP_MAIN.Controls.Add(Me.TXT_SCR5)
        Me.TP_MAIN.Controls.Add(Me.LabelControl32)
        Me.TP_MAIN.Controls.Add(Me.TXT_SCR4)
        Me.TP_MAIN.Controls.Add(Me.LabelControl31)
        Me.TP_MAIN.Controls.Add(Me.TXT_SCR3)
        Me.TP_MAIN.Controls.Add(Me.LabelControl30)
        Me.TP_MAIN.Controls.Add(Me.TXT_SCR2)
        Me.TP_MAIN.Controls.Add(Me.LabelControl29)
        Me.TP_MAIN.Controls.Add(Me.TXT_SCR1)
        Me.TP_MAIN.Controls.Add(Me.LabelControl28)
        Me.TP_MAIN.Controls.Add(Me.CHK_USE_BATCH)
        Me.TP_MAIN.Controls.Add(Me.CHK_SHW_STK)
        Me.TP_MAIN.Controls.Add(Me.CHK_INCL_TAX)
        Me.TP_MAIN.Controls.Add(Me.LabelControl27)
        Me.TP_MAIN.Controls.Add(Me.BTN_DEL)
        Me.TP_MAIN.Controls.Add(Me.BTN_SAVE)
        Me.TP_MAIN.Controls.Add(Me.BTN_CLOSE)
        Me.TP_MAIN.Controls.Add(Me.LabelControl26)
        Me.TP_MAIN.Controls.Add(Me.TXT_DESC)
        Me.TP_MAIN.Controls.Add(Me.LabelControl25)
        Me.TP_MAIN.Controls.Add(Me.CMB_COMPNY)
        Me.TP_MAIN.Controls.Add(Me.LabelControl24)
        Me.TP_MAIN.Controls.Add(Me.TXT_MTR_DTLS)
        Me.TP_MAIN.Controls.Add(Me.LabelControl23)
        Me.TP_MAIN.Controls.Add(Me.TXT_BRAND)
        Me.TP_MAIN.Controls.Add(Me.CMB_COLOUR)
        Me.TP_MAIN.Controls.Add(Me.LabelControl22)
        Me.TP_MAIN.Controls.Add(Me.TXT_SIZE)
        Me.TP_MAIN.Controls.Add(Me.LabelControl19)
        Me.TP_MAIN.Controls.Add(Me.TXT_WIDTH)
        Me.TP_MAIN.Controls.Add(Me.LabelControl20)
        Me.TP_MAIN.Controls.Add(Me.LabelControl21)
        Me.TP_MAIN.Controls.Add(Me.TXT_LENTH)
        Me.TP_MAIN.Controls.Add(Me.TXT_RL5)
        Me.TP_MAIN.Controls.Add(Me.LabelControl17)
        Me.TP_MAIN.Controls.Add(Me.TXT_RL4)
        Me.TP_MAIN.Controls.Add(Me.LabelControl16)
        Me.TP_MAIN.Controls.Add(Me.LabelControl15)
        Me.TP_MAIN.Controls.Add(Me.TXT_RL3)
        Me.TP_MAIN.Controls.Add(Me.TXT_RL2)
        Me.TP_MAIN.Controls.Add(Me.LabelControl14)
        Me.TP_MAIN.Controls.Add(Me.TXT_RL1)
        Me.TP_MAIN.Controls.Add(Me.LabelControl13)
        Me.TP_MAIN.Controls.Add(Me.LabelControl12)
        Me.TP_MAIN.Controls.Add(Me.TXT_RETRATE)
        Me.TP_MAIN.Controls.Add(Me.LabelControl11)
        Me.TP_MAIN.Controls.Add(Me.TXT_PACK)
        Me.TP_MAIN.Controls.Add(Me.TXT_CUT)
        Me.TP_MAIN.Controls.Add(Me.LabelControl10)
        Me.TP_MAIN.Controls.Add(Me.LabelControl9)
        Me.TP_MAIN.Controls.Add(Me.TXT_BATCHNO)
        Me.TP_MAIN.Controls.Add(Me.LabelControl8)
        Me.TP_MAIN.Controls.Add(Me.TXT_SALERATE)
        Me.TP_MAIN.Controls.Add(Me.LabelControl7)
        Me.TP_MAIN.Controls.Add(Me.TXT_PURRATE)
        Me.TP_MAIN.Controls.Add(Me.CMB_KFC)
        Me.TP_MAIN.Controls.Add(Me.LBL_KFC)
        Me.TP_MAIN.Controls.Add(Me.CMB_GST_CES)
        Me.TP_MAIN.Controls.Add(Me.LabelControl6)
        Me.TP_MAIN.Controls.Add(Me.TXT_GST_PERC)
        Me.TP_MAIN.Controls.Add(Me.LabelControl5)
        Me.TP_MAIN.Controls.Add(Me.CMB_GST_SLB)
        Me.TP_MAIN.Controls.Add(Me.LabelControl4)
        Me.TP_MAIN.Controls.Add(Me.LabelControl3)
        Me.TP_MAIN.Controls.Add(Me.CMB_UNIT)
        Me.TP_MAIN.Controls.Add(Me.LabelControl2)
        Me.TP_MAIN.Controls.Add(Me.TXT_HSN)
        Me.TP_MAIN.Controls.Add(Me.CMB_GROUP)
        Me.TP_MAIN.Controls.Add(Me.LabelControl1)
        Me.TP_MAIN.Controls.Add(Me.TXT_CODE)
        Me.TP_MAIN.Controls.Add(Me.LBL_CODE)
        Me.TP_MAIN.Controls.Add(Me.TXT_PRODCT)
        Me.TP_MAIN.Controls.Add(Me.LBL_NAME)
        Me.TP_MAIN.Controls.Add(Me.HLINK_CAMERA)
        Me.TP_MAIN.Controls.Add(Me.HLINK_IMG)
        Me.TP_MAIN.Controls.Add(Me.PIC_ITEM)
        Me.TP_MAIN.Name = "TP_MAIN"
        Me.TP_MAIN.Size = New System.Drawing.Size(747, 451)
        Me.TP_MAIN.Text = "MAIN"
        '
        'CMB_SUBITEM
        '
        Me.CMB_SUBITEM.EnterMoveNextControl = True
        Me.CMB_SUBITEM.Location = New System.Drawing.Point(566, 384)
        Me.CMB_SUBITEM.Name = "CMB_SUBITEM"
        Me.CMB_SUBITEM.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBITEM.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUBITEM.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBITEM.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUBITEM.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBITEM.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUBITEM.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBITEM.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUBITEM.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBITEM.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUBITEM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUBITEM.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_SUBITEM.Size = New System.Drawing.Size(178, 24)
        Me.CMB_SUBITEM.TabIndex = 37
        Me.CMB_SUBITEM.Tag = "0"
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl18.Appearance.Options.UseFont = True
        Me.LabelControl18.Location = New System.Drawing.Point(566, 360)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(78, 17)
        Me.LabelControl18.TabIndex = 72
        Me.LabelControl18.Text = "Sub Product:"
        '
        'TXT_SCR5
        '
        Me.TXT_SCR5.EnterMoveNextControl = True
        Me.TXT_SCR5.Location = New System.Drawing.Point(239, 384)
        Me.TXT_SCR5.Name = "TXT_SCR5"
        Me.TXT_SCR5.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR5.Properties.Appearance.Options.UseFont = True
        Me.TXT_SCR5.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR5.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SCR5.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR5.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SCR5.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR5.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SCR5.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SCR5.Properties.MaxLength = 80
        Me.TXT_SCR5.Size = New System.Drawing.Size(321, 24)
        Me.TXT_SCR5.TabIndex = 33
        '
        'LabelControl32
        '
        Me.LabelControl32.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl32.Appearance.Options.UseFont = True
        Me.LabelControl32.Location = New System.Drawing.Point(172, 387)
        Me.LabelControl32.Name = "LabelControl32"
        Me.LabelControl32.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl32.TabIndex = 70
        Me.LabelControl32.Text = "Screen 05:"
        '
        'TXT_SCR4
        '
        Me.TXT_SCR4.EnterMoveNextControl = True
        Me.TXT_SCR4.Location = New System.Drawing.Point(239, 357)
        Me.TXT_SCR4.Name = "TXT_SCR4"
        Me.TXT_SCR4.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR4.Properties.Appearance.Options.UseFont = True
        Me.TXT_SCR4.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR4.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SCR4.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR4.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SCR4.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR4.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SCR4.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SCR4.Properties.MaxLength = 80
        Me.TXT_SCR4.Size = New System.Drawing.Size(321, 24)
        Me.TXT_SCR4.TabIndex = 31
        '
        'LabelControl31
        '
        Me.LabelControl31.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl31.Appearance.Options.UseFont = True
        Me.LabelControl31.Location = New System.Drawing.Point(172, 360)
        Me.LabelControl31.Name = "LabelControl31"
        Me.LabelControl31.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl31.TabIndex = 68
        Me.LabelControl31.Text = "Screen 04:"
        '
        'TXT_SCR3
        '
        Me.TXT_SCR3.EnterMoveNextControl = True
        Me.TXT_SCR3.Location = New System.Drawing.Point(239, 330)
        Me.TXT_SCR3.Name = "TXT_SCR3"
        Me.TXT_SCR3.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR3.Properties.Appearance.Options.UseFont = True
        Me.TXT_SCR3.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR3.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SCR3.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR3.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SCR3.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR3.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SCR3.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SCR3.Properties.MaxLength = 80
        Me.TXT_SCR3.Size = New System.Drawing.Size(321, 24)
        Me.TXT_SCR3.TabIndex = 29
        '
        'LabelControl30
        '
        Me.LabelControl30.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl30.Appearance.Options.UseFont = True
        Me.LabelControl30.Location = New System.Drawing.Point(172, 333)
        Me.LabelControl30.Name = "LabelControl30"
        Me.LabelControl30.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl30.TabIndex = 66
        Me.LabelControl30.Text = "Screen 03:"
        '
        'TXT_SCR2
        '
        Me.TXT_SCR2.EnterMoveNextControl = True
        Me.TXT_SCR2.Location = New System.Drawing.Point(239, 303)
        Me.TXT_SCR2.Name = "TXT_SCR2"
        Me.TXT_SCR2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR2.Properties.Appearance.Options.UseFont = True
        Me.TXT_SCR2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SCR2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR2.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SCR2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SCR2.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SCR2.Properties.MaxLength = 80
        Me.TXT_SCR2.Size = New System.Drawing.Size(321, 24)
        Me.TXT_SCR2.TabIndex = 27
        '
        'LabelControl29
        '
        Me.LabelControl29.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl29.Appearance.Options.UseFont = True
        Me.LabelControl29.Location = New System.Drawing.Point(172, 306)
        Me.LabelControl29.Name = "LabelControl29"
        Me.LabelControl29.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl29.TabIndex = 64
        Me.LabelControl29.Text = "Screen 02:"
        '
        'TXT_SCR1
        '
        Me.TXT_SCR1.EnterMoveNextControl = True
        Me.TXT_SCR1.Location = New System.Drawing.Point(239, 276)
        Me.TXT_SCR1.Name = "TXT_SCR1"
        Me.TXT_SCR1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR1.Properties.Appearance.Options.UseFont = True
        Me.TXT_SCR1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SCR1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR1.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SCR1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SCR1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SCR1.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SCR1.Properties.MaxLength = 80
        Me.TXT_SCR1.Size = New System.Drawing.Size(321, 24)
        Me.TXT_SCR1.TabIndex = 25
        '
        'LabelControl28
        '
        Me.LabelControl28.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl28.Appearance.Options.UseFont = True
        Me.LabelControl28.Location = New System.Drawing.Point(172, 279)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(59, 17)
        Me.LabelControl28.TabIndex = 62
        Me.LabelControl28.Text = "Screen 01:"
        '
        'CHK_USE_BATCH
        '
        Me.CHK_USE_BATCH.EnterMoveNextControl = True
        Me.CHK_USE_BATCH.Location = New System.Drawing.Point(566, 331)
        Me.CHK_USE_BATCH.Name = "CHK_USE_BATCH"
        Me.CHK_USE_BATCH.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_USE_BATCH.Properties.Appearance.Options.UseFont = True
        Me.CHK_USE_BATCH.Properties.Caption = "&Use batch for production"
        Me.CHK_USE_BATCH.Size = New System.Drawing.Size(178, 21)
        Me.CHK_USE_BATCH.TabIndex = 36
        '
        'CHK_SHW_STK
        '
        Me.CHK_SHW_STK.EditValue = True
        Me.CHK_SHW_STK.EnterMoveNextControl = True
        Me.CHK_SHW_STK.Location = New System.Drawing.Point(566, 304)
        Me.CHK_SHW_STK.Name = "CHK_SHW_STK"
        Me.CHK_SHW_STK.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_SHW_STK.Properties.Appearance.Options.UseFont = True
        Me.CHK_SHW_STK.Properties.Caption = "Show in &stock report"
        Me.CHK_SHW_STK.Size = New System.Drawing.Size(153, 21)
        Me.CHK_SHW_STK.TabIndex = 35
        '
        'CHK_INCL_TAX
        '
        Me.CHK_INCL_TAX.EnterMoveNextControl = True
        Me.CHK_INCL_TAX.Location = New System.Drawing.Point(566, 277)
        Me.CHK_INCL_TAX.Name = "CHK_INCL_TAX"
        Me.CHK_INCL_TAX.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_INCL_TAX.Properties.Appearance.Options.UseFont = True
        Me.CHK_INCL_TAX.Properties.Caption = "Rate inclusive of &tax"
        Me.CHK_INCL_TAX.Size = New System.Drawing.Size(143, 21)
        Me.CHK_INCL_TAX.TabIndex = 34
        '
        'LabelControl27
        '
        Me.LabelControl27.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl27.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl27.Appearance.Options.UseFont = True
        Me.LabelControl27.Appearance.Options.UseForeColor = True
        Me.LabelControl27.Location = New System.Drawing.Point(403, 27)
        Me.LabelControl27.Name = "LabelControl27"
        Me.LabelControl27.Size = New System.Drawing.Size(67, 17)
        Me.LabelControl27.TabIndex = 61
        Me.LabelControl27.Text = "[500 Chars]"
        '
        'BTN_DEL
        '
        Me.BTN_DEL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_DEL.Appearance.Options.UseFont = True
        Me.BTN_DEL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_DEL.AppearanceDisabled.Options.UseFont = True
        Me.BTN_DEL.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_DEL.AppearanceHovered.Options.UseFont = True
        Me.BTN_DEL.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_DEL.AppearancePressed.Options.UseFont = True
        Me.BTN_DEL.Location = New System.Drawing.Point(380, 431)
        Me.BTN_DEL.Name = "BTN_DEL"
        Me.BTN_DEL.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_DEL.Size = New System.Drawing.Size(116, 27)
        Me.BTN_DEL.TabIndex = 40
        Me.BTN_DEL.TabStop = False
        Me.BTN_DEL.Text = "Delete [Ctrl+Del]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_SAVE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearanceHovered.Options.UseFont = True
        Me.BTN_SAVE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearancePressed.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(502, 431)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SAVE.Size = New System.Drawing.Size(116, 27)
        Me.BTN_SAVE.TabIndex = 38
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceHovered.Options.UseFont = True
        Me.BTN_CLOSE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearancePressed.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(623, 431)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(116, 27)
        Me.BTN_CLOSE.TabIndex = 39
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'LabelControl26
        '
        Me.LabelControl26.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl26.Appearance.Options.UseFont = True
        Me.LabelControl26.Location = New System.Drawing.Point(402, 7)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(71, 17)
        Me.LabelControl26.TabIndex = 60
        Me.LabelControl26.Text = "Description:"
        '
        'TXT_DESC
        '
        Me.TXT_DESC.EnterMoveNextControl = True
        Me.TXT_DESC.Location = New System.Drawing.Point(484, 5)
        Me.TXT_DESC.Name = "TXT_DESC"
        Me.TXT_DESC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DESC.Properties.Appearance.Options.UseFont = True
        Me.TXT_DESC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DESC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DESC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DESC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DESC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DESC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DESC.Properties.MaxLength = 499
        Me.TXT_DESC.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TXT_DESC.Size = New System.Drawing.Size(114, 122)
        Me.TXT_DESC.TabIndex = 3
        '
        'LabelControl25
        '
        Me.LabelControl25.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl25.Appearance.Options.UseFont = True
        Me.LabelControl25.Location = New System.Drawing.Point(5, 252)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl25.TabIndex = 58
        Me.LabelControl25.Text = "Company:"
        '
        'CMB_COMPNY
        '
        Me.CMB_COMPNY.EnterMoveNextControl = True
        Me.CMB_COMPNY.Location = New System.Drawing.Point(100, 249)
        Me.CMB_COMPNY.Name = "CMB_COMPNY"
        Me.CMB_COMPNY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPNY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPNY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPNY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPNY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPNY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPNY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPNY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPNY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPNY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPNY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPNY.Properties.ImmediatePopup = True
        Me.CMB_COMPNY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMPNY.Size = New System.Drawing.Size(296, 24)
        Me.CMB_COMPNY.TabIndex = 22
        '
        'LabelControl24
        '
        Me.LabelControl24.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl24.Appearance.Options.UseFont = True
        Me.LabelControl24.Location = New System.Drawing.Point(402, 225)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(77, 17)
        Me.LabelControl24.TabIndex = 56
        Me.LabelControl24.Text = "Meter Detail:"
        '
        'TXT_MTR_DTLS
        '
        Me.TXT_MTR_DTLS.EnterMoveNextControl = True
        Me.TXT_MTR_DTLS.Location = New System.Drawing.Point(484, 222)
        Me.TXT_MTR_DTLS.Name = "TXT_MTR_DTLS"
        Me.TXT_MTR_DTLS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MTR_DTLS.Properties.Appearance.Options.UseFont = True
        Me.TXT_MTR_DTLS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MTR_DTLS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_MTR_DTLS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MTR_DTLS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_MTR_DTLS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MTR_DTLS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_MTR_DTLS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_MTR_DTLS.Size = New System.Drawing.Size(260, 24)
        Me.TXT_MTR_DTLS.TabIndex = 21
        '
        'LabelControl23
        '
        Me.LabelControl23.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl23.Appearance.Options.UseFont = True
        Me.LabelControl23.Location = New System.Drawing.Point(5, 225)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(67, 17)
        Me.LabelControl23.TabIndex = 54
        Me.LabelControl23.Text = "Size/Brand:"
        '
        'TXT_BRAND
        '
        Me.TXT_BRAND.EnterMoveNextControl = True
        Me.TXT_BRAND.Location = New System.Drawing.Point(100, 222)
        Me.TXT_BRAND.Name = "TXT_BRAND"
        Me.TXT_BRAND.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BRAND.Properties.Appearance.Options.UseFont = True
        Me.TXT_BRAND.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BRAND.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BRAND.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BRAND.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BRAND.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BRAND.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BRAND.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BRAND.Size = New System.Drawing.Size(296, 24)
        Me.TXT_BRAND.TabIndex = 20
        '
        'CMB_COLOUR
        '
        Me.CMB_COLOUR.EnterMoveNextControl = True
        Me.CMB_COLOUR.Location = New System.Drawing.Point(648, 195)
        Me.CMB_COLOUR.Name = "CMB_COLOUR"
        Me.CMB_COLOUR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COLOUR.Properties.Appearance.Options.UseFont = True
        Me.CMB_COLOUR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COLOUR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COLOUR.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COLOUR.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COLOUR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COLOUR.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COLOUR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COLOUR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COLOUR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COLOUR.Properties.ImmediatePopup = True
        Me.CMB_COLOUR.Size = New System.Drawing.Size(96, 24)
        Me.CMB_COLOUR.TabIndex = 19
        '
        'LabelControl22
        '
        Me.LabelControl22.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl22.Appearance.Options.UseFont = True
        Me.LabelControl22.Location = New System.Drawing.Point(575, 198)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(43, 17)
        Me.LabelControl22.TabIndex = 51
        Me.LabelControl22.Text = "Colour:"
        '
        'TXT_SIZE
        '
        Me.TXT_SIZE.EditValue = "0.00"
        Me.TXT_SIZE.EnterMoveNextControl = True
        Me.TXT_SIZE.Location = New System.Drawing.Point(484, 195)
        Me.TXT_SIZE.Name = "TXT_SIZE"
        Me.TXT_SIZE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SIZE.Properties.Appearance.Options.UseFont = True
        Me.TXT_SIZE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SIZE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SIZE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SIZE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SIZE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SIZE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SIZE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SIZE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SIZE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SIZE.Properties.Mask.EditMask = "f"
        Me.TXT_SIZE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SIZE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_SIZE.Size = New System.Drawing.Size(76, 24)
        Me.TXT_SIZE.TabIndex = 18
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl19.Appearance.Options.UseFont = True
        Me.LabelControl19.Location = New System.Drawing.Point(402, 198)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(26, 17)
        Me.LabelControl19.TabIndex = 49
        Me.LabelControl19.Text = "Size:"
        '
        'TXT_WIDTH
        '
        Me.TXT_WIDTH.EditValue = "0.00"
        Me.TXT_WIDTH.EnterMoveNextControl = True
        Me.TXT_WIDTH.Location = New System.Drawing.Point(292, 195)
        Me.TXT_WIDTH.Name = "TXT_WIDTH"
        Me.TXT_WIDTH.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WIDTH.Properties.Appearance.Options.UseFont = True
        Me.TXT_WIDTH.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_WIDTH.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_WIDTH.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WIDTH.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_WIDTH.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WIDTH.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_WIDTH.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WIDTH.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_WIDTH.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_WIDTH.Properties.Mask.EditMask = "f"
        Me.TXT_WIDTH.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_WIDTH.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_WIDTH.Size = New System.Drawing.Size(104, 24)
        Me.TXT_WIDTH.TabIndex = 17
        '
        'LabelControl20
        '
        Me.LabelControl20.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl20.Appearance.Options.UseFont = True
        Me.LabelControl20.Location = New System.Drawing.Point(228, 198)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(40, 17)
        Me.LabelControl20.TabIndex = 47
        Me.LabelControl20.Text = "Width:"
        '
        'LabelControl21
        '
        Me.LabelControl21.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl21.Appearance.Options.UseFont = True
        Me.LabelControl21.Location = New System.Drawing.Point(5, 198)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(45, 17)
        Me.LabelControl21.TabIndex = 46
        Me.LabelControl21.Text = "Length:"
        '
        'TXT_LENTH
        '
        Me.TXT_LENTH.EditValue = "0.00"
        Me.TXT_LENTH.EnterMoveNextControl = True
        Me.TXT_LENTH.Location = New System.Drawing.Point(100, 195)
        Me.TXT_LENTH.Name = "TXT_LENTH"
        Me.TXT_LENTH.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LENTH.Properties.Appearance.Options.UseFont = True
        Me.TXT_LENTH.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_LENTH.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_LENTH.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LENTH.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_LENTH.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LENTH.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_LENTH.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_LENTH.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_LENTH.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_LENTH.Properties.Mask.EditMask = "f"
        Me.TXT_LENTH.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_LENTH.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_LENTH.Size = New System.Drawing.Size(115, 24)
        Me.TXT_LENTH.TabIndex = 16
        '
        'TXT_RL5
        '
        Me.TXT_RL5.EditValue = "0.00"
        Me.TXT_RL5.EnterMoveNextControl = True
        Me.TXT_RL5.Location = New System.Drawing.Point(100, 384)
        Me.TXT_RL5.Name = "TXT_RL5"
        Me.TXT_RL5.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL5.Properties.Appearance.Options.UseFont = True
        Me.TXT_RL5.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RL5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RL5.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL5.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RL5.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL5.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RL5.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL5.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RL5.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RL5.Properties.Mask.EditMask = "f"
        Me.TXT_RL5.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RL5.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_RL5.Size = New System.Drawing.Size(66, 24)
        Me.TXT_RL5.TabIndex = 32
        '
        'LabelControl17
        '
        Me.LabelControl17.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl17.Appearance.Options.UseFont = True
        Me.LabelControl17.Location = New System.Drawing.Point(5, 387)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(82, 17)
        Me.LabelControl17.TabIndex = 43
        Me.LabelControl17.Text = "Rate Level 05:"
        '
        'TXT_RL4
        '
        Me.TXT_RL4.EditValue = "0.00"
        Me.TXT_RL4.EnterMoveNextControl = True
        Me.TXT_RL4.Location = New System.Drawing.Point(100, 357)
        Me.TXT_RL4.Name = "TXT_RL4"
        Me.TXT_RL4.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL4.Properties.Appearance.Options.UseFont = True
        Me.TXT_RL4.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RL4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RL4.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL4.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RL4.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL4.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RL4.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL4.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RL4.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RL4.Properties.Mask.EditMask = "f"
        Me.TXT_RL4.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RL4.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_RL4.Size = New System.Drawing.Size(66, 24)
        Me.TXT_RL4.TabIndex = 30
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl16.Appearance.Options.UseFont = True
        Me.LabelControl16.Location = New System.Drawing.Point(5, 360)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(82, 17)
        Me.LabelControl16.TabIndex = 41
        Me.LabelControl16.Text = "Rate Level 04:"
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl15.Appearance.Options.UseFont = True
        Me.LabelControl15.Location = New System.Drawing.Point(5, 333)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(82, 17)
        Me.LabelControl15.TabIndex = 40
        Me.LabelControl15.Text = "Rate Level 03:"
        '
        'TXT_RL3
        '
        Me.TXT_RL3.EditValue = "0.00"
        Me.TXT_RL3.EnterMoveNextControl = True
        Me.TXT_RL3.Location = New System.Drawing.Point(100, 330)
        Me.TXT_RL3.Name = "TXT_RL3"
        Me.TXT_RL3.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL3.Properties.Appearance.Options.UseFont = True
        Me.TXT_RL3.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RL3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RL3.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL3.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RL3.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL3.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RL3.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL3.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RL3.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RL3.Properties.Mask.EditMask = "f"
        Me.TXT_RL3.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RL3.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_RL3.Size = New System.Drawing.Size(66, 24)
        Me.TXT_RL3.TabIndex = 28
        '
        'TXT_RL2
        '
        Me.TXT_RL2.EditValue = "0.00"
        Me.TXT_RL2.EnterMoveNextControl = True
        Me.TXT_RL2.Location = New System.Drawing.Point(100, 303)
        Me.TXT_RL2.Name = "TXT_RL2"
        Me.TXT_RL2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL2.Properties.Appearance.Options.UseFont = True
        Me.TXT_RL2.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RL2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RL2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RL2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL2.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RL2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RL2.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RL2.Properties.Mask.EditMask = "f"
        Me.TXT_RL2.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RL2.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_RL2.Size = New System.Drawing.Size(66, 24)
        Me.TXT_RL2.TabIndex = 26
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl14.Appearance.Options.UseFont = True
        Me.LabelControl14.Location = New System.Drawing.Point(5, 306)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(82, 17)
        Me.LabelControl14.TabIndex = 37
        Me.LabelControl14.Text = "Rate Level 02:"
        '
        'TXT_RL1
        '
        Me.TXT_RL1.EditValue = "0.00"
        Me.TXT_RL1.EnterMoveNextControl = True
        Me.TXT_RL1.Location = New System.Drawing.Point(100, 276)
        Me.TXT_RL1.Name = "TXT_RL1"
        Me.TXT_RL1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL1.Properties.Appearance.Options.UseFont = True
        Me.TXT_RL1.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RL1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RL1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RL1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL1.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RL1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RL1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RL1.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RL1.Properties.Mask.EditMask = "f"
        Me.TXT_RL1.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RL1.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_RL1.Size = New System.Drawing.Size(66, 24)
        Me.TXT_RL1.TabIndex = 24
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Location = New System.Drawing.Point(5, 279)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(80, 17)
        Me.LabelControl13.TabIndex = 35
        Me.LabelControl13.Text = "Rate Level 01:"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Location = New System.Drawing.Point(575, 170)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(67, 17)
        Me.LabelControl12.TabIndex = 34
        Me.LabelControl12.Text = "Retail Rate:"
        '
        'TXT_RETRATE
        '
        Me.TXT_RETRATE.EditValue = "0.00"
        Me.TXT_RETRATE.EnterMoveNextControl = True
        Me.TXT_RETRATE.Location = New System.Drawing.Point(648, 167)
        Me.TXT_RETRATE.Name = "TXT_RETRATE"
        Me.TXT_RETRATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RETRATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_RETRATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RETRATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RETRATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RETRATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RETRATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RETRATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RETRATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_RETRATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RETRATE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_RETRATE.Properties.Mask.EditMask = "f"
        Me.TXT_RETRATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RETRATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_RETRATE.Size = New System.Drawing.Size(96, 24)
        Me.TXT_RETRATE.TabIndex = 15
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Location = New System.Drawing.Point(402, 170)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(31, 17)
        Me.LabelControl11.TabIndex = 32
        Me.LabelControl11.Text = "Pack:"
        '
        'TXT_PACK
        '
        Me.TXT_PACK.EditValue = ""
        Me.TXT_PACK.EnterMoveNextControl = True
        Me.TXT_PACK.Location = New System.Drawing.Point(484, 167)
        Me.TXT_PACK.Name = "TXT_PACK"
        Me.TXT_PACK.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PACK.Properties.Appearance.Options.UseFont = True
        Me.TXT_PACK.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PACK.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PACK.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PACK.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PACK.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PACK.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PACK.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PACK.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PACK.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PACK.Properties.Mask.EditMask = "f0"
        Me.TXT_PACK.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PACK.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PACK.Size = New System.Drawing.Size(76, 24)
        Me.TXT_PACK.TabIndex = 14
        '
        'TXT_CUT
        '
        Me.TXT_CUT.EditValue = "0.00"
        Me.TXT_CUT.EnterMoveNextControl = True
        Me.TXT_CUT.Location = New System.Drawing.Point(292, 167)
        Me.TXT_CUT.Name = "TXT_CUT"
        Me.TXT_CUT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CUT.Properties.Appearance.Options.UseFont = True
        Me.TXT_CUT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CUT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CUT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CUT.Properties.Mask.EditMask = "f"
        Me.TXT_CUT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CUT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_CUT.Size = New System.Drawing.Size(104, 24)
        Me.TXT_CUT.TabIndex = 13
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(228, 170)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(24, 17)
        Me.LabelControl10.TabIndex = 29
        Me.LabelControl10.Text = "Cut:"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Location = New System.Drawing.Point(5, 170)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(91, 17)
        Me.LabelControl9.TabIndex = 28
        Me.LabelControl9.Text = "Batch Number:"
        '
        'TXT_BATCHNO
        '
        Me.TXT_BATCHNO.EnterMoveNextControl = True
        Me.TXT_BATCHNO.Location = New System.Drawing.Point(100, 167)
        Me.TXT_BATCHNO.Name = "TXT_BATCHNO"
        Me.TXT_BATCHNO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BATCHNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_BATCHNO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BATCHNO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BATCHNO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BATCHNO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BATCHNO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_BATCHNO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BATCHNO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BATCHNO.Size = New System.Drawing.Size(115, 24)
        Me.TXT_BATCHNO.TabIndex = 12
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(228, 88)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(58, 17)
        Me.LabelControl8.TabIndex = 26
        Me.LabelControl8.Text = "Sale Rate:"
        '
        'TXT_SALERATE
        '
        Me.TXT_SALERATE.EditValue = "0.00"
        Me.TXT_SALERATE.EnterMoveNextControl = True
        Me.TXT_SALERATE.Location = New System.Drawing.Point(292, 85)
        Me.TXT_SALERATE.Name = "TXT_SALERATE"
        Me.TXT_SALERATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SALERATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_SALERATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SALERATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SALERATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SALERATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SALERATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SALERATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SALERATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SALERATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SALERATE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SALERATE.Properties.Mask.EditMask = "f3"
        Me.TXT_SALERATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SALERATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_SALERATE.Size = New System.Drawing.Size(104, 24)
        Me.TXT_SALERATE.TabIndex = 6
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(5, 88)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(89, 17)
        Me.LabelControl7.TabIndex = 24
        Me.LabelControl7.Text = "Purchase Rate:"
        '
        'TXT_PURRATE
        '
        Me.TXT_PURRATE.EditValue = "0.00"
        Me.TXT_PURRATE.EnterMoveNextControl = True
        Me.TXT_PURRATE.Location = New System.Drawing.Point(100, 85)
        Me.TXT_PURRATE.Name = "TXT_PURRATE"
        Me.TXT_PURRATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PURRATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_PURRATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PURRATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PURRATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PURRATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PURRATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PURRATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PURRATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PURRATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PURRATE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PURRATE.Properties.Mask.EditMask = "f3"
        Me.TXT_PURRATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PURRATE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PURRATE.Size = New System.Drawing.Size(115, 24)
        Me.TXT_PURRATE.TabIndex = 5
        '
        'CMB_KFC
        '
        Me.CMB_KFC.EnterMoveNextControl = True
        Me.CMB_KFC.Location = New System.Drawing.Point(484, 249)
        Me.CMB_KFC.Name = "CMB_KFC"
        Me.CMB_KFC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_KFC.Properties.Appearance.Options.UseFont = True
        Me.CMB_KFC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_KFC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_KFC.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_KFC.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_KFC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_KFC.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_KFC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_KFC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_KFC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_KFC.Properties.ImmediatePopup = True
        Me.CMB_KFC.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_KFC.Size = New System.Drawing.Size(260, 24)
        Me.CMB_KFC.TabIndex = 23
        '
        'LBL_KFC
        '
        Me.LBL_KFC.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_KFC.Appearance.Options.UseFont = True
        Me.LBL_KFC.Location = New System.Drawing.Point(403, 252)
        Me.LBL_KFC.Name = "LBL_KFC"
        Me.LBL_KFC.Size = New System.Drawing.Size(49, 17)
        Me.LBL_KFC.TabIndex = 21
        Me.LBL_KFC.Text = "KF Cess:"
        '
        'CMB_GST_CES
        '
        Me.CMB_GST_CES.EnterMoveNextControl = True
        Me.CMB_GST_CES.Location = New System.Drawing.Point(292, 139)
        Me.CMB_GST_CES.Name = "CMB_GST_CES"
        Me.CMB_GST_CES.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GST_CES.Properties.Appearance.Options.UseFont = True
        Me.CMB_GST_CES.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GST_CES.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_GST_CES.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GST_CES.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_GST_CES.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GST_CES.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_GST_CES.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GST_CES.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_GST_CES.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_GST_CES.Properties.ImmediatePopup = True
        Me.CMB_GST_CES.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_GST_CES.Size = New System.Drawing.Size(104, 24)
        Me.CMB_GST_CES.TabIndex = 10
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(228, 142)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(57, 17)
        Me.LabelControl6.TabIndex = 21
        Me.LabelControl6.Text = "GST Cess:"
        '
        'TXT_GST_PERC
        '
        Me.TXT_GST_PERC.EditValue = "5"
        Me.TXT_GST_PERC.EnterMoveNextControl = True
        Me.TXT_GST_PERC.Location = New System.Drawing.Point(484, 139)
        Me.TXT_GST_PERC.Name = "TXT_GST_PERC"
        Me.TXT_GST_PERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GST_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_GST_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_GST_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_GST_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GST_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GST_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GST_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GST_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GST_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GST_PERC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_GST_PERC.Properties.Mask.EditMask = "f"
        Me.TXT_GST_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_GST_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_GST_PERC.Size = New System.Drawing.Size(76, 24)
        Me.TXT_GST_PERC.TabIndex = 11
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(402, 142)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(41, 17)
        Me.LabelControl5.TabIndex = 19
        Me.LabelControl5.Text = "GST %:"
        '
        'CMB_GST_SLB
        '
        Me.CMB_GST_SLB.EnterMoveNextControl = True
        Me.CMB_GST_SLB.Location = New System.Drawing.Point(100, 139)
        Me.CMB_GST_SLB.Name = "CMB_GST_SLB"
        Me.CMB_GST_SLB.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GST_SLB.Properties.Appearance.Options.UseFont = True
        Me.CMB_GST_SLB.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GST_SLB.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_GST_SLB.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GST_SLB.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_GST_SLB.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GST_SLB.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_GST_SLB.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GST_SLB.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_GST_SLB.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_GST_SLB.Properties.ImmediatePopup = True
        Me.CMB_GST_SLB.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_GST_SLB.Size = New System.Drawing.Size(115, 24)
        Me.CMB_GST_SLB.TabIndex = 9
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(5, 142)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(59, 17)
        Me.LabelControl4.TabIndex = 17
        Me.LabelControl4.Text = "GST Slab: "
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(226, 115)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(60, 17)
        Me.LabelControl3.TabIndex = 16
        Me.LabelControl3.Text = "UQC/Unit:"
        '
        'CMB_UNIT
        '
        Me.CMB_UNIT.EnterMoveNextControl = True
        Me.CMB_UNIT.Location = New System.Drawing.Point(292, 112)
        Me.CMB_UNIT.Name = "CMB_UNIT"
        Me.CMB_UNIT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_UNIT.Properties.Appearance.Options.UseFont = True
        Me.CMB_UNIT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_UNIT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_UNIT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_UNIT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_UNIT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_UNIT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_UNIT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_UNIT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_UNIT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_UNIT.Properties.ImmediatePopup = True
        Me.CMB_UNIT.Size = New System.Drawing.Size(104, 24)
        Me.CMB_UNIT.TabIndex = 8
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 115)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(65, 17)
        Me.LabelControl2.TabIndex = 14
        Me.LabelControl2.Text = "HSN Code:"
        '
        'TXT_HSN
        '
        Me.TXT_HSN.EditValue = "540752"
        Me.TXT_HSN.EnterMoveNextControl = True
        Me.TXT_HSN.Location = New System.Drawing.Point(100, 112)
        Me.TXT_HSN.Name = "TXT_HSN"
        Me.TXT_HSN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_HSN.Properties.Appearance.Options.UseFont = True
        Me.TXT_HSN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_HSN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_HSN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_HSN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_HSN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_HSN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_HSN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_HSN.Properties.Mask.EditMask = "f0"
        Me.TXT_HSN.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_HSN.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_HSN.Size = New System.Drawing.Size(115, 24)
        Me.TXT_HSN.TabIndex = 7
        '
        'CMB_GROUP
        '
        Me.CMB_GROUP.EnterMoveNextControl = True
        Me.CMB_GROUP.Location = New System.Drawing.Point(100, 58)
        Me.CMB_GROUP.Name = "CMB_GROUP"
        Me.CMB_GROUP.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GROUP.Properties.Appearance.Options.UseFont = True
        Me.CMB_GROUP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GROUP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_GROUP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GROUP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_GROUP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GROUP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_GROUP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_GROUP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_GROUP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_GROUP.Size = New System.Drawing.Size(296, 24)
        Me.CMB_GROUP.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 61)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(41, 17)
        Me.LabelControl1.TabIndex = 11
        Me.LabelControl1.Text = "Group:"
        '
        'TXT_CODE
        '
        Me.TXT_CODE.EnterMoveNextControl = True
        Me.TXT_CODE.Location = New System.Drawing.Point(100, 31)
        Me.TXT_CODE.Name = "TXT_CODE"
        Me.TXT_CODE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CODE.Properties.Appearance.Options.UseFont = True
        Me.TXT_CODE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CODE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CODE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CODE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CODE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CODE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CODE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CODE.Properties.MaxLength = 25
        Me.TXT_CODE.Size = New System.Drawing.Size(296, 24)
        Me.TXT_CODE.TabIndex = 2
        '
        'LBL_CODE
        '
        Me.LBL_CODE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_CODE.Appearance.Options.UseFont = True
        Me.LBL_CODE.Location = New System.Drawing.Point(5, 34)
        Me.LBL_CODE.Name = "LBL_CODE"
        Me.LBL_CODE.Size = New System.Drawing.Size(80, 17)
        Me.LBL_CODE.TabIndex = 9
        Me.LBL_CODE.Text = "Design/Code:"
        '
        'TXT_PRODCT
        '
        Me.TXT_PRODCT.EnterMoveNextControl = True
        Me.TXT_PRODCT.Location = New System.Drawing.Point(100, 4)
        Me.TXT_PRODCT.Name = "TXT_PRODCT"
        Me.TXT_PRODCT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRODCT.Properties.Appearance.Options.UseFont = True
        Me.TXT_PRODCT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRODCT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PRODCT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRODCT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PRODCT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PRODCT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PRODCT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PRODCT.Properties.MaxLength = 80
        Me.TXT_PRODCT.Size = New System.Drawing.Size(296, 24)
        Me.TXT_PRODCT.TabIndex = 1
        '
        'LBL_NAME
        '
        Me.LBL_NAME.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_NAME.Appearance.Options.UseFont = True
        Me.LBL_NAME.Location = New System.Drawing.Point(5, 7)
        Me.LBL_NAME.Name = "LBL_NAME"
        Me.LBL_NAME.Size = New System.Drawing.Size(51, 17)
        Me.LBL_NAME.TabIndex = 7
        Me.LBL_NAME.Text = "Product:"
        '
        'HLINK_CAMERA
        '
        Me.HLINK_CAMERA.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_CAMERA.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLINK_CAMERA.Appearance.ImageIndex = 2
        Me.HLINK_CAMERA.Appearance.ImageList = Me.IMG_COLL
        Me.HLINK_CAMERA.Appearance.Options.UseFont = True
        Me.HLINK_CAMERA.Appearance.Options.UseImageAlign = True
        Me.HLINK_CAMERA.Appearance.Options.UseImageIndex = True
        Me.HLINK_CAMERA.Appearance.Options.UseImageList = True
        Me.HLINK_CAMERA.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_CAMERA.AppearanceDisabled.Options.UseFont = True
        Me.HLINK_CAMERA.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_CAMERA.AppearanceHovered.Options.UseFont = True
        Me.HLINK_CAMERA.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_CAMERA.AppearancePressed.Options.UseFont = True
        Me.HLINK_CAMERA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HLINK_CAMERA.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLINK_CAMERA.Location = New System.Drawing.Point(239, 431)
        Me.HLINK_CAMERA.Name = "HLINK_CAMERA"
        Me.HLINK_CAMERA.Size = New System.Drawing.Size(135, 32)
        Me.HLINK_CAMERA.TabIndex = 41
        Me.HLINK_CAMERA.Text = "Camera [Ctrl+F9]"
        '
        'TP_CAMERA
        '
        Me.TP_CAMERA.Controls.Add(Me.CAMERA_CTRL)
        Me.TP_CAMERA.Name = "TP_CAMERA"
        Me.TP_CAMERA.Size = New System.Drawing.Size(747, 451)
        Me.TP_CAMERA.Text = "CAMERA"
        '
        'HLINK_REFRESH
        '
        Me.HLINK_REFRESH.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_REFRESH.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLINK_REFRESH.Appearance.ImageIndex = 3
        Me.HLINK_REFRESH.Appearance.ImageList = Me.IMG_COLL
        Me.HLINK_REFRESH.Appearance.Options.UseFont = True
        Me.HLINK_REFRESH.Appearance.Options.UseImageAlign = True
        Me.HLINK_REFRESH.Appearance.Options.UseImageIndex = True
        Me.HLINK_REFRESH.Appearance.Options.UseImageList = True
        Me.HLINK_REFRESH.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_REFRESH.AppearanceDisabled.Options.UseFont = True
        Me.HLINK_REFRESH.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_REFRESH.AppearanceHovered.Options.UseFont = True
        Me.HLINK_REFRESH.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_REFRESH.AppearancePressed.Options.UseFont = True
        Me.HLINK_REFRESH.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HLINK_REFRESH.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLINK_REFRESH.Location = New System.Drawing.Point(3, 1)
        Me.HLINK_REFRESH.Name = "HLINK_REFRESH"
        Me.HLINK_REFRESH.Size = New System.Drawing.Size(104, 32)
        Me.HLINK_REFRESH.TabIndex = 45
        Me.HLINK_REFRESH.Text = "Refresh [F5]"
        '
        'xtraProductMst
        '
        Me.Appearance.ForeColor = System.Drawing.Color.Red
        Me.Appearance.Options.UseFont = True
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1119, 483)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.FLX_ITEMS)
        Me.Controls.Add(Me.HLINK_REFRESH)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraProductMst.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraProductMst"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ProductMaster"
        CType(Me.FLX_ITEMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_ITEM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_COLL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.TP_MAIN.ResumeLayout(False)
        Me.TP_MAIN.PerformLayout()
        CType(Me.CMB_SUBITEM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SCR5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SCR4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SCR3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SCR2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SCR1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_USE_BATCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHW_STK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_INCL_TAX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DESC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPNY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MTR_DTLS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BRAND.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COLOUR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SIZE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_WIDTH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_LENTH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RL5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RL4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RL3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RL2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RL1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RETRATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PACK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BATCHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SALERATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PURRATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_KFC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_GST_CES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GST_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_GST_SLB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_UNIT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_HSN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_GROUP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PRODCT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_CAMERA.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
