<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FluDesgDevOption
    Inherits DevExpress.XtraBars.FluentDesignSystem.FluentDesignForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FluDesgDevOption))
        Me.FormContainer = New DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormContainer()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.Btn_PassCode = New DevExpress.XtraEditors.SimpleButton()
        Me.Txt_PassCode = New DevExpress.XtraEditors.TextEdit()
        Me.FlntFrmManager = New DevExpress.XtraBars.FluentDesignSystem.FluentFormDefaultManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.StyleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.AccordionCtrl = New DevExpress.XtraBars.Navigation.AccordionControl()
        Me.AccordionControlElement1 = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACtrl_AddRemoveALPost = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACtrl_ResetUserMst = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.AcCtrl_CleanDB = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.AcCtrl_RemoveMstPass = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.AccordionControlElement3 = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACtrl_ExtendEWB = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACtrl_GSTINHitCounter = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACtrl_WAppSettings = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.AccordionControlElement2 = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACtrl_SQLEditor = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACtrl_GenUpd = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.FluentDesignFormControl1 = New DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormControl()
        Me.FormContainer.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.Txt_PassCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlntFrmManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AccordionCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FluentDesignFormControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormContainer
        '
        Me.FormContainer.Controls.Add(Me.LayoutControl1)
        Me.FormContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormContainer.Location = New System.Drawing.Point(353, 31)
        Me.FormContainer.Margin = New System.Windows.Forms.Padding(2)
        Me.FormContainer.Name = "FormContainer"
        Me.FormContainer.Size = New System.Drawing.Size(621, 463)
        Me.FormContainer.TabIndex = 0
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.Btn_PassCode)
        Me.LayoutControl1.Controls.Add(Me.Txt_PassCode)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(621, 463)
        Me.LayoutControl1.StyleController = Me.StyleCtrl
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'Btn_PassCode
        '
        Me.Btn_PassCode.Location = New System.Drawing.Point(317, 231)
        Me.Btn_PassCode.Name = "Btn_PassCode"
        Me.Btn_PassCode.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.Btn_PassCode.Size = New System.Drawing.Size(94, 22)
        Me.Btn_PassCode.StyleController = Me.LayoutControl1
        Me.Btn_PassCode.TabIndex = 5
        Me.Btn_PassCode.Text = "OK"
        '
        'Txt_PassCode
        '
        Me.Txt_PassCode.EditValue = ""
        Me.Txt_PassCode.EnterMoveNextControl = True
        Me.Txt_PassCode.Location = New System.Drawing.Point(261, 203)
        Me.Txt_PassCode.MenuManager = Me.FlntFrmManager
        Me.Txt_PassCode.Name = "Txt_PassCode"
        Me.Txt_PassCode.Properties.UseSystemPasswordChar = True
        Me.Txt_PassCode.Size = New System.Drawing.Size(150, 24)
        Me.Txt_PassCode.StyleController = Me.LayoutControl1
        Me.Txt_PassCode.TabIndex = 4
        '
        'FlntFrmManager
        '
        Me.FlntFrmManager.AllowCustomization = False
        Me.FlntFrmManager.AllowGlyphSkinning = True
        Me.FlntFrmManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.FlntFrmManager.DockingEnabled = False
        Me.FlntFrmManager.DockWindowTabFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlntFrmManager.Form = Me
        Me.FlntFrmManager.MaxItemId = 1
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 2"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.FloatLocation = New System.Drawing.Point(488, 212)
        Me.Bar1.OptionsBar.MultiLine = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Custom 2"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.EmptySpaceItem1, Me.EmptySpaceItem2, Me.EmptySpaceItem3, Me.EmptySpaceItem4, Me.EmptySpaceItem5})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(621, 463)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.Txt_PassCode
        Me.LayoutControlItem1.Location = New System.Drawing.Point(185, 191)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(218, 28)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(218, 28)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.ShowInCustomizationForm = False
        Me.LayoutControlItem1.Size = New System.Drawing.Size(218, 28)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.Text = "Password:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(61, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.Btn_PassCode
        Me.LayoutControlItem2.Location = New System.Drawing.Point(305, 219)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(98, 26)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(98, 26)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(98, 26)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(601, 191)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 245)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(601, 198)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 191)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(185, 54)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(403, 191)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(198, 54)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(185, 219)
        Me.EmptySpaceItem5.MinSize = New System.Drawing.Size(104, 24)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(120, 26)
        Me.EmptySpaceItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'StyleCtrl
        '
        Me.StyleCtrl.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StyleCtrl.Appearance.Options.UseFont = True
        Me.StyleCtrl.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDisabled.Options.UseFont = True
        Me.StyleCtrl.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDropDown.Options.UseFont = True
        Me.StyleCtrl.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDropDownHeader.Options.UseFont = True
        Me.StyleCtrl.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceFocused.Options.UseFont = True
        Me.StyleCtrl.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceReadOnly.Options.UseFont = True
        '
        'AccordionCtrl
        '
        Me.AccordionCtrl.Appearance.Group.Disabled.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.AccordionCtrl.Appearance.Group.Disabled.Options.UseFont = True
        Me.AccordionCtrl.Appearance.Group.Hovered.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.AccordionCtrl.Appearance.Group.Hovered.Options.UseFont = True
        Me.AccordionCtrl.Appearance.Group.Normal.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AccordionCtrl.Appearance.Group.Normal.Options.UseFont = True
        Me.AccordionCtrl.Appearance.Group.Pressed.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.AccordionCtrl.Appearance.Group.Pressed.Options.UseFont = True
        Me.AccordionCtrl.Appearance.Item.Disabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AccordionCtrl.Appearance.Item.Disabled.Options.UseFont = True
        Me.AccordionCtrl.Appearance.Item.Hovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.AccordionCtrl.Appearance.Item.Hovered.Options.UseFont = True
        Me.AccordionCtrl.Appearance.Item.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.AccordionCtrl.Appearance.Item.Normal.Options.UseFont = True
        Me.AccordionCtrl.Appearance.Item.Pressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.AccordionCtrl.Appearance.Item.Pressed.Options.UseFont = True
        Me.AccordionCtrl.Dock = System.Windows.Forms.DockStyle.Left
        Me.AccordionCtrl.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.AccordionControlElement1, Me.AccordionControlElement3, Me.AccordionControlElement2})
        Me.AccordionCtrl.Location = New System.Drawing.Point(0, 31)
        Me.AccordionCtrl.Margin = New System.Windows.Forms.Padding(2)
        Me.AccordionCtrl.Name = "AccordionCtrl"
        Me.AccordionCtrl.OptionsHamburgerMenu.DisplayMode = DevExpress.XtraBars.Navigation.AccordionControlDisplayMode.Overlay
        Me.AccordionCtrl.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.Hidden
        Me.AccordionCtrl.Size = New System.Drawing.Size(353, 463)
        Me.AccordionCtrl.StyleController = Me.StyleCtrl
        Me.AccordionCtrl.TabIndex = 1
        Me.AccordionCtrl.ViewType = DevExpress.XtraBars.Navigation.AccordionControlViewType.HamburgerMenu
        '
        'AccordionControlElement1
        '
        Me.AccordionControlElement1.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACtrl_AddRemoveALPost, Me.ACtrl_ResetUserMst, Me.AcCtrl_CleanDB, Me.AcCtrl_RemoveMstPass})
        Me.AccordionControlElement1.Expanded = True
        Me.AccordionControlElement1.HeaderTemplate.AddRange(New DevExpress.XtraBars.Navigation.HeaderElementInfo() {New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.HeaderControl), New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.Image, DevExpress.XtraBars.Navigation.HeaderElementAlignment.Left), New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.Text), New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.ContextButtons)})
        Me.AccordionControlElement1.ImageOptions.Image = My.Resources.Resources.ManageData
        Me.AccordionControlElement1.Name = "AccordionControlElement1"
        Me.AccordionControlElement1.Text = "Manage Data"
        '
        'ACtrl_AddRemoveALPost
        '
        Me.ACtrl_AddRemoveALPost.Name = "ACtrl_AddRemoveALPost"
        Me.ACtrl_AddRemoveALPost.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACtrl_AddRemoveALPost.Text = "Add or remove add/less posting tick"
        '
        'ACtrl_ResetUserMst
        '
        Me.ACtrl_ResetUserMst.Name = "ACtrl_ResetUserMst"
        Me.ACtrl_ResetUserMst.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACtrl_ResetUserMst.Text = "Reset user master to default"
        '
        'AcCtrl_CleanDB
        '
        Me.AcCtrl_CleanDB.Name = "AcCtrl_CleanDB"
        Me.AcCtrl_CleanDB.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.AcCtrl_CleanDB.Text = "Clean data for new installation"
        '
        'AcCtrl_RemoveMstPass
        '
        Me.AcCtrl_RemoveMstPass.Appearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.AcCtrl_RemoveMstPass.Appearance.Disabled.Options.UseForeColor = True
        Me.AcCtrl_RemoveMstPass.Name = "AcCtrl_RemoveMstPass"
        Me.AcCtrl_RemoveMstPass.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.AcCtrl_RemoveMstPass.Text = "Remove master password"
        '
        'AccordionControlElement3
        '
        Me.AccordionControlElement3.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACtrl_ExtendEWB, Me.ACtrl_GSTINHitCounter, Me.ACtrl_WAppSettings})
        Me.AccordionControlElement3.Expanded = True
        Me.AccordionControlElement3.ImageOptions.Image = My.Resources.Resources.ManageAPI
        Me.AccordionControlElement3.Name = "AccordionControlElement3"
        Me.AccordionControlElement3.Text = "Manage API and WhatsApp"
        '
        'ACtrl_ExtendEWB
        '
        Me.ACtrl_ExtendEWB.Name = "ACtrl_ExtendEWB"
        Me.ACtrl_ExtendEWB.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACtrl_ExtendEWB.Text = "Extend e-Invoice or EWB count"
        '
        'ACtrl_GSTINHitCounter
        '
        Me.ACtrl_GSTINHitCounter.Name = "ACtrl_GSTINHitCounter"
        Me.ACtrl_GSTINHitCounter.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACtrl_GSTINHitCounter.Text = "Know GSTIN API hit count"
        '
        'ACtrl_WAppSettings
        '
        Me.ACtrl_WAppSettings.ImageOptions.Image = My.Resources.Resources.Whatsapp_icon
        Me.ACtrl_WAppSettings.Name = "ACtrl_WAppSettings"
        Me.ACtrl_WAppSettings.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACtrl_WAppSettings.Text = "WhatsApp settings"
        '
        'AccordionControlElement2
        '
        Me.AccordionControlElement2.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACtrl_SQLEditor, Me.ACtrl_GenUpd})
        Me.AccordionControlElement2.Expanded = True
        Me.AccordionControlElement2.ImageOptions.Image = CType(resources.GetObject("AccordionControlElement2.ImageOptions.Image"), System.Drawing.Image)
        Me.AccordionControlElement2.Name = "AccordionControlElement2"
        Me.AccordionControlElement2.Text = "SQL Manager"
        '
        'ACtrl_SQLEditor
        '
        Me.ACtrl_SQLEditor.Name = "ACtrl_SQLEditor"
        Me.ACtrl_SQLEditor.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACtrl_SQLEditor.Text = "SQL editor"
        '
        'ACtrl_GenUpd
        '
        Me.ACtrl_GenUpd.Name = "ACtrl_GenUpd"
        Me.ACtrl_GenUpd.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACtrl_GenUpd.Text = "Generate schema for database update"
        '
        'FluentDesignFormControl1
        '
        Me.FluentDesignFormControl1.FluentDesignForm = Me
        Me.FluentDesignFormControl1.Location = New System.Drawing.Point(0, 0)
        Me.FluentDesignFormControl1.Manager = Me.FlntFrmManager
        Me.FluentDesignFormControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.FluentDesignFormControl1.Name = "FluentDesignFormControl1"
        Me.FluentDesignFormControl1.Size = New System.Drawing.Size(974, 31)
        Me.FluentDesignFormControl1.TabIndex = 2
        Me.FluentDesignFormControl1.TabStop = False
        '
        'FluDesgDevOption
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(974, 494)
        Me.ControlContainer = Me.FormContainer
        Me.Controls.Add(Me.FormContainer)
        Me.Controls.Add(Me.AccordionCtrl)
        Me.Controls.Add(Me.FluentDesignFormControl1)
        Me.FluentDesignFormControl = Me.FluentDesignFormControl1
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("FluDesgDevOption.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FluDesgDevOption"
        Me.NavigationControl = Me.AccordionCtrl
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FluDesgDevOption"
        Me.FormContainer.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.Txt_PassCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlntFrmManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccordionCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FluentDesignFormControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormContainer As DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormContainer
    Friend WithEvents AccordionCtrl As DevExpress.XtraBars.Navigation.AccordionControl
    Friend WithEvents AccordionControlElement1 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents FluentDesignFormControl1 As DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormControl
    Friend WithEvents FlntFrmManager As DevExpress.XtraBars.FluentDesignSystem.FluentFormDefaultManager
    Friend WithEvents ACtrl_AddRemoveALPost As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement2 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACtrl_SQLEditor As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACtrl_GenUpd As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents Txt_PassCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StyleCtrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents Btn_PassCode As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ACtrl_ResetUserMst As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents AcCtrl_CleanDB As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement3 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACtrl_ExtendEWB As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACtrl_GSTINHitCounter As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AcCtrl_RemoveMstPass As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACtrl_WAppSettings As DevExpress.XtraBars.Navigation.AccordionControlElement
End Class
