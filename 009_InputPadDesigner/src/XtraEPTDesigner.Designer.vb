<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class XtraEPTDesigner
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraEPTDesigner))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.HLinkSaveAs = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.ImgColection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.HLinkProperties = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.HLinkImport = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.HLinkExport = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnClose = New DevExpress.XtraEditors.SimpleButton()
        Me._flxPreview = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me._flex = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TSShowField = New DevExpress.XtraEditors.ToggleSwitch()
        Me.Cmb_PadName = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.StyleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.ImgColection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._flxPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._flex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TSShowField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Cmb_PadName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.HLinkSaveAs)
        Me.LayoutControl1.Controls.Add(Me.HLinkProperties)
        Me.LayoutControl1.Controls.Add(Me.HLinkImport)
        Me.LayoutControl1.Controls.Add(Me.HLinkExport)
        Me.LayoutControl1.Controls.Add(Me.BtnSave)
        Me.LayoutControl1.Controls.Add(Me.BtnClose)
        Me.LayoutControl1.Controls.Add(Me._flxPreview)
        Me.LayoutControl1.Controls.Add(Me._flex)
        Me.LayoutControl1.Controls.Add(Me.TSShowField)
        Me.LayoutControl1.Controls.Add(Me.Cmb_PadName)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1155, 459)
        Me.LayoutControl1.StyleController = Me.StyleCtrl
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'HLinkSaveAs
        '
        Me.HLinkSaveAs.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLinkSaveAs.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLinkSaveAs.ImageOptions.ImageIndex = 3
        Me.HLinkSaveAs.ImageOptions.Images = Me.ImgColection
        Me.HLinkSaveAs.LinkVisited = True
        Me.HLinkSaveAs.Location = New System.Drawing.Point(592, 6)
        Me.HLinkSaveAs.Name = "HLinkSaveAs"
        Me.HLinkSaveAs.Size = New System.Drawing.Size(170, 28)
        Me.HLinkSaveAs.StyleController = Me.LayoutControl1
        Me.HLinkSaveAs.TabIndex = 12
        Me.HLinkSaveAs.Text = "Save As... [Ctrl+Shift+S]"
        '
        'ImgColection
        '
        Me.ImgColection.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImgColection.ImageStream = CType(resources.GetObject("ImgColection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImgColection.Images.SetKeyName(0, "export.png")
        Me.ImgColection.Images.SetKeyName(1, "import.png")
        Me.ImgColection.Images.SetKeyName(2, "properties.png")
        Me.ImgColection.Images.SetKeyName(3, "saveas.png")
        '
        'HLinkProperties
        '
        Me.HLinkProperties.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLinkProperties.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLinkProperties.ImageOptions.ImageIndex = 2
        Me.HLinkProperties.ImageOptions.Images = Me.ImgColection
        Me.HLinkProperties.LinkVisited = True
        Me.HLinkProperties.Location = New System.Drawing.Point(1009, 6)
        Me.HLinkProperties.Name = "HLinkProperties"
        Me.HLinkProperties.Size = New System.Drawing.Size(140, 28)
        Me.HLinkProperties.StyleController = Me.LayoutControl1
        Me.HLinkProperties.TabIndex = 11
        Me.HLinkProperties.Text = "Properties [Ctrl+T]"
        '
        'HLinkImport
        '
        Me.HLinkImport.Enabled = False
        Me.HLinkImport.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLinkImport.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLinkImport.ImageOptions.ImageIndex = 1
        Me.HLinkImport.ImageOptions.Images = Me.ImgColection
        Me.HLinkImport.LinkVisited = True
        Me.HLinkImport.Location = New System.Drawing.Point(766, 6)
        Me.HLinkImport.Name = "HLinkImport"
        Me.HLinkImport.Size = New System.Drawing.Size(117, 28)
        Me.HLinkImport.StyleController = Me.LayoutControl1
        Me.HLinkImport.TabIndex = 10
        Me.HLinkImport.Text = "Import [Ctrl+I]"
        '
        'HLinkExport
        '
        Me.HLinkExport.Enabled = False
        Me.HLinkExport.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLinkExport.ImageOptions.ImageIndex = 0
        Me.HLinkExport.ImageOptions.Images = Me.ImgColection
        Me.HLinkExport.LinkVisited = True
        Me.HLinkExport.Location = New System.Drawing.Point(887, 6)
        Me.HLinkExport.Name = "HLinkExport"
        Me.HLinkExport.Size = New System.Drawing.Size(118, 28)
        Me.HLinkExport.StyleController = Me.LayoutControl1
        Me.HLinkExport.TabIndex = 9
        Me.HLinkExport.Text = "Export [Ctrl+E]"
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(894, 431)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnSave.Size = New System.Drawing.Size(127, 22)
        Me.BtnSave.StyleController = Me.LayoutControl1
        Me.BtnSave.TabIndex = 8
        Me.BtnSave.Text = "Save [Ctrl+S]"
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(1025, 431)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnClose.Size = New System.Drawing.Size(124, 22)
        Me.BtnClose.StyleController = Me.LayoutControl1
        Me.BtnClose.TabIndex = 7
        Me.BtnClose.Text = "Close [F9]"
        '
        '_flxPreview
        '
        Me._flxPreview.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me._flxPreview.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me._flxPreview.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me._flxPreview.Location = New System.Drawing.Point(13, 351)
        Me._flxPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._flxPreview.Name = "_flxPreview"
        Me._flxPreview.Rows.DefaultSize = 22
        Me._flxPreview.Size = New System.Drawing.Size(1129, 69)
        Me._flxPreview.StyleInfo = resources.GetString("_flxPreview.StyleInfo")
        Me._flxPreview.TabIndex = 1
        Me._flxPreview.TabStop = False
        Me._flxPreview.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System
        '
        '_flex
        '
        Me._flex.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me._flex.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me._flex.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me._flex.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me._flex.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me._flex.Location = New System.Drawing.Point(6, 38)
        Me._flex.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._flex.Name = "_flex"
        Me._flex.Rows.DefaultSize = 22
        Me._flex.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me._flex.ShowCellLabels = True
        Me._flex.ShowCursor = True
        Me._flex.Size = New System.Drawing.Size(1143, 281)
        Me._flex.StyleInfo = resources.GetString("_flex.StyleInfo")
        Me._flex.TabIndex = 6
        Me._flex.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System
        '
        'TSShowField
        '
        Me.TSShowField.EnterMoveNextControl = True
        Me.TSShowField.Location = New System.Drawing.Point(501, 6)
        Me.TSShowField.Name = "TSShowField"
        Me.TSShowField.Properties.OffText = "Off"
        Me.TSShowField.Properties.OnText = "On"
        Me.TSShowField.Properties.ShowText = False
        Me.TSShowField.Size = New System.Drawing.Size(87, 22)
        Me.TSShowField.StyleController = Me.LayoutControl1
        Me.TSShowField.TabIndex = 5
        '
        'Cmb_PadName
        '
        Me.Cmb_PadName.EnterMoveNextControl = True
        Me.Cmb_PadName.Location = New System.Drawing.Point(70, 6)
        Me.Cmb_PadName.Name = "Cmb_PadName"
        Me.Cmb_PadName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Cmb_PadName.Size = New System.Drawing.Size(210, 24)
        Me.Cmb_PadName.StyleController = Me.LayoutControl1
        Me.Cmb_PadName.TabIndex = 4
        '
        'Root
        '
        Me.Root.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Root.AppearanceGroup.Options.UseFont = True
        Me.Root.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Root.AppearanceItemCaption.Options.UseFont = True
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem5, Me.EmptySpaceItem3, Me.LayoutControlItem6, Me.LayoutControlGroup1, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.LayoutControlItem7, Me.LayoutControlItem10})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.Root.ShowInCustomizationForm = False
        Me.Root.Size = New System.Drawing.Size(1155, 459)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.Cmb_PadName
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(278, 32)
        Me.LayoutControlItem1.Text = "Template:"
        Me.LayoutControlItem1.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(59, 17)
        Me.LayoutControlItem1.TextToControlDistance = 5
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TSShowField
        Me.LayoutControlItem2.Location = New System.Drawing.Point(278, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(308, 32)
        Me.LayoutControlItem2.Text = "Show database field name [Ctrl+W]"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(214, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me._flex
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 32)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(1147, 285)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.BtnClose
        Me.LayoutControlItem5.Location = New System.Drawing.Point(1019, 425)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(128, 26)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(128, 26)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(128, 26)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 425)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(888, 26)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BtnSave
        Me.LayoutControlItem6.Location = New System.Drawing.Point(888, 425)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(131, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(131, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(131, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 317)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1147, 108)
        Me.LayoutControlGroup1.Text = "EPT - Preview"
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me._flxPreview
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(0, 73)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(104, 73)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(1133, 73)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.HLinkImport
        Me.LayoutControlItem8.Location = New System.Drawing.Point(760, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(121, 32)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.HLinkProperties
        Me.LayoutControlItem9.Location = New System.Drawing.Point(1003, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(144, 32)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.HLinkExport
        Me.LayoutControlItem7.Location = New System.Drawing.Point(881, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(122, 32)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.HLinkSaveAs
        Me.LayoutControlItem10.Location = New System.Drawing.Point(586, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(174, 32)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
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
        'XtraEPTDesigner
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1155, 459)
        Me.Controls.Add(Me.LayoutControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("XtraEPTDesigner.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "XtraEPTDesigner"
        Me.ShowInTaskbar = False
        Me.Text = "XtraEPTDesigner"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.ImgColection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._flxPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._flex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TSShowField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Cmb_PadName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents StyleCtrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents Cmb_PadName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TSShowField As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _flex As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _flxPreview As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BtnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImgColection As DevExpress.Utils.ImageCollection
    Friend WithEvents HLinkExport As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HLinkProperties As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents HLinkImport As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HLinkSaveAs As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
End Class
