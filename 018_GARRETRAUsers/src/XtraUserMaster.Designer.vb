Partial Class XtraUserMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraUserMaster))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.PicLogedUser = New DevExpress.XtraEditors.PictureEdit()
        Me.TxtLoggedUserType = New DevExpress.XtraEditors.TextEdit()
        Me.TxtLoggedUser = New DevExpress.XtraEditors.TextEdit()
        Me.BtnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnNew = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.GrdCtrlUsers = New DevExpress.XtraGrid.GridControl()
        Me.WinExpView = New DevExpress.XtraGrid.Views.WinExplorer.WinExplorerView()
        Me.TabCtrl = New DevExpress.XtraTab.XtraTabControl()
        Me.TPNewUser = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.HLinkUserPermision = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.IMG_COLL = New DevExpress.Utils.ImageCollection(Me.components)
        Me.HLinkSave = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.HLinkUserImg = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.HLinkUserImgDel = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.RbUserType = New DevExpress.XtraEditors.RadioGroup()
        Me.PicUser = New DevExpress.XtraEditors.PictureEdit()
        Me.TxtConfirm = New DevExpress.XtraEditors.TextEdit()
        Me.TxtUserName = New DevExpress.XtraEditors.TextEdit()
        Me.TxtLogin = New DevExpress.XtraEditors.TextEdit()
        Me.TxtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem6 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem8 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem9 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem10 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TPPermission = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.GrdCtrlMiscItems = New DevExpress.XtraGrid.GridControl()
        Me.GrdViewMiscItems = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GrdCtrlWinReport = New DevExpress.XtraGrid.GridControl()
        Me.GrdViewWinReport = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GrdCtrlMenus = New DevExpress.XtraGrid.GridControl()
        Me.GrdViewMenus = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GrdCtrlCompany = New DevExpress.XtraGrid.GridControl()
        Me.GrdViewCompanies = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.HLinkBack = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.PicLogedUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLoggedUserType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLoggedUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdCtrlUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WinExpView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCtrl.SuspendLayout()
        Me.TPNewUser.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.IMG_COLL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RbUserType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtConfirm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TPPermission.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.GrdCtrlMiscItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdViewMiscItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdCtrlWinReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdViewWinReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdCtrlMenus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdViewMenus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdCtrlCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdViewCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.PicLogedUser)
        Me.LayoutControl1.Controls.Add(Me.TxtLoggedUserType)
        Me.LayoutControl1.Controls.Add(Me.TxtLoggedUser)
        Me.LayoutControl1.Controls.Add(Me.BtnDelete)
        Me.LayoutControl1.Controls.Add(Me.BtnNew)
        Me.LayoutControl1.Controls.Add(Me.BtnClose)
        Me.LayoutControl1.Controls.Add(Me.GrdCtrlUsers)
        Me.LayoutControl1.Controls.Add(Me.TabCtrl)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1046, 482)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'PicLogedUser
        '
        Me.PicLogedUser.Location = New System.Drawing.Point(7, 7)
        Me.PicLogedUser.Name = "PicLogedUser"
        Me.PicLogedUser.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PicLogedUser.Properties.Appearance.Options.UseBackColor = True
        Me.PicLogedUser.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PicLogedUser.Properties.OptionsMask.MaskType = DevExpress.XtraEditors.Controls.PictureEditMaskType.None
        Me.PicLogedUser.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
        Me.PicLogedUser.Properties.ShowEditMenuItem = DevExpress.Utils.DefaultBoolean.[False]
        Me.PicLogedUser.Properties.ShowMenu = False
        Me.PicLogedUser.Properties.ShowZoomSubMenu = DevExpress.Utils.DefaultBoolean.[False]
        Me.PicLogedUser.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PicLogedUser.Size = New System.Drawing.Size(59, 48)
        Me.PicLogedUser.StyleController = Me.LayoutControl1
        Me.PicLogedUser.TabIndex = 4
        '
        'TxtLoggedUserType
        '
        Me.TxtLoggedUserType.Location = New System.Drawing.Point(70, 33)
        Me.TxtLoggedUserType.Name = "TxtLoggedUserType"
        Me.TxtLoggedUserType.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semilight", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLoggedUserType.Properties.Appearance.Options.UseFont = True
        Me.TxtLoggedUserType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TxtLoggedUserType.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtLoggedUserType.Properties.ReadOnly = True
        Me.TxtLoggedUserType.Size = New System.Drawing.Size(169, 22)
        Me.TxtLoggedUserType.StyleController = Me.LayoutControl1
        Me.TxtLoggedUserType.TabIndex = 5
        Me.TxtLoggedUserType.TabStop = False
        '
        'TxtLoggedUser
        '
        Me.TxtLoggedUser.Location = New System.Drawing.Point(70, 7)
        Me.TxtLoggedUser.Name = "TxtLoggedUser"
        Me.TxtLoggedUser.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLoggedUser.Properties.Appearance.Options.UseFont = True
        Me.TxtLoggedUser.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TxtLoggedUser.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtLoggedUser.Properties.ReadOnly = True
        Me.TxtLoggedUser.Size = New System.Drawing.Size(169, 22)
        Me.TxtLoggedUser.StyleController = Me.LayoutControl1
        Me.TxtLoggedUser.TabIndex = 6
        Me.TxtLoggedUser.TabStop = False
        '
        'BtnDelete
        '
        Me.BtnDelete.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDelete.Appearance.Options.UseFont = True
        Me.BtnDelete.Location = New System.Drawing.Point(820, 453)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnDelete.Size = New System.Drawing.Size(107, 22)
        Me.BtnDelete.StyleController = Me.LayoutControl1
        Me.BtnDelete.TabIndex = 9
        Me.BtnDelete.Text = "Delete [Ctrl+Del]"
        '
        'BtnNew
        '
        Me.BtnNew.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnNew.Appearance.Options.UseFont = True
        Me.BtnNew.Location = New System.Drawing.Point(705, 453)
        Me.BtnNew.Name = "BtnNew"
        Me.BtnNew.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnNew.Size = New System.Drawing.Size(111, 22)
        Me.BtnNew.StyleController = Me.LayoutControl1
        Me.BtnNew.TabIndex = 8
        Me.BtnNew.TabStop = False
        Me.BtnNew.Text = "New [Ctrl+N]"
        '
        'BtnClose
        '
        Me.BtnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnClose.Appearance.Options.UseFont = True
        Me.BtnClose.Location = New System.Drawing.Point(931, 453)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnClose.Size = New System.Drawing.Size(108, 22)
        Me.BtnClose.StyleController = Me.LayoutControl1
        Me.BtnClose.TabIndex = 7
        Me.BtnClose.Text = "Close [F9]"
        '
        'GrdCtrlUsers
        '
        Me.GrdCtrlUsers.Location = New System.Drawing.Point(7, 59)
        Me.GrdCtrlUsers.MainView = Me.WinExpView
        Me.GrdCtrlUsers.Name = "GrdCtrlUsers"
        Me.GrdCtrlUsers.Size = New System.Drawing.Size(232, 390)
        Me.GrdCtrlUsers.TabIndex = 4
        Me.GrdCtrlUsers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.WinExpView})
        '
        'WinExpView
        '
        Me.WinExpView.GridControl = Me.GrdCtrlUsers
        Me.WinExpView.Name = "WinExpView"
        '
        'TabCtrl
        '
        Me.TabCtrl.Location = New System.Drawing.Point(243, 7)
        Me.TabCtrl.Name = "TabCtrl"
        Me.TabCtrl.SelectedTabPage = Me.TPNewUser
        Me.TabCtrl.Size = New System.Drawing.Size(796, 442)
        Me.TabCtrl.TabIndex = 5
        Me.TabCtrl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TPNewUser, Me.TPPermission})
        Me.TabCtrl.Transition.AllowTransition = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabCtrl.Transition.EasingMode = DevExpress.Data.Utils.EasingMode.EaseInOut
        '
        'TPNewUser
        '
        Me.TPNewUser.Controls.Add(Me.LayoutControl2)
        Me.TPNewUser.Name = "TPNewUser"
        Me.TPNewUser.Size = New System.Drawing.Size(794, 417)
        Me.TPNewUser.Text = "New User"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.HLinkUserPermision)
        Me.LayoutControl2.Controls.Add(Me.HLinkSave)
        Me.LayoutControl2.Controls.Add(Me.HLinkUserImg)
        Me.LayoutControl2.Controls.Add(Me.HLinkUserImgDel)
        Me.LayoutControl2.Controls.Add(Me.RbUserType)
        Me.LayoutControl2.Controls.Add(Me.PicUser)
        Me.LayoutControl2.Controls.Add(Me.TxtConfirm)
        Me.LayoutControl2.Controls.Add(Me.TxtUserName)
        Me.LayoutControl2.Controls.Add(Me.TxtLogin)
        Me.LayoutControl2.Controls.Add(Me.TxtPassword)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(794, 417)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'HLinkUserPermision
        '
        Me.HLinkUserPermision.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserPermision.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLinkUserPermision.Appearance.ImageIndex = 1
        Me.HLinkUserPermision.Appearance.ImageList = Me.IMG_COLL
        Me.HLinkUserPermision.Appearance.LinkColor = System.Drawing.Color.Blue
        Me.HLinkUserPermision.Appearance.Options.UseFont = True
        Me.HLinkUserPermision.Appearance.Options.UseImageAlign = True
        Me.HLinkUserPermision.Appearance.Options.UseImageIndex = True
        Me.HLinkUserPermision.Appearance.Options.UseImageList = True
        Me.HLinkUserPermision.Appearance.Options.UseLinkColor = True
        Me.HLinkUserPermision.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserPermision.AppearanceDisabled.Options.UseFont = True
        Me.HLinkUserPermision.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserPermision.AppearanceHovered.LinkColor = System.Drawing.Color.Red
        Me.HLinkUserPermision.AppearanceHovered.Options.UseFont = True
        Me.HLinkUserPermision.AppearanceHovered.Options.UseLinkColor = True
        Me.HLinkUserPermision.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserPermision.AppearancePressed.Options.UseFont = True
        Me.HLinkUserPermision.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HLinkUserPermision.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLinkUserPermision.ImageOptions.ImageIndex = 1
        Me.HLinkUserPermision.ImageOptions.Images = Me.IMG_COLL
        Me.HLinkUserPermision.Location = New System.Drawing.Point(186, 264)
        Me.HLinkUserPermision.Name = "HLinkUserPermision"
        Me.HLinkUserPermision.Size = New System.Drawing.Size(184, 32)
        Me.HLinkUserPermision.StyleController = Me.LayoutControl2
        Me.HLinkUserPermision.TabIndex = 35
        Me.HLinkUserPermision.Text = "Set user permissions [F7]"
        '
        'IMG_COLL
        '
        Me.IMG_COLL.ImageSize = New System.Drawing.Size(28, 28)
        Me.IMG_COLL.ImageStream = CType(resources.GetObject("IMG_COLL.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.IMG_COLL.Images.SetKeyName(0, "Image.png")
        Me.IMG_COLL.Images.SetKeyName(1, "Actions-im-ban-user-icon.png")
        Me.IMG_COLL.Images.SetKeyName(2, "Actions-list-remove-user-icon.png")
        Me.IMG_COLL.Images.SetKeyName(3, "arrow-back-icon.png")
        Me.IMG_COLL.Images.SetKeyName(4, "save_floppy.png")
        '
        'HLinkSave
        '
        Me.HLinkSave.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkSave.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLinkSave.Appearance.ImageIndex = 1
        Me.HLinkSave.Appearance.ImageList = Me.IMG_COLL
        Me.HLinkSave.Appearance.LinkColor = System.Drawing.Color.Blue
        Me.HLinkSave.Appearance.Options.UseFont = True
        Me.HLinkSave.Appearance.Options.UseImageAlign = True
        Me.HLinkSave.Appearance.Options.UseImageIndex = True
        Me.HLinkSave.Appearance.Options.UseImageList = True
        Me.HLinkSave.Appearance.Options.UseLinkColor = True
        Me.HLinkSave.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkSave.AppearanceDisabled.Options.UseFont = True
        Me.HLinkSave.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkSave.AppearanceHovered.LinkColor = System.Drawing.Color.Red
        Me.HLinkSave.AppearanceHovered.Options.UseFont = True
        Me.HLinkSave.AppearanceHovered.Options.UseLinkColor = True
        Me.HLinkSave.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkSave.AppearancePressed.Options.UseFont = True
        Me.HLinkSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HLinkSave.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLinkSave.ImageOptions.ImageIndex = 4
        Me.HLinkSave.ImageOptions.Images = Me.IMG_COLL
        Me.HLinkSave.Location = New System.Drawing.Point(156, 300)
        Me.HLinkSave.Name = "HLinkSave"
        Me.HLinkSave.Size = New System.Drawing.Size(110, 32)
        Me.HLinkSave.StyleController = Me.LayoutControl2
        Me.HLinkSave.TabIndex = 37
        Me.HLinkSave.Text = "Save [Ctrl+S]"
        '
        'HLinkUserImg
        '
        Me.HLinkUserImg.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserImg.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLinkUserImg.Appearance.ImageIndex = 1
        Me.HLinkUserImg.Appearance.ImageList = Me.IMG_COLL
        Me.HLinkUserImg.Appearance.LinkColor = System.Drawing.Color.Blue
        Me.HLinkUserImg.Appearance.Options.UseFont = True
        Me.HLinkUserImg.Appearance.Options.UseImageAlign = True
        Me.HLinkUserImg.Appearance.Options.UseImageIndex = True
        Me.HLinkUserImg.Appearance.Options.UseImageList = True
        Me.HLinkUserImg.Appearance.Options.UseLinkColor = True
        Me.HLinkUserImg.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserImg.AppearanceDisabled.Options.UseFont = True
        Me.HLinkUserImg.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserImg.AppearanceHovered.LinkColor = System.Drawing.Color.Red
        Me.HLinkUserImg.AppearanceHovered.Options.UseFont = True
        Me.HLinkUserImg.AppearanceHovered.Options.UseLinkColor = True
        Me.HLinkUserImg.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserImg.AppearancePressed.Options.UseFont = True
        Me.HLinkUserImg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HLinkUserImg.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLinkUserImg.ImageOptions.ImageIndex = 0
        Me.HLinkUserImg.ImageOptions.Images = Me.IMG_COLL
        Me.HLinkUserImg.Location = New System.Drawing.Point(3, 300)
        Me.HLinkUserImg.Name = "HLinkUserImg"
        Me.HLinkUserImg.Size = New System.Drawing.Size(149, 32)
        Me.HLinkUserImg.StyleController = Me.LayoutControl2
        Me.HLinkUserImg.TabIndex = 33
        Me.HLinkUserImg.Text = "Set user image [F6]"
        '
        'HLinkUserImgDel
        '
        Me.HLinkUserImgDel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserImgDel.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLinkUserImgDel.Appearance.ImageIndex = 1
        Me.HLinkUserImgDel.Appearance.ImageList = Me.IMG_COLL
        Me.HLinkUserImgDel.Appearance.LinkColor = System.Drawing.Color.Blue
        Me.HLinkUserImgDel.Appearance.Options.UseFont = True
        Me.HLinkUserImgDel.Appearance.Options.UseImageAlign = True
        Me.HLinkUserImgDel.Appearance.Options.UseImageIndex = True
        Me.HLinkUserImgDel.Appearance.Options.UseImageList = True
        Me.HLinkUserImgDel.Appearance.Options.UseLinkColor = True
        Me.HLinkUserImgDel.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserImgDel.AppearanceDisabled.Options.UseFont = True
        Me.HLinkUserImgDel.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserImgDel.AppearanceHovered.LinkColor = System.Drawing.Color.Red
        Me.HLinkUserImgDel.AppearanceHovered.Options.UseFont = True
        Me.HLinkUserImgDel.AppearanceHovered.Options.UseLinkColor = True
        Me.HLinkUserImgDel.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkUserImgDel.AppearancePressed.Options.UseFont = True
        Me.HLinkUserImgDel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HLinkUserImgDel.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLinkUserImgDel.ImageOptions.ImageIndex = 2
        Me.HLinkUserImgDel.ImageOptions.Images = Me.IMG_COLL
        Me.HLinkUserImgDel.Location = New System.Drawing.Point(3, 264)
        Me.HLinkUserImgDel.Name = "HLinkUserImgDel"
        Me.HLinkUserImgDel.Size = New System.Drawing.Size(179, 32)
        Me.HLinkUserImgDel.StyleController = Me.LayoutControl2
        Me.HLinkUserImgDel.TabIndex = 36
        Me.HLinkUserImgDel.Text = "Remove user image [F5]"
        '
        'RbUserType
        '
        Me.RbUserType.EditValue = "GARRETRA"
        Me.RbUserType.EnterMoveNextControl = True
        Me.RbUserType.Location = New System.Drawing.Point(362, 180)
        Me.RbUserType.Name = "RbUserType"
        Me.RbUserType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RbUserType.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbUserType.Properties.Appearance.Options.UseBackColor = True
        Me.RbUserType.Properties.Appearance.Options.UseFont = True
        Me.RbUserType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RbUserType.Properties.Columns = 1
        Me.RbUserType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("GARRETRA", "GARRETRA"), New DevExpress.XtraEditors.Controls.RadioGroupItem("ADMINISTRATORS", "Administrator"), New DevExpress.XtraEditors.Controls.RadioGroupItem("OPERATORS", "Operator")})
        Me.RbUserType.Size = New System.Drawing.Size(166, 80)
        Me.RbUserType.StyleController = Me.LayoutControl2
        Me.RbUserType.TabIndex = 34
        '
        'PicUser
        '
        Me.PicUser.Location = New System.Drawing.Point(308, 3)
        Me.PicUser.Name = "PicUser"
        Me.PicUser.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PicUser.Properties.Appearance.Options.UseBackColor = True
        Me.PicUser.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PicUser.Properties.OptionsMask.MaskType = DevExpress.XtraEditors.Controls.PictureEditMaskType.None
        Me.PicUser.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
        Me.PicUser.Properties.ShowEditMenuItem = DevExpress.Utils.DefaultBoolean.[False]
        Me.PicUser.Properties.ShowMenu = False
        Me.PicUser.Properties.ShowZoomSubMenu = DevExpress.Utils.DefaultBoolean.[False]
        Me.PicUser.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PicUser.Size = New System.Drawing.Size(159, 61)
        Me.PicUser.StyleController = Me.LayoutControl2
        Me.PicUser.TabIndex = 0
        '
        'TxtConfirm
        '
        Me.TxtConfirm.EditValue = ""
        Me.TxtConfirm.EnterMoveNextControl = True
        Me.TxtConfirm.Location = New System.Drawing.Point(357, 152)
        Me.TxtConfirm.Name = "TxtConfirm"
        Me.TxtConfirm.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConfirm.Properties.Appearance.Options.UseFont = True
        Me.TxtConfirm.Properties.MaxLength = 8
        Me.TxtConfirm.Properties.UseSystemPasswordChar = True
        Me.TxtConfirm.Size = New System.Drawing.Size(171, 24)
        Me.TxtConfirm.StyleController = Me.LayoutControl2
        Me.TxtConfirm.TabIndex = 8
        '
        'TxtUserName
        '
        Me.TxtUserName.EnterMoveNextControl = True
        Me.TxtUserName.Location = New System.Drawing.Point(357, 68)
        Me.TxtUserName.Name = "TxtUserName"
        Me.TxtUserName.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUserName.Properties.Appearance.Options.UseFont = True
        Me.TxtUserName.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtUserName.Properties.MaxLength = 15
        Me.TxtUserName.Size = New System.Drawing.Size(171, 24)
        Me.TxtUserName.StyleController = Me.LayoutControl2
        Me.TxtUserName.TabIndex = 2
        '
        'TxtLogin
        '
        Me.TxtLogin.EnterMoveNextControl = True
        Me.TxtLogin.Location = New System.Drawing.Point(357, 96)
        Me.TxtLogin.Name = "TxtLogin"
        Me.TxtLogin.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLogin.Properties.Appearance.Options.UseFont = True
        Me.TxtLogin.Properties.MaxLength = 6
        Me.TxtLogin.Size = New System.Drawing.Size(171, 24)
        Me.TxtLogin.StyleController = Me.LayoutControl2
        Me.TxtLogin.TabIndex = 4
        '
        'TxtPassword
        '
        Me.TxtPassword.EditValue = ""
        Me.TxtPassword.EnterMoveNextControl = True
        Me.TxtPassword.Location = New System.Drawing.Point(357, 124)
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPassword.Properties.Appearance.Options.UseFont = True
        Me.TxtPassword.Properties.MaxLength = 8
        Me.TxtPassword.Properties.UseSystemPasswordChar = True
        Me.TxtPassword.Size = New System.Drawing.Size(171, 24)
        Me.TxtPassword.StyleController = Me.LayoutControl2
        Me.TxtPassword.TabIndex = 6
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem17, Me.EmptySpaceItem2, Me.EmptySpaceItem4, Me.EmptySpaceItem5, Me.EmptySpaceItem6, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem20, Me.LayoutControlItem16, Me.LayoutControlItem21, Me.EmptySpaceItem8, Me.EmptySpaceItem9, Me.EmptySpaceItem10, Me.LayoutControlItem22, Me.LayoutControlItem24, Me.LayoutControlItem23, Me.LayoutControlItem25})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(794, 417)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.PicUser
        Me.LayoutControlItem17.Location = New System.Drawing.Point(305, 0)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(163, 65)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(305, 65)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(468, 0)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(324, 65)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(0, 333)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(342, 82)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem6
        '
        Me.EmptySpaceItem6.AllowHotTrack = False
        Me.EmptySpaceItem6.Location = New System.Drawing.Point(342, 333)
        Me.EmptySpaceItem6.Name = "EmptySpaceItem6"
        Me.EmptySpaceItem6.Size = New System.Drawing.Size(450, 82)
        Me.EmptySpaceItem6.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.TxtUserName
        Me.LayoutControlItem18.Location = New System.Drawing.Point(238, 65)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(291, 28)
        Me.LayoutControlItem18.Text = "User name:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(113, 17)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem19.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem19.Control = Me.TxtLogin
        Me.LayoutControlItem19.Location = New System.Drawing.Point(238, 93)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(291, 28)
        Me.LayoutControlItem19.Text = "Login:"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(113, 17)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem20.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem20.Control = Me.TxtPassword
        Me.LayoutControlItem20.Location = New System.Drawing.Point(238, 121)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(291, 28)
        Me.LayoutControlItem20.Text = "Password:"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(113, 17)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.TxtConfirm
        Me.LayoutControlItem16.Location = New System.Drawing.Point(238, 149)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(291, 28)
        Me.LayoutControlItem16.Text = "Confirm password:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(113, 17)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.RbUserType
        Me.LayoutControlItem21.Location = New System.Drawing.Point(359, 177)
        Me.LayoutControlItem21.MaxSize = New System.Drawing.Size(170, 84)
        Me.LayoutControlItem21.MinSize = New System.Drawing.Size(170, 84)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(170, 84)
        Me.LayoutControlItem21.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'EmptySpaceItem8
        '
        Me.EmptySpaceItem8.AllowHotTrack = False
        Me.EmptySpaceItem8.Location = New System.Drawing.Point(0, 65)
        Me.EmptySpaceItem8.Name = "EmptySpaceItem8"
        Me.EmptySpaceItem8.Size = New System.Drawing.Size(238, 196)
        Me.EmptySpaceItem8.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem9
        '
        Me.EmptySpaceItem9.AllowHotTrack = False
        Me.EmptySpaceItem9.Location = New System.Drawing.Point(529, 65)
        Me.EmptySpaceItem9.Name = "EmptySpaceItem9"
        Me.EmptySpaceItem9.Size = New System.Drawing.Size(263, 196)
        Me.EmptySpaceItem9.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem10
        '
        Me.EmptySpaceItem10.AllowHotTrack = False
        Me.EmptySpaceItem10.Location = New System.Drawing.Point(238, 177)
        Me.EmptySpaceItem10.Name = "EmptySpaceItem10"
        Me.EmptySpaceItem10.Size = New System.Drawing.Size(121, 84)
        Me.EmptySpaceItem10.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.HLinkUserImgDel
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 261)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(183, 36)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.HLinkUserImg
        Me.LayoutControlItem24.Location = New System.Drawing.Point(0, 297)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(153, 36)
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem24.TextVisible = False
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.HLinkSave
        Me.LayoutControlItem23.Location = New System.Drawing.Point(153, 297)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(639, 36)
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.HLinkUserPermision
        Me.LayoutControlItem25.Location = New System.Drawing.Point(183, 261)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(609, 36)
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextVisible = False
        '
        'TPPermission
        '
        Me.TPPermission.Controls.Add(Me.LayoutControl3)
        Me.TPPermission.Name = "TPPermission"
        Me.TPPermission.Size = New System.Drawing.Size(794, 417)
        Me.TPPermission.Text = "Permissions"
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.GrdCtrlMiscItems)
        Me.LayoutControl3.Controls.Add(Me.GrdCtrlWinReport)
        Me.LayoutControl3.Controls.Add(Me.GrdCtrlMenus)
        Me.LayoutControl3.Controls.Add(Me.GrdCtrlCompany)
        Me.LayoutControl3.Controls.Add(Me.HLinkBack)
        Me.LayoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.LayoutControlGroup3
        Me.LayoutControl3.Size = New System.Drawing.Size(794, 417)
        Me.LayoutControl3.TabIndex = 37
        Me.LayoutControl3.Text = "LayoutControl3"
        '
        'GrdCtrlMiscItems
        '
        Me.GrdCtrlMiscItems.Location = New System.Drawing.Point(446, 2)
        Me.GrdCtrlMiscItems.MainView = Me.GrdViewMiscItems
        Me.GrdCtrlMiscItems.Name = "GrdCtrlMiscItems"
        Me.GrdCtrlMiscItems.Size = New System.Drawing.Size(346, 168)
        Me.GrdCtrlMiscItems.TabIndex = 41
        Me.GrdCtrlMiscItems.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GrdViewMiscItems})
        '
        'GrdViewMiscItems
        '
        Me.GrdViewMiscItems.Appearance.FocusedCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewMiscItems.Appearance.FocusedCell.Options.UseFont = True
        Me.GrdViewMiscItems.Appearance.FocusedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewMiscItems.Appearance.FocusedRow.Options.UseFont = True
        Me.GrdViewMiscItems.Appearance.HeaderPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewMiscItems.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.Black
        Me.GrdViewMiscItems.Appearance.HeaderPanel.Options.UseFont = True
        Me.GrdViewMiscItems.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.GrdViewMiscItems.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GrdViewMiscItems.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GrdViewMiscItems.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewMiscItems.Appearance.Row.Options.UseFont = True
        Me.GrdViewMiscItems.GridControl = Me.GrdCtrlMiscItems
        Me.GrdViewMiscItems.Name = "GrdViewMiscItems"
        '
        'GrdCtrlWinReport
        '
        Me.GrdCtrlWinReport.Location = New System.Drawing.Point(446, 174)
        Me.GrdCtrlWinReport.MainView = Me.GrdViewWinReport
        Me.GrdCtrlWinReport.Name = "GrdCtrlWinReport"
        Me.GrdCtrlWinReport.Size = New System.Drawing.Size(346, 205)
        Me.GrdCtrlWinReport.TabIndex = 40
        Me.GrdCtrlWinReport.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GrdViewWinReport})
        '
        'GrdViewWinReport
        '
        Me.GrdViewWinReport.Appearance.FocusedCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewWinReport.Appearance.FocusedCell.Options.UseFont = True
        Me.GrdViewWinReport.Appearance.FocusedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewWinReport.Appearance.FocusedRow.Options.UseFont = True
        Me.GrdViewWinReport.Appearance.HeaderPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewWinReport.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.Black
        Me.GrdViewWinReport.Appearance.HeaderPanel.Options.UseFont = True
        Me.GrdViewWinReport.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.GrdViewWinReport.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GrdViewWinReport.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GrdViewWinReport.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewWinReport.Appearance.Row.Options.UseFont = True
        Me.GrdViewWinReport.GridControl = Me.GrdCtrlWinReport
        Me.GrdViewWinReport.Name = "GrdViewWinReport"
        '
        'GrdCtrlMenus
        '
        Me.GrdCtrlMenus.Location = New System.Drawing.Point(2, 174)
        Me.GrdCtrlMenus.MainView = Me.GrdViewMenus
        Me.GrdCtrlMenus.Name = "GrdCtrlMenus"
        Me.GrdCtrlMenus.Size = New System.Drawing.Size(440, 205)
        Me.GrdCtrlMenus.TabIndex = 39
        Me.GrdCtrlMenus.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GrdViewMenus})
        '
        'GrdViewMenus
        '
        Me.GrdViewMenus.Appearance.FocusedCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewMenus.Appearance.FocusedCell.Options.UseFont = True
        Me.GrdViewMenus.Appearance.FocusedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewMenus.Appearance.FocusedRow.Options.UseFont = True
        Me.GrdViewMenus.Appearance.HeaderPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewMenus.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.Black
        Me.GrdViewMenus.Appearance.HeaderPanel.Options.UseFont = True
        Me.GrdViewMenus.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.GrdViewMenus.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GrdViewMenus.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GrdViewMenus.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewMenus.Appearance.Row.Options.UseFont = True
        Me.GrdViewMenus.GridControl = Me.GrdCtrlMenus
        Me.GrdViewMenus.Name = "GrdViewMenus"
        '
        'GrdCtrlCompany
        '
        Me.GrdCtrlCompany.Location = New System.Drawing.Point(2, 2)
        Me.GrdCtrlCompany.MainView = Me.GrdViewCompanies
        Me.GrdCtrlCompany.Name = "GrdCtrlCompany"
        Me.GrdCtrlCompany.Size = New System.Drawing.Size(440, 168)
        Me.GrdCtrlCompany.TabIndex = 37
        Me.GrdCtrlCompany.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GrdViewCompanies})
        '
        'GrdViewCompanies
        '
        Me.GrdViewCompanies.Appearance.FocusedCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewCompanies.Appearance.FocusedCell.Options.UseFont = True
        Me.GrdViewCompanies.Appearance.FocusedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewCompanies.Appearance.FocusedRow.Options.UseFont = True
        Me.GrdViewCompanies.Appearance.HeaderPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewCompanies.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.Black
        Me.GrdViewCompanies.Appearance.HeaderPanel.Options.UseFont = True
        Me.GrdViewCompanies.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.GrdViewCompanies.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GrdViewCompanies.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GrdViewCompanies.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdViewCompanies.Appearance.Row.Options.UseFont = True
        Me.GrdViewCompanies.GridControl = Me.GrdCtrlCompany
        Me.GrdViewCompanies.Name = "GrdViewCompanies"
        '
        'HLinkBack
        '
        Me.HLinkBack.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkBack.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLinkBack.Appearance.ImageIndex = 1
        Me.HLinkBack.Appearance.ImageList = Me.IMG_COLL
        Me.HLinkBack.Appearance.LinkColor = System.Drawing.Color.Blue
        Me.HLinkBack.Appearance.Options.UseFont = True
        Me.HLinkBack.Appearance.Options.UseImageAlign = True
        Me.HLinkBack.Appearance.Options.UseImageIndex = True
        Me.HLinkBack.Appearance.Options.UseImageList = True
        Me.HLinkBack.Appearance.Options.UseLinkColor = True
        Me.HLinkBack.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkBack.AppearanceDisabled.Options.UseFont = True
        Me.HLinkBack.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkBack.AppearanceHovered.LinkColor = System.Drawing.Color.Red
        Me.HLinkBack.AppearanceHovered.Options.UseFont = True
        Me.HLinkBack.AppearanceHovered.Options.UseLinkColor = True
        Me.HLinkBack.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLinkBack.AppearancePressed.Options.UseFont = True
        Me.HLinkBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HLinkBack.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLinkBack.ImageOptions.ImageIndex = 3
        Me.HLinkBack.ImageOptions.Images = Me.IMG_COLL
        Me.HLinkBack.Location = New System.Drawing.Point(700, 383)
        Me.HLinkBack.Name = "HLinkBack"
        Me.HLinkBack.Size = New System.Drawing.Size(92, 32)
        Me.HLinkBack.StyleController = Me.LayoutControl3
        Me.HLinkBack.TabIndex = 36
        Me.HLinkBack.Text = "Back [Esc]"
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem14, Me.EmptySpaceItem3, Me.LayoutControlItem9, Me.LayoutControlItem15, Me.LayoutControlItem13})
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(794, 417)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.GrdCtrlCompany
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(444, 172)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.GrdCtrlMenus
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 172)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(444, 209)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 381)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(698, 36)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.HLinkBack
        Me.LayoutControlItem9.Location = New System.Drawing.Point(698, 381)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(96, 36)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.GrdCtrlWinReport
        Me.LayoutControlItem15.Location = New System.Drawing.Point(444, 172)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(350, 209)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.GrdCtrlMiscItems
        Me.LayoutControlItem13.Location = New System.Drawing.Point(444, 0)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(350, 172)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem6, Me.LayoutControlItem1, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem10, Me.LayoutControlItem12, Me.LayoutControlItem11, Me.EmptySpaceItem1})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.Root.Size = New System.Drawing.Size(1046, 482)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TabCtrl
        Me.LayoutControlItem2.Location = New System.Drawing.Point(236, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(800, 446)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BtnClose
        Me.LayoutControlItem6.Location = New System.Drawing.Point(924, 446)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(112, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(112, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(112, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.GrdCtrlUsers
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(236, 0)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(236, 24)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(236, 394)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BtnNew
        Me.LayoutControlItem7.Location = New System.Drawing.Point(698, 446)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(115, 26)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(115, 26)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(115, 26)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BtnDelete
        Me.LayoutControlItem8.Location = New System.Drawing.Point(813, 446)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(111, 26)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(111, 26)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(111, 26)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.PicLogedUser
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(63, 52)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.TxtLoggedUser
        Me.LayoutControlItem12.Location = New System.Drawing.Point(63, 0)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(173, 26)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.TxtLoggedUserType
        Me.LayoutControlItem11.Location = New System.Drawing.Point(63, 26)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(173, 26)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 446)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(698, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(50, 50, 50, 50)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(574, 443)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(50, 20)
        '
        'XtraUserMaster
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1046, 482)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraUserMaster.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraUserMaster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "XtraUserMaster"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.PicLogedUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLoggedUserType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLoggedUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdCtrlUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WinExpView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCtrl.ResumeLayout(False)
        Me.TPNewUser.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.IMG_COLL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RbUserType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtConfirm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TPPermission.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.GrdCtrlMiscItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdViewMiscItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdCtrlWinReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdViewWinReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdCtrlMenus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdViewMenus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdCtrlCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdViewCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
