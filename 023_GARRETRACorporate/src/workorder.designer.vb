Partial Class workorder
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(workorder))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.HLINK_ADDNEW = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.HLINK_REFRSH = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.IMG_COL = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_DELETE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_SHRT_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.HLINK_ATCH_COPY = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.FLX_ITEMDIS = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FLX_SHORTDIS = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CMB_CLIENTS = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_DEPAT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_CONPERSN = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DT_VALID = New DevExpress.XtraEditors.DateEdit()
        Me.TXT_WO_DT = New DevExpress.XtraEditors.DateEdit()
        Me.TXT_ORDERNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_VOUCHR = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.DEF_LOOKFEEL = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.PNL_LISTER = New DevExpress.XtraEditors.PanelControl()
        Me.FLX_LISTER = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.HLINK_ADDNEW.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_COL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SHRT_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_ITEMDIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_SHORTDIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CLIENTS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DEPAT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CONPERSN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_VALID.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_VALID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_WO_DT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_WO_DT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ORDERNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VOUCHR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PNL_LISTER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_LISTER.SuspendLayout()
        CType(Me.FLX_LISTER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(6, 204)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(245, 17)
        Me.LabelControl1.StyleController = Me.LayoutControl1
        Me.LabelControl1.TabIndex = 14
        Me.LabelControl1.Text = "The item contains the following services:"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.HLINK_ADDNEW)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.HLINK_REFRSH)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.BTN_DELETE)
        Me.LayoutControl1.Controls.Add(Me.TXT_SHRT_NAME)
        Me.LayoutControl1.Controls.Add(Me.HLINK_ATCH_COPY)
        Me.LayoutControl1.Controls.Add(Me.FLX_ITEMDIS)
        Me.LayoutControl1.Controls.Add(Me.LabelControl1)
        Me.LayoutControl1.Controls.Add(Me.FLX_SHORTDIS)
        Me.LayoutControl1.Controls.Add(Me.CMB_CLIENTS)
        Me.LayoutControl1.Controls.Add(Me.CMB_DEPAT)
        Me.LayoutControl1.Controls.Add(Me.TXT_CONPERSN)
        Me.LayoutControl1.Controls.Add(Me.TXT_DT_VALID)
        Me.LayoutControl1.Controls.Add(Me.TXT_WO_DT)
        Me.LayoutControl1.Controls.Add(Me.TXT_ORDERNO)
        Me.LayoutControl1.Controls.Add(Me.TXT_VOUCHR)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1122, 601)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 23
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'HLINK_ADDNEW
        '
        Me.HLINK_ADDNEW.EditValue = "Add Items [Ctrl+N]"
        Me.HLINK_ADDNEW.Location = New System.Drawing.Point(976, 62)
        Me.HLINK_ADDNEW.Name = "HLINK_ADDNEW"
        Me.HLINK_ADDNEW.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HLINK_ADDNEW.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HLINK_ADDNEW.Properties.Appearance.Options.UseBackColor = True
        Me.HLINK_ADDNEW.Properties.Appearance.Options.UseFont = True
        Me.HLINK_ADDNEW.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HLINK_ADDNEW.Properties.ImageAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.HLINK_ADDNEW.Size = New System.Drawing.Size(140, 22)
        Me.HLINK_ADDNEW.StyleController = Me.LayoutControl1
        Me.HLINK_ADDNEW.TabIndex = 23
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(1004, 571)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(112, 24)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 14
        Me.BTN_CLOSE.Text = "Close [Alt+C]"
        '
        'HLINK_REFRSH
        '
        Me.HLINK_REFRSH.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_REFRSH.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLINK_REFRSH.Appearance.ImageIndex = 2
        Me.HLINK_REFRSH.Appearance.ImageList = Me.IMG_COL
        Me.HLINK_REFRSH.Appearance.Options.UseFont = True
        Me.HLINK_REFRSH.Appearance.Options.UseImageAlign = True
        Me.HLINK_REFRSH.Appearance.Options.UseImageIndex = True
        Me.HLINK_REFRSH.Appearance.Options.UseImageList = True
        Me.HLINK_REFRSH.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_REFRSH.AppearanceDisabled.Options.UseFont = True
        Me.HLINK_REFRSH.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_REFRSH.AppearanceHovered.Options.UseFont = True
        Me.HLINK_REFRSH.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_REFRSH.AppearancePressed.Options.UseFont = True
        Me.HLINK_REFRSH.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HLINK_REFRSH.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLINK_REFRSH.Location = New System.Drawing.Point(6, 571)
        Me.HLINK_REFRSH.Name = "HLINK_REFRSH"
        Me.HLINK_REFRSH.Size = New System.Drawing.Size(96, 24)
        Me.HLINK_REFRSH.StyleController = Me.LayoutControl1
        Me.HLINK_REFRSH.TabIndex = 15
        Me.HLINK_REFRSH.Text = "Refresh [F5]"
        '
        'IMG_COL
        '
        Me.IMG_COL.ImageSize = New System.Drawing.Size(20, 20)
        Me.IMG_COL.ImageStream = CType(resources.GetObject("IMG_COL.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.IMG_COL.Images.SetKeyName(0, "add_item.png")
        Me.IMG_COL.Images.SetKeyName(1, "attach_order_copy.png")
        Me.IMG_COL.Images.SetKeyName(2, "reload.png")
        Me.IMG_COL.Images.SetKeyName(3, "Delete.png")
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(886, 571)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(114, 24)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 13
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_DELETE
        '
        Me.BTN_DELETE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DELETE.Appearance.Options.UseFont = True
        Me.BTN_DELETE.Location = New System.Drawing.Point(761, 571)
        Me.BTN_DELETE.Name = "BTN_DELETE"
        Me.BTN_DELETE.Size = New System.Drawing.Size(121, 24)
        Me.BTN_DELETE.StyleController = Me.LayoutControl1
        Me.BTN_DELETE.TabIndex = 12
        Me.BTN_DELETE.TabStop = False
        Me.BTN_DELETE.Text = "Delete [Ctrl+Del]"
        '
        'TXT_SHRT_NAME
        '
        Me.TXT_SHRT_NAME.EditValue = ""
        Me.TXT_SHRT_NAME.EnterMoveNextControl = True
        Me.TXT_SHRT_NAME.Location = New System.Drawing.Point(809, 34)
        Me.TXT_SHRT_NAME.Name = "TXT_SHRT_NAME"
        Me.TXT_SHRT_NAME.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SHRT_NAME.Properties.Appearance.Options.UseFont = True
        Me.TXT_SHRT_NAME.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SHRT_NAME.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SHRT_NAME.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SHRT_NAME.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SHRT_NAME.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SHRT_NAME.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SHRT_NAME.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SHRT_NAME.Properties.MaxLength = 12
        Me.TXT_SHRT_NAME.Size = New System.Drawing.Size(145, 24)
        Me.TXT_SHRT_NAME.StyleController = Me.LayoutControl1
        Me.TXT_SHRT_NAME.TabIndex = 4
        '
        'HLINK_ATCH_COPY
        '
        Me.HLINK_ATCH_COPY.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_ATCH_COPY.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLINK_ATCH_COPY.Appearance.ImageIndex = 1
        Me.HLINK_ATCH_COPY.Appearance.ImageList = Me.IMG_COL
        Me.HLINK_ATCH_COPY.Appearance.Options.UseFont = True
        Me.HLINK_ATCH_COPY.Appearance.Options.UseImageAlign = True
        Me.HLINK_ATCH_COPY.Appearance.Options.UseImageIndex = True
        Me.HLINK_ATCH_COPY.Appearance.Options.UseImageList = True
        Me.HLINK_ATCH_COPY.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_ATCH_COPY.AppearanceDisabled.Options.UseFont = True
        Me.HLINK_ATCH_COPY.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_ATCH_COPY.AppearanceHovered.Options.UseFont = True
        Me.HLINK_ATCH_COPY.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLINK_ATCH_COPY.AppearancePressed.Options.UseFont = True
        Me.HLINK_ATCH_COPY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HLINK_ATCH_COPY.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLINK_ATCH_COPY.Location = New System.Drawing.Point(116, 571)
        Me.HLINK_ATCH_COPY.Name = "HLINK_ATCH_COPY"
        Me.HLINK_ATCH_COPY.Size = New System.Drawing.Size(191, 24)
        Me.HLINK_ATCH_COPY.StyleController = Me.LayoutControl1
        Me.HLINK_ATCH_COPY.TabIndex = 16
        Me.HLINK_ATCH_COPY.Text = "Attach Order Copy [Ctrl+H]"
        '
        'FLX_ITEMDIS
        '
        Me.FLX_ITEMDIS.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_ITEMDIS.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_ITEMDIS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_ITEMDIS.ColumnInfo = "0,0,0,0,0,120,Columns:"
        Me.FLX_ITEMDIS.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_ITEMDIS.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_ITEMDIS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ITEMDIS.Location = New System.Drawing.Point(6, 225)
        Me.FLX_ITEMDIS.Name = "FLX_ITEMDIS"
        Me.FLX_ITEMDIS.Rows.Count = 1
        Me.FLX_ITEMDIS.Rows.DefaultSize = 24
        Me.FLX_ITEMDIS.Size = New System.Drawing.Size(1110, 342)
        Me.FLX_ITEMDIS.StyleInfo = resources.GetString("FLX_ITEMDIS.StyleInfo")
        Me.FLX_ITEMDIS.TabIndex = 11
        Me.FLX_ITEMDIS.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'FLX_SHORTDIS
        '
        Me.FLX_SHORTDIS.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_SHORTDIS.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_SHORTDIS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_SHORTDIS.ColumnInfo = "0,0,0,0,0,120,Columns:"
        Me.FLX_SHORTDIS.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_SHORTDIS.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_SHORTDIS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_SHORTDIS.Location = New System.Drawing.Point(6, 88)
        Me.FLX_SHORTDIS.Name = "FLX_SHORTDIS"
        Me.FLX_SHORTDIS.Rows.Count = 1
        Me.FLX_SHORTDIS.Rows.DefaultSize = 24
        Me.FLX_SHORTDIS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FLX_SHORTDIS.Size = New System.Drawing.Size(1110, 112)
        Me.FLX_SHORTDIS.StyleInfo = resources.GetString("FLX_SHORTDIS.StyleInfo")
        Me.FLX_SHORTDIS.TabIndex = 10
        Me.FLX_SHORTDIS.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'CMB_CLIENTS
        '
        Me.CMB_CLIENTS.EnterMoveNextControl = True
        Me.CMB_CLIENTS.Location = New System.Drawing.Point(431, 6)
        Me.CMB_CLIENTS.Name = "CMB_CLIENTS"
        Me.CMB_CLIENTS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CLIENTS.Properties.Appearance.Options.UseFont = True
        Me.CMB_CLIENTS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CLIENTS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CLIENTS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CLIENTS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CLIENTS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CLIENTS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CLIENTS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_CLIENTS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CLIENTS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CLIENTS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_CLIENTS.Properties.DropDownRows = 15
        Me.CMB_CLIENTS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_CLIENTS.Size = New System.Drawing.Size(275, 24)
        Me.CMB_CLIENTS.StyleController = Me.LayoutControl1
        Me.CMB_CLIENTS.TabIndex = 1
        '
        'CMB_DEPAT
        '
        Me.CMB_DEPAT.EnterMoveNextControl = True
        Me.CMB_DEPAT.Location = New System.Drawing.Point(809, 6)
        Me.CMB_DEPAT.Name = "CMB_DEPAT"
        Me.CMB_DEPAT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DEPAT.Properties.Appearance.Options.UseFont = True
        Me.CMB_DEPAT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DEPAT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_DEPAT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DEPAT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_DEPAT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DEPAT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_DEPAT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DEPAT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_DEPAT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DEPAT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_DEPAT.Properties.MaxLength = 39
        Me.CMB_DEPAT.Size = New System.Drawing.Size(307, 24)
        Me.CMB_DEPAT.StyleController = Me.LayoutControl1
        Me.CMB_DEPAT.TabIndex = 2
        '
        'TXT_CONPERSN
        '
        Me.TXT_CONPERSN.EnterMoveNextControl = True
        Me.TXT_CONPERSN.Location = New System.Drawing.Point(431, 34)
        Me.TXT_CONPERSN.Name = "TXT_CONPERSN"
        Me.TXT_CONPERSN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CONPERSN.Properties.Appearance.Options.UseFont = True
        Me.TXT_CONPERSN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CONPERSN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CONPERSN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CONPERSN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CONPERSN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CONPERSN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CONPERSN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CONPERSN.Properties.MaxLength = 99
        Me.TXT_CONPERSN.Size = New System.Drawing.Size(275, 24)
        Me.TXT_CONPERSN.StyleController = Me.LayoutControl1
        Me.TXT_CONPERSN.TabIndex = 6
        '
        'TXT_DT_VALID
        '
        Me.TXT_DT_VALID.EditValue = New Date(2019, 7, 19, 21, 33, 32, 32)
        Me.TXT_DT_VALID.EnterMoveNextControl = True
        Me.TXT_DT_VALID.Location = New System.Drawing.Point(268, 34)
        Me.TXT_DT_VALID.Name = "TXT_DT_VALID"
        Me.TXT_DT_VALID.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_VALID.Properties.Appearance.Options.UseFont = True
        Me.TXT_DT_VALID.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_VALID.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DT_VALID.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_VALID.Properties.AppearanceDropDown.Options.UseFont = True
        Me.TXT_DT_VALID.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_VALID.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DT_VALID.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DT_VALID.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DT_VALID.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DT_VALID.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_DT_VALID.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_DT_VALID.Size = New System.Drawing.Size(60, 24)
        Me.TXT_DT_VALID.StyleController = Me.LayoutControl1
        Me.TXT_DT_VALID.TabIndex = 8
        '
        'TXT_WO_DT
        '
        Me.TXT_WO_DT.EditValue = New Date(2019, 7, 19, 21, 32, 55, 815)
        Me.TXT_WO_DT.EnterMoveNextControl = True
        Me.TXT_WO_DT.Location = New System.Drawing.Point(105, 34)
        Me.TXT_WO_DT.Name = "TXT_WO_DT"
        Me.TXT_WO_DT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WO_DT.Properties.Appearance.Options.UseFont = True
        Me.TXT_WO_DT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WO_DT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_WO_DT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WO_DT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.TXT_WO_DT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WO_DT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_WO_DT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WO_DT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_WO_DT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_WO_DT.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_WO_DT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_WO_DT.Size = New System.Drawing.Size(60, 24)
        Me.TXT_WO_DT.StyleController = Me.LayoutControl1
        Me.TXT_WO_DT.TabIndex = 7
        '
        'TXT_ORDERNO
        '
        Me.TXT_ORDERNO.Location = New System.Drawing.Point(105, 6)
        Me.TXT_ORDERNO.Name = "TXT_ORDERNO"
        Me.TXT_ORDERNO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ORDERNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_ORDERNO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ORDERNO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ORDERNO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ORDERNO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ORDERNO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ORDERNO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ORDERNO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ORDERNO.Properties.MaxLength = 19
        Me.TXT_ORDERNO.Size = New System.Drawing.Size(223, 24)
        Me.TXT_ORDERNO.StyleController = Me.LayoutControl1
        Me.TXT_ORDERNO.TabIndex = 5
        '
        'TXT_VOUCHR
        '
        Me.TXT_VOUCHR.EditValue = "0"
        Me.TXT_VOUCHR.EnterMoveNextControl = True
        Me.TXT_VOUCHR.Location = New System.Drawing.Point(1057, 34)
        Me.TXT_VOUCHR.Name = "TXT_VOUCHR"
        Me.TXT_VOUCHR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VOUCHR.Properties.Appearance.Options.UseFont = True
        Me.TXT_VOUCHR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VOUCHR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_VOUCHR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VOUCHR.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_VOUCHR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VOUCHR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_VOUCHR.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.TXT_VOUCHR.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_VOUCHR.Properties.Mask.EditMask = "f0"
        Me.TXT_VOUCHR.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_VOUCHR.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_VOUCHR.Properties.ReadOnly = True
        Me.TXT_VOUCHR.Size = New System.Drawing.Size(59, 24)
        Me.TXT_VOUCHR.StyleController = Me.LayoutControl1
        Me.TXT_VOUCHR.TabIndex = 3
        Me.TXT_VOUCHR.TabStop = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem16, Me.LayoutControlItem17, Me.LayoutControlItem18, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.EmptySpaceItem3, Me.LayoutControlItem14, Me.LayoutControlItem15, Me.EmptySpaceItem1, Me.EmptySpaceItem2, Me.LayoutControlItem19, Me.LayoutControlItem6, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem5})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1122, 601)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.BTN_DELETE
        Me.LayoutControlItem16.Location = New System.Drawing.Point(755, 565)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(125, 28)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(125, 28)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(125, 28)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.BTN_SAVE
        Me.LayoutControlItem17.Location = New System.Drawing.Point(880, 565)
        Me.LayoutControlItem17.MaxSize = New System.Drawing.Size(118, 28)
        Me.LayoutControlItem17.MinSize = New System.Drawing.Size(118, 28)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(118, 28)
        Me.LayoutControlItem17.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.BTN_CLOSE
        Me.LayoutControlItem18.Location = New System.Drawing.Point(998, 565)
        Me.LayoutControlItem18.MaxSize = New System.Drawing.Size(116, 28)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(116, 28)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(116, 28)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.FLX_SHORTDIS
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 82)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(0, 116)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(104, 116)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(1114, 116)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.LabelControl1
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 198)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(1114, 21)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.FLX_ITEMDIS
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 219)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(1114, 346)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(305, 565)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(450, 28)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.HLINK_REFRSH
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 565)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(100, 28)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.HLINK_ATCH_COPY
        Me.LayoutControlItem15.Location = New System.Drawing.Point(110, 565)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(195, 28)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(100, 565)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(10, 28)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 56)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(970, 26)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.HLINK_ADDNEW
        Me.LayoutControlItem19.Location = New System.Drawing.Point(970, 56)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(144, 26)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.TXT_ORDERNO
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(326, 28)
        Me.LayoutControlItem6.Text = "WO Number:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CMB_CLIENTS
        Me.LayoutControlItem1.Location = New System.Drawing.Point(326, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(378, 28)
        Me.LayoutControlItem1.Text = "Client:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.CMB_DEPAT
        Me.LayoutControlItem2.Location = New System.Drawing.Point(704, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(410, 28)
        Me.LayoutControlItem2.Text = "Job Description:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.TXT_CONPERSN
        Me.LayoutControlItem3.Location = New System.Drawing.Point(326, 28)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(378, 28)
        Me.LayoutControlItem3.Text = "Contact Person:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.TXT_VOUCHR
        Me.LayoutControlItem4.Location = New System.Drawing.Point(952, 28)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(162, 28)
        Me.LayoutControlItem4.Text = "Voucher:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.TXT_WO_DT
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(163, 28)
        Me.LayoutControlItem7.Text = "WO Date:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.TXT_DT_VALID
        Me.LayoutControlItem8.Location = New System.Drawing.Point(163, 28)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(163, 28)
        Me.LayoutControlItem8.Text = "Valid Date:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(96, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.TXT_SHRT_NAME
        Me.LayoutControlItem5.Location = New System.Drawing.Point(704, 28)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(248, 28)
        Me.LayoutControlItem5.Text = "Short Name:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(96, 17)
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
        'PNL_LISTER
        '
        Me.PNL_LISTER.Controls.Add(Me.FLX_LISTER)
        Me.PNL_LISTER.Controls.Add(Me.PBAR)
        Me.PNL_LISTER.Location = New System.Drawing.Point(336, 180)
        Me.PNL_LISTER.Name = "PNL_LISTER"
        Me.PNL_LISTER.Size = New System.Drawing.Size(301, 397)
        Me.PNL_LISTER.TabIndex = 24
        '
        'FLX_LISTER
        '
        Me.FLX_LISTER.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.FLX_LISTER.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_LISTER.AllowEditing = False
        Me.FLX_LISTER.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.FLX_LISTER.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_LISTER.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.FLX_LISTER.ColumnInfo = "10,1,0,0,0,120,Columns:"
        Me.FLX_LISTER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLX_LISTER.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_LISTER.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_LISTER.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_LISTER.Location = New System.Drawing.Point(2, 6)
        Me.FLX_LISTER.Name = "FLX_LISTER"
        Me.FLX_LISTER.Rows.DefaultSize = 24
        Me.FLX_LISTER.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_LISTER.Size = New System.Drawing.Size(297, 389)
        Me.FLX_LISTER.TabIndex = 0
        '
        'PBAR
        '
        Me.PBAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR.EditValue = "50"
        Me.PBAR.Location = New System.Drawing.Point(2, 2)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(297, 4)
        Me.PBAR.TabIndex = 1
        '
        'workorder
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1122, 601)
        Me.Controls.Add(Me.PNL_LISTER)
        Me.Controls.Add(Me.LayoutControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "workorder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WorkOrder"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.HLINK_ADDNEW.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_COL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SHRT_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_ITEMDIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_SHORTDIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CLIENTS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DEPAT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CONPERSN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_VALID.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_VALID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_WO_DT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_WO_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ORDERNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VOUCHR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PNL_LISTER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_LISTER.ResumeLayout(False)
        CType(Me.FLX_LISTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
