<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraImpOpBalanceXL
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.CheckDelete = New DevExpress.XtraEditors.CheckEdit()
        Me.CmbCompany = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_XL_PATH = New DevExpress.XtraEditors.ButtonEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.PBAR_CTRL = New DevExpress.XtraEditors.ProgressBarControl()
        Me.CmbLinkWith = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CheckDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_XL_PATH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbLinkWith.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CmbLinkWith)
        Me.LayoutControl1.Controls.Add(Me.CheckDelete)
        Me.LayoutControl1.Controls.Add(Me.CmbCompany)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.FLX)
        Me.LayoutControl1.Controls.Add(Me.TXT_XL_PATH)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1189, 541)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CheckDelete
        '
        Me.CheckDelete.EnterMoveNextControl = True
        Me.CheckDelete.Location = New System.Drawing.Point(327, 8)
        Me.CheckDelete.Name = "CheckDelete"
        Me.CheckDelete.Properties.Caption = "Delete before import"
        Me.CheckDelete.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle2
        Me.CheckDelete.Size = New System.Drawing.Size(153, 22)
        Me.CheckDelete.StyleController = Me.LayoutControl1
        Me.CheckDelete.TabIndex = 11
        '
        'CmbCompany
        '
        Me.CmbCompany.EnterMoveNextControl = True
        Me.CmbCompany.Location = New System.Drawing.Point(120, 8)
        Me.CmbCompany.Name = "CmbCompany"
        Me.CmbCompany.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbCompany.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbCompany.Size = New System.Drawing.Size(203, 24)
        Me.CmbCompany.StyleController = Me.LayoutControl1
        Me.CmbCompany.TabIndex = 10
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Location = New System.Drawing.Point(1104, 36)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(77, 24)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 9
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Location = New System.Drawing.Point(1060, 511)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(121, 22)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 9
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Location = New System.Drawing.Point(935, 511)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(121, 22)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 8
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'FLX
        '
        Me.FLX.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.FLX.Location = New System.Drawing.Point(8, 64)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 19
        Me.FLX.Size = New System.Drawing.Size(1173, 443)
        Me.FLX.TabIndex = 7
        '
        'TXT_XL_PATH
        '
        Me.TXT_XL_PATH.Location = New System.Drawing.Point(120, 36)
        Me.TXT_XL_PATH.Name = "TXT_XL_PATH"
        Me.TXT_XL_PATH.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TXT_XL_PATH.Properties.ReadOnly = True
        Me.TXT_XL_PATH.Size = New System.Drawing.Size(980, 24)
        Me.TXT_XL_PATH.StyleController = Me.LayoutControl1
        Me.TXT_XL_PATH.TabIndex = 5
        '
        'Root
        '
        Me.Root.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Root.AppearanceItemCaption.Options.UseFont = True
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.EmptySpaceItem2, Me.LayoutControlItem1, Me.LayoutControlItem3, Me.LayoutControlItem2, Me.LayoutControlItem11, Me.LayoutControlItem7, Me.EmptySpaceItem1})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(6, 6, 6, 6)
        Me.Root.Size = New System.Drawing.Size(1189, 541)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.FLX
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(1177, 447)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.BTN_SAVE
        Me.LayoutControlItem5.Location = New System.Drawing.Point(927, 503)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_CLOSE
        Me.LayoutControlItem6.Location = New System.Drawing.Point(1052, 503)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 503)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(927, 26)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TXT_XL_PATH
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(1096, 28)
        Me.LayoutControlItem2.Text = "Excel (*.xls) file:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(109, 17)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.BTN_LOAD
        Me.LayoutControlItem11.Location = New System.Drawing.Point(1096, 28)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(81, 28)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(81, 28)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(81, 28)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CmbCompany
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(319, 28)
        Me.LayoutControlItem1.Text = "Company:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(109, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CheckDelete
        Me.LayoutControlItem3.Location = New System.Drawing.Point(319, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(157, 28)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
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
        'PBAR_CTRL
        '
        Me.PBAR_CTRL.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR_CTRL.EditValue = 26
        Me.PBAR_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.PBAR_CTRL.Name = "PBAR_CTRL"
        Me.PBAR_CTRL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR_CTRL.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR_CTRL.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR_CTRL.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PBAR_CTRL.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR_CTRL.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR_CTRL.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR_CTRL.Properties.Step = 1
        Me.PBAR_CTRL.Size = New System.Drawing.Size(1189, 3)
        Me.PBAR_CTRL.TabIndex = 1
        '
        'CmbLinkWith
        '
        Me.CmbLinkWith.EnterMoveNextControl = True
        Me.CmbLinkWith.Location = New System.Drawing.Point(596, 8)
        Me.CmbLinkWith.Name = "CmbLinkWith"
        Me.CmbLinkWith.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbLinkWith.Properties.Items.AddRange(New Object() {"ID", "ACCODE", "ACCOUNT"})
        Me.CmbLinkWith.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbLinkWith.Size = New System.Drawing.Size(132, 24)
        Me.CmbLinkWith.StyleController = Me.LayoutControl1
        Me.CmbLinkWith.TabIndex = 11
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.CmbLinkWith
        Me.LayoutControlItem7.Location = New System.Drawing.Point(476, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(248, 28)
        Me.LayoutControlItem7.Text = "Link account with:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(109, 17)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(724, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(453, 28)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'XtraImpOpBalanceXL
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1189, 541)
        Me.Controls.Add(Me.PBAR_CTRL)
        Me.Controls.Add(Me.LayoutControl1)
        Me.IconOptions.Image = Global.GARRETRA.Data.My.Resources.Resources.garretra
        Me.KeyPreview = True
        Me.Name = "XtraImpOpBalance"
        Me.ShowInTaskbar = False
        Me.Text = "Import Opening Balance"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CheckDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_XL_PATH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbLinkWith.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents STYLE_CTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_XL_PATH As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents PBAR_CTRL As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CmbCompany As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckDelete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CmbLinkWith As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
End Class
