<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucDelALPosting
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.StyleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.BtnSaveData = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnLoadData = New DevExpress.XtraEditors.SimpleButton()
        Me.GridCtrl = New DevExpress.XtraGrid.GridControl()
        Me.GrdView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.CmbMenus = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CmbCompany = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.GridCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbMenus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.BtnSaveData)
        Me.LayoutControl1.Controls.Add(Me.BtnLoadData)
        Me.LayoutControl1.Controls.Add(Me.GridCtrl)
        Me.LayoutControl1.Controls.Add(Me.CmbMenus)
        Me.LayoutControl1.Controls.Add(Me.CmbCompany)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(834, 524)
        Me.LayoutControl1.StyleController = Me.StyleCtrl
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'BtnSaveData
        '
        Me.BtnSaveData.Location = New System.Drawing.Point(701, 485)
        Me.BtnSaveData.Name = "BtnSaveData"
        Me.BtnSaveData.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.BtnSaveData.Size = New System.Drawing.Size(116, 22)
        Me.BtnSaveData.StyleController = Me.LayoutControl1
        Me.BtnSaveData.TabIndex = 9
        Me.BtnSaveData.Text = "&Save"
        '
        'BtnLoadData
        '
        Me.BtnLoadData.Location = New System.Drawing.Point(582, 485)
        Me.BtnLoadData.Name = "BtnLoadData"
        Me.BtnLoadData.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.BtnLoadData.Size = New System.Drawing.Size(115, 22)
        Me.BtnLoadData.StyleController = Me.LayoutControl1
        Me.BtnLoadData.TabIndex = 8
        Me.BtnLoadData.Text = "&Load"
        '
        'GridCtrl
        '
        Me.GridCtrl.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridCtrl.Location = New System.Drawing.Point(17, 45)
        Me.GridCtrl.MainView = Me.GrdView
        Me.GridCtrl.Name = "GridCtrl"
        Me.GridCtrl.Size = New System.Drawing.Size(800, 436)
        Me.GridCtrl.TabIndex = 7
        Me.GridCtrl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GrdView})
        '
        'GrdView
        '
        Me.GrdView.Appearance.FocusedCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdView.Appearance.FocusedCell.Options.UseFont = True
        Me.GrdView.Appearance.FocusedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdView.Appearance.FocusedRow.Options.UseFont = True
        Me.GrdView.Appearance.HeaderPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdView.Appearance.HeaderPanel.Options.UseFont = True
        Me.GrdView.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdView.Appearance.Row.Options.UseFont = True
        Me.GrdView.Appearance.SelectedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdView.Appearance.SelectedRow.Options.UseFont = True
        Me.GrdView.Appearance.ViewCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GrdView.Appearance.ViewCaption.Options.UseFont = True
        Me.GrdView.GridControl = Me.GridCtrl
        Me.GrdView.Name = "GrdView"
        '
        'CmbMenus
        '
        Me.CmbMenus.Location = New System.Drawing.Point(484, 17)
        Me.CmbMenus.Name = "CmbMenus"
        Me.CmbMenus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbMenus.Size = New System.Drawing.Size(333, 24)
        Me.CmbMenus.StyleController = Me.LayoutControl1
        Me.CmbMenus.TabIndex = 5
        '
        'CmbCompany
        '
        Me.CmbCompany.Location = New System.Drawing.Point(81, 17)
        Me.CmbCompany.Name = "CmbCompany"
        Me.CmbCompany.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbCompany.Size = New System.Drawing.Size(335, 24)
        Me.CmbCompany.StyleController = Me.LayoutControl1
        Me.CmbCompany.TabIndex = 4
        '
        'Root
        '
        Me.Root.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Root.AppearanceItemCaption.Options.UseFont = True
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem4, Me.LayoutControlItem6, Me.LayoutControlItem5, Me.EmptySpaceItem1})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.Root.Size = New System.Drawing.Size(834, 524)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CmbCompany
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(403, 28)
        Me.LayoutControlItem1.Text = "Company:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(61, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.CmbMenus
        Me.LayoutControlItem2.Location = New System.Drawing.Point(403, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(401, 28)
        Me.LayoutControlItem2.Text = "Menu:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(61, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.GridCtrl
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(804, 440)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BtnSaveData
        Me.LayoutControlItem6.Location = New System.Drawing.Point(684, 468)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.BtnLoadData
        Me.LayoutControlItem5.Location = New System.Drawing.Point(565, 468)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(119, 26)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(119, 26)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(119, 26)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 468)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(565, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'ucDelALPosting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControl1)
        Me.Name = "ucDelALPosting"
        Me.Size = New System.Drawing.Size(834, 524)
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.GridCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbMenus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents StyleCtrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents CmbMenus As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridCtrl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GrdView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnLoadData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnSaveData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem

End Class
