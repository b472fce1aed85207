<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraPostRegister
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraPostRegister))
    Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
    Me.FLX_SUMM = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.BTN_DELETE_ALL = New DevExpress.XtraEditors.SimpleButton()
    Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
    Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
    Me.FLX_ENTRY = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.TXT_DT = New C1.Win.C1Input.C1DateEdit()
    Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.STYL_CTRL = New DevExpress.XtraEditors.StyleController()
    Me.TXT_CHQ_DT = New System.Windows.Forms.MaskedTextBox()
    CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutControl1.SuspendLayout()
    CType(Me.FLX_SUMM, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.TXT_DT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.STYL_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LayoutControl1
    '
    Me.LayoutControl1.Controls.Add(Me.FLX_SUMM)
    Me.LayoutControl1.Controls.Add(Me.BTN_DELETE_ALL)
    Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
    Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
    Me.LayoutControl1.Controls.Add(Me.FLX_ENTRY)
    Me.LayoutControl1.Controls.Add(Me.TXT_DT)
    Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControl1.Name = "LayoutControl1"
    Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(668, 176, 250, 350)
    Me.LayoutControl1.Root = Me.LayoutControlGroup1
    Me.LayoutControl1.Size = New System.Drawing.Size(895, 375)
    Me.LayoutControl1.StyleController = Me.STYL_CTRL
    Me.LayoutControl1.TabIndex = 0
    Me.LayoutControl1.Text = "LayoutControl1"
    '
    'FLX_SUMM
    '
    Me.FLX_SUMM.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
    Me.FLX_SUMM.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
    Me.FLX_SUMM.ColumnInfo = "5,1,0,0,0,110,Columns:"
    Me.FLX_SUMM.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
    Me.FLX_SUMM.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
    Me.FLX_SUMM.Location = New System.Drawing.Point(6, 227)
    Me.FLX_SUMM.Name = "FLX_SUMM"
    Me.FLX_SUMM.Rows.Count = 1
    Me.FLX_SUMM.Rows.DefaultSize = 22
    Me.FLX_SUMM.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
    Me.FLX_SUMM.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
    Me.FLX_SUMM.ShowCellLabels = True
    Me.FLX_SUMM.ShowCursor = True
    Me.FLX_SUMM.ShowErrors = True
    Me.FLX_SUMM.Size = New System.Drawing.Size(428, 142)
    Me.FLX_SUMM.StyleInfo = resources.GetString("FLX_SUMM.StyleInfo")
    Me.FLX_SUMM.TabIndex = 9
    Me.FLX_SUMM.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
    '
    'BTN_DELETE_ALL
    '
    Me.BTN_DELETE_ALL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BTN_DELETE_ALL.Appearance.Options.UseFont = True
    Me.BTN_DELETE_ALL.Location = New System.Drawing.Point(750, 319)
    Me.BTN_DELETE_ALL.Name = "BTN_DELETE_ALL"
    Me.BTN_DELETE_ALL.Size = New System.Drawing.Size(139, 23)
    Me.BTN_DELETE_ALL.StyleController = Me.LayoutControl1
    Me.BTN_DELETE_ALL.TabIndex = 11
    Me.BTN_DELETE_ALL.TabStop = False
    Me.BTN_DELETE_ALL.Text = "Delete All [Ctrl+Del]"
    '
    'BTN_SAVE
    '
    Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BTN_SAVE.Appearance.Options.UseFont = True
    Me.BTN_SAVE.Location = New System.Drawing.Point(750, 292)
    Me.BTN_SAVE.Name = "BTN_SAVE"
    Me.BTN_SAVE.Size = New System.Drawing.Size(139, 23)
    Me.BTN_SAVE.StyleController = Me.LayoutControl1
    Me.BTN_SAVE.TabIndex = 10
    Me.BTN_SAVE.Text = "Save [Ctrl+S]"
    '
    'BTN_CLOSE
    '
    Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BTN_CLOSE.Appearance.Options.UseFont = True
    Me.BTN_CLOSE.Location = New System.Drawing.Point(750, 346)
    Me.BTN_CLOSE.Name = "BTN_CLOSE"
    Me.BTN_CLOSE.Size = New System.Drawing.Size(139, 23)
    Me.BTN_CLOSE.StyleController = Me.LayoutControl1
    Me.BTN_CLOSE.TabIndex = 9
    Me.BTN_CLOSE.Text = "Close [F9]"
    '
    'FLX_ENTRY
    '
    Me.FLX_ENTRY.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
    Me.FLX_ENTRY.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
    Me.FLX_ENTRY.ColumnInfo = "5,1,0,0,0,110,Columns:"
    Me.FLX_ENTRY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
    Me.FLX_ENTRY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
    Me.FLX_ENTRY.Location = New System.Drawing.Point(6, 30)
    Me.FLX_ENTRY.Name = "FLX_ENTRY"
    Me.FLX_ENTRY.Rows.Count = 1
    Me.FLX_ENTRY.Rows.DefaultSize = 22
    Me.FLX_ENTRY.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
    Me.FLX_ENTRY.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
    Me.FLX_ENTRY.ShowCellLabels = True
    Me.FLX_ENTRY.ShowCursor = True
    Me.FLX_ENTRY.ShowErrors = True
    Me.FLX_ENTRY.Size = New System.Drawing.Size(883, 193)
    Me.FLX_ENTRY.StyleInfo = resources.GetString("FLX_ENTRY.StyleInfo")
    Me.FLX_ENTRY.TabIndex = 8
    Me.FLX_ENTRY.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
    '
    'TXT_DT
    '
    Me.TXT_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_DT.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TXT_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
    Me.TXT_DT.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
    Me.TXT_DT.DropDownFormAlign = C1.Win.C1Input.DropDownFormAlignmentEnum.Right
    Me.TXT_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
    Me.TXT_DT.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
    Me.TXT_DT.Location = New System.Drawing.Point(73, 6)
    Me.TXT_DT.MaxLength = 10
    Me.TXT_DT.Name = "TXT_DT"
    Me.TXT_DT.Size = New System.Drawing.Size(144, 21)
    Me.TXT_DT.TabIndex = 6
    Me.TXT_DT.Tag = Nothing
    Me.TXT_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
    '
    'LayoutControlGroup1
    '
    Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
    Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.LayoutControlGroup1.GroupBordersVisible = False
    Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.EmptySpaceItem1, Me.LayoutControlItem7, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem3, Me.EmptySpaceItem2, Me.EmptySpaceItem3})
    Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControlGroup1.Name = "Root"
    Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
    Me.LayoutControlGroup1.Size = New System.Drawing.Size(895, 375)
    Me.LayoutControlGroup1.Text = "Root"
    Me.LayoutControlGroup1.TextVisible = False
    '
    'LayoutControlItem1
    '
    Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
    Me.LayoutControlItem1.Control = Me.TXT_DT
    Me.LayoutControlItem1.CustomizationFormText = "Entry Date:"
    Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControlItem1.Name = "LayoutControlItem1"
    Me.LayoutControlItem1.Size = New System.Drawing.Size(215, 24)
    Me.LayoutControlItem1.Text = "Entry Date:"
    Me.LayoutControlItem1.TextSize = New System.Drawing.Size(64, 16)
    '
    'LayoutControlItem2
    '
    Me.LayoutControlItem2.Control = Me.FLX_ENTRY
    Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
    Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 24)
    Me.LayoutControlItem2.Name = "LayoutControlItem2"
    Me.LayoutControlItem2.Size = New System.Drawing.Size(887, 197)
    Me.LayoutControlItem2.Text = "LayoutControlItem2"
    Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem2.TextToControlDistance = 0
    Me.LayoutControlItem2.TextVisible = False
    '
    'EmptySpaceItem1
    '
    Me.EmptySpaceItem1.AllowHotTrack = False
    Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
    Me.EmptySpaceItem1.Location = New System.Drawing.Point(215, 0)
    Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
    Me.EmptySpaceItem1.Size = New System.Drawing.Size(672, 24)
    Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
    Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
    '
    'LayoutControlItem7
    '
    Me.LayoutControlItem7.Control = Me.FLX_SUMM
    Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
    Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 221)
    Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(432, 146)
    Me.LayoutControlItem7.MinSize = New System.Drawing.Size(432, 146)
    Me.LayoutControlItem7.Name = "LayoutControlItem7"
    Me.LayoutControlItem7.Size = New System.Drawing.Size(432, 146)
    Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.LayoutControlItem7.Text = "LayoutControlItem7"
    Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem7.TextToControlDistance = 0
    Me.LayoutControlItem7.TextVisible = False
    '
    'LayoutControlItem4
    '
    Me.LayoutControlItem4.Control = Me.BTN_SAVE
    Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
    Me.LayoutControlItem4.Location = New System.Drawing.Point(744, 286)
    Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(143, 27)
    Me.LayoutControlItem4.MinSize = New System.Drawing.Size(143, 27)
    Me.LayoutControlItem4.Name = "LayoutControlItem4"
    Me.LayoutControlItem4.Size = New System.Drawing.Size(143, 27)
    Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.LayoutControlItem4.Text = "LayoutControlItem4"
    Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem4.TextToControlDistance = 0
    Me.LayoutControlItem4.TextVisible = False
    '
    'LayoutControlItem5
    '
    Me.LayoutControlItem5.Control = Me.BTN_DELETE_ALL
    Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
    Me.LayoutControlItem5.Location = New System.Drawing.Point(744, 313)
    Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(143, 27)
    Me.LayoutControlItem5.MinSize = New System.Drawing.Size(143, 27)
    Me.LayoutControlItem5.Name = "LayoutControlItem5"
    Me.LayoutControlItem5.Size = New System.Drawing.Size(143, 27)
    Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.LayoutControlItem5.Text = "LayoutControlItem5"
    Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem5.TextToControlDistance = 0
    Me.LayoutControlItem5.TextVisible = False
    '
    'LayoutControlItem3
    '
    Me.LayoutControlItem3.Control = Me.BTN_CLOSE
    Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
    Me.LayoutControlItem3.Location = New System.Drawing.Point(744, 340)
    Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(143, 27)
    Me.LayoutControlItem3.MinSize = New System.Drawing.Size(143, 27)
    Me.LayoutControlItem3.Name = "LayoutControlItem3"
    Me.LayoutControlItem3.Size = New System.Drawing.Size(143, 27)
    Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.LayoutControlItem3.Text = "LayoutControlItem3"
    Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem3.TextToControlDistance = 0
    Me.LayoutControlItem3.TextVisible = False
    '
    'EmptySpaceItem2
    '
    Me.EmptySpaceItem2.AllowHotTrack = False
    Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
    Me.EmptySpaceItem2.Location = New System.Drawing.Point(744, 221)
    Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
    Me.EmptySpaceItem2.Size = New System.Drawing.Size(143, 65)
    Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
    Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
    '
    'EmptySpaceItem3
    '
    Me.EmptySpaceItem3.AllowHotTrack = False
    Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
    Me.EmptySpaceItem3.Location = New System.Drawing.Point(432, 221)
    Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
    Me.EmptySpaceItem3.Size = New System.Drawing.Size(312, 146)
    Me.EmptySpaceItem3.Text = "EmptySpaceItem3"
    Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
    '
    'STYL_CTRL
    '
    Me.STYL_CTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.STYL_CTRL.Appearance.Options.UseFont = True
    Me.STYL_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
    Me.STYL_CTRL.AppearanceDisabled.Options.UseFont = True
    Me.STYL_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
    Me.STYL_CTRL.AppearanceDropDown.Options.UseFont = True
    Me.STYL_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!)
    Me.STYL_CTRL.AppearanceDropDownHeader.Options.UseFont = True
    Me.STYL_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
    Me.STYL_CTRL.AppearanceFocused.Options.UseFont = True
    Me.STYL_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
    Me.STYL_CTRL.AppearanceReadOnly.Options.UseFont = True
    '
    'TXT_CHQ_DT
    '
    Me.TXT_CHQ_DT.Culture = New System.Globalization.CultureInfo("")
    Me.TXT_CHQ_DT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TXT_CHQ_DT.ForeColor = System.Drawing.Color.Black
    Me.TXT_CHQ_DT.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
    Me.TXT_CHQ_DT.Location = New System.Drawing.Point(397, 176)
    Me.TXT_CHQ_DT.Mask = "00/00/0000"
    Me.TXT_CHQ_DT.Name = "TXT_CHQ_DT"
    Me.TXT_CHQ_DT.Size = New System.Drawing.Size(100, 23)
    Me.TXT_CHQ_DT.TabIndex = 2
    Me.TXT_CHQ_DT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.TXT_CHQ_DT.ValidatingType = GetType(Date)
    Me.TXT_CHQ_DT.Visible = False
    '
    'xtraPostRegister
    '
    Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Appearance.Options.UseFont = True
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(895, 375)
    Me.Controls.Add(Me.TXT_CHQ_DT)
    Me.Controls.Add(Me.LayoutControl1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "xtraPostRegister"
    Me.ShowInTaskbar = False
    Me.Text = "xtraLRRegister"
    CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutControl1.ResumeLayout(False)
    CType(Me.FLX_SUMM, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.TXT_DT, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.STYL_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents STYL_CTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents TXT_DT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_ENTRY As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_DELETE_ALL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_SUMM As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Public WithEvents TXT_CHQ_DT As System.Windows.Forms.MaskedTextBox
End Class
