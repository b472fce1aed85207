Partial Class xtrastckentry
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtrastckentry))
        Me.flxEntry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.CHK_UBAR = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_MTRWISE = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_SRATE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PUR_RATE = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_TOT_AMT = New System.Windows.Forms.Label()
        Me.LBL_TOT_QTY = New System.Windows.Forms.Label()
        Me.lblPRate = New System.Windows.Forms.Label()
        Me.lblPcs = New System.Windows.Forms.Label()
        Me.dtEdit = New DevExpress.XtraEditors.DateEdit()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbMode = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.pBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layProgress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.flxEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CHK_UBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MTRWISE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SRATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PUR_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flxEntry
        '
        Me.flxEntry.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxEntry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flxEntry.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.flxEntry.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxEntry.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.flxEntry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxEntry.Location = New System.Drawing.Point(6, 56)
        Me.flxEntry.Name = "flxEntry"
        Me.flxEntry.Rows.Count = 1
        Me.flxEntry.Rows.DefaultSize = 25
        Me.flxEntry.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ShowScrollTips
        Me.flxEntry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flxEntry.ShowCellLabels = True
        Me.flxEntry.ShowCursor = True
        Me.flxEntry.Size = New System.Drawing.Size(1091, 357)
        Me.flxEntry.StyleInfo = resources.GetString("flxEntry.StyleInfo")
        Me.flxEntry.TabIndex = 1
        Me.flxEntry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CHK_UBAR)
        Me.LayoutControl1.Controls.Add(Me.CHK_MTRWISE)
        Me.LayoutControl1.Controls.Add(Me.TXT_SRATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_PUR_RATE)
        Me.LayoutControl1.Controls.Add(Me.LBL_TOT_AMT)
        Me.LayoutControl1.Controls.Add(Me.LBL_TOT_QTY)
        Me.LayoutControl1.Controls.Add(Me.lblPRate)
        Me.LayoutControl1.Controls.Add(Me.lblPcs)
        Me.LayoutControl1.Controls.Add(Me.dtEdit)
        Me.LayoutControl1.Controls.Add(Me.btnDelete)
        Me.LayoutControl1.Controls.Add(Me.cmbMode)
        Me.LayoutControl1.Controls.Add(Me.pBar)
        Me.LayoutControl1.Controls.Add(Me.btnSave)
        Me.LayoutControl1.Controls.Add(Me.btnClose)
        Me.LayoutControl1.Controls.Add(Me.flxEntry)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(464, 305, 250, 350)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1103, 486)
        Me.LayoutControl1.TabIndex = 2
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CHK_UBAR
        '
        Me.CHK_UBAR.Location = New System.Drawing.Point(759, 32)
        Me.CHK_UBAR.Name = "CHK_UBAR"
        Me.CHK_UBAR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_UBAR.Properties.Appearance.Options.UseFont = True
        Me.CHK_UBAR.Properties.Caption = "Check On UBAR"
        Me.CHK_UBAR.Size = New System.Drawing.Size(338, 20)
        Me.CHK_UBAR.StyleController = Me.LayoutControl1
        Me.CHK_UBAR.TabIndex = 18
        '
        'CHK_MTRWISE
        '
        Me.CHK_MTRWISE.Location = New System.Drawing.Point(419, 6)
        Me.CHK_MTRWISE.Name = "CHK_MTRWISE"
        Me.CHK_MTRWISE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_MTRWISE.Properties.Appearance.ForeColor = System.Drawing.Color.Red
        Me.CHK_MTRWISE.Properties.Appearance.Options.UseFont = True
        Me.CHK_MTRWISE.Properties.Appearance.Options.UseForeColor = True
        Me.CHK_MTRWISE.Properties.Caption = "Meter Stock"
        Me.CHK_MTRWISE.Size = New System.Drawing.Size(145, 22)
        Me.CHK_MTRWISE.StyleController = Me.LayoutControl1
        Me.CHK_MTRWISE.TabIndex = 17
        '
        'TXT_SRATE
        '
        Me.TXT_SRATE.EditValue = "0.00"
        Me.TXT_SRATE.EnterMoveNextControl = True
        Me.TXT_SRATE.Location = New System.Drawing.Point(644, 417)
        Me.TXT_SRATE.Name = "TXT_SRATE"
        Me.TXT_SRATE.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_SRATE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SRATE.Properties.Appearance.ForeColor = System.Drawing.Color.Red
        Me.TXT_SRATE.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_SRATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_SRATE.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_SRATE.Properties.ReadOnly = True
        Me.TXT_SRATE.Size = New System.Drawing.Size(453, 36)
        Me.TXT_SRATE.StyleController = Me.LayoutControl1
        Me.TXT_SRATE.TabIndex = 16
        '
        'TXT_PUR_RATE
        '
        Me.TXT_PUR_RATE.EditValue = "0.00"
        Me.TXT_PUR_RATE.EnterMoveNextControl = True
        Me.TXT_PUR_RATE.Location = New System.Drawing.Point(97, 417)
        Me.TXT_PUR_RATE.Name = "TXT_PUR_RATE"
        Me.TXT_PUR_RATE.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TXT_PUR_RATE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PUR_RATE.Properties.Appearance.ForeColor = System.Drawing.Color.Red
        Me.TXT_PUR_RATE.Properties.Appearance.Options.UseBackColor = True
        Me.TXT_PUR_RATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_PUR_RATE.Properties.Appearance.Options.UseForeColor = True
        Me.TXT_PUR_RATE.Properties.ReadOnly = True
        Me.TXT_PUR_RATE.Size = New System.Drawing.Size(452, 36)
        Me.TXT_PUR_RATE.StyleController = Me.LayoutControl1
        Me.TXT_PUR_RATE.TabIndex = 15
        '
        'LBL_TOT_AMT
        '
        Me.LBL_TOT_AMT.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TOT_AMT.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_TOT_AMT.Location = New System.Drawing.Point(487, 32)
        Me.LBL_TOT_AMT.Name = "LBL_TOT_AMT"
        Me.LBL_TOT_AMT.Size = New System.Drawing.Size(268, 20)
        Me.LBL_TOT_AMT.TabIndex = 14
        Me.LBL_TOT_AMT.Text = "0.00"
        Me.LBL_TOT_AMT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_TOT_QTY
        '
        Me.LBL_TOT_QTY.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TOT_QTY.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_TOT_QTY.Location = New System.Drawing.Point(68, 32)
        Me.LBL_TOT_QTY.Name = "LBL_TOT_QTY"
        Me.LBL_TOT_QTY.Size = New System.Drawing.Size(345, 20)
        Me.LBL_TOT_QTY.TabIndex = 13
        Me.LBL_TOT_QTY.Text = "0.00"
        Me.LBL_TOT_QTY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPRate
        '
        Me.lblPRate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPRate.Location = New System.Drawing.Point(364, 457)
        Me.lblPRate.Name = "lblPRate"
        Me.lblPRate.Size = New System.Drawing.Size(365, 23)
        Me.lblPRate.TabIndex = 13
        Me.lblPRate.Text = "0.00"
        Me.lblPRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPcs
        '
        Me.lblPcs.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPcs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPcs.Location = New System.Drawing.Point(97, 457)
        Me.lblPcs.Name = "lblPcs"
        Me.lblPcs.Size = New System.Drawing.Size(172, 23)
        Me.lblPcs.TabIndex = 12
        Me.lblPcs.Text = "0.00"
        Me.lblPcs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtEdit
        '
        Me.dtEdit.EditValue = New Date(2012, 11, 6, 16, 26, 45, 301)
        Me.dtEdit.EnterMoveNextControl = True
        Me.dtEdit.Location = New System.Drawing.Point(75, 6)
        Me.dtEdit.Name = "dtEdit"
        Me.dtEdit.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEdit.Properties.Appearance.Options.UseFont = True
        Me.dtEdit.Properties.AppearanceCalendar.DayCellHighlighted.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEdit.Properties.AppearanceCalendar.DayCellHighlighted.Options.UseFont = True
        Me.dtEdit.Properties.AppearanceCalendar.Header.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEdit.Properties.AppearanceCalendar.Header.Options.UseFont = True
        Me.dtEdit.Properties.AppearanceCalendar.HeaderHighlighted.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEdit.Properties.AppearanceCalendar.HeaderHighlighted.Options.UseFont = True
        Me.dtEdit.Properties.AppearanceCalendar.WeekNumber.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEdit.Properties.AppearanceCalendar.WeekNumber.Options.UseFont = True
        Me.dtEdit.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEdit.Properties.AppearanceDropDown.Options.UseFont = True
        Me.dtEdit.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEdit.Properties.AppearanceFocused.Options.UseFont = True
        Me.dtEdit.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEdit.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.dtEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtEdit.Properties.NullDate = New Date(2012, 11, 6, 16, 28, 30, 783)
        Me.dtEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.dtEdit.Size = New System.Drawing.Size(146, 22)
        Me.dtEdit.StyleController = Me.LayoutControl1
        Me.dtEdit.TabIndex = 11
        '
        'btnDelete
        '
        Me.btnDelete.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Appearance.Options.UseFont = True
        Me.btnDelete.Location = New System.Drawing.Point(733, 457)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(121, 23)
        Me.btnDelete.StyleController = Me.LayoutControl1
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "Delete All [Ctrl+D]"
        '
        'cmbMode
        '
        Me.cmbMode.EnterMoveNextControl = True
        Me.cmbMode.Location = New System.Drawing.Point(299, 6)
        Me.cmbMode.Name = "cmbMode"
        Me.cmbMode.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMode.Properties.Appearance.Options.UseFont = True
        Me.cmbMode.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMode.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbMode.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMode.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbMode.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMode.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbMode.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMode.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbMode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMode.Properties.Items.AddRange(New Object() {"STOCK FROM DBF", "MANUAL", "TRANSFER (BARCODE)"})
        Me.cmbMode.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbMode.Size = New System.Drawing.Size(116, 22)
        Me.cmbMode.StyleController = Me.LayoutControl1
        Me.cmbMode.TabIndex = 8
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(568, 8)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(529, 18)
        Me.pBar.StyleController = Me.LayoutControl1
        Me.pBar.TabIndex = 7
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(858, 457)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(117, 23)
        Me.btnSave.StyleController = Me.LayoutControl1
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(979, 457)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(118, 23)
        Me.btnClose.StyleController = Me.LayoutControl1
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close [F9]"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.layProgress, Me.LayoutControlItem6, Me.LayoutControlItem4, Me.LayoutControlItem7, Me.LayoutControlItem5, Me.LayoutControlItem8, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItem14})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1103, 486)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.flxEntry
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 50)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(1095, 361)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.btnClose
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(973, 451)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(122, 27)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(122, 27)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(122, 27)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.btnSave
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(852, 451)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(121, 27)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'layProgress
        '
        Me.layProgress.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.layProgress.AppearanceItemCaption.Options.UseFont = True
        Me.layProgress.Control = Me.pBar
        Me.layProgress.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.layProgress.CustomizationFormText = "LayoutControlItem5"
        Me.layProgress.Location = New System.Drawing.Point(562, 0)
        Me.layProgress.Name = "layProgress"
        Me.layProgress.Size = New System.Drawing.Size(533, 26)
        Me.layProgress.Text = "Saving Data. Please wait.."
        Me.layProgress.TextSize = New System.Drawing.Size(0, 0)
        Me.layProgress.TextVisible = False
        Me.layProgress.TrimClientAreaToControl = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.cmbMode
        Me.LayoutControlItem6.CustomizationFormText = "Entry Mode:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(219, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(194, 26)
        Me.LayoutControlItem6.Text = "Entry Mode:"
        Me.LayoutControlItem6.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(69, 16)
        Me.LayoutControlItem6.TextToControlDistance = 5
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.btnDelete
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(727, 451)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(125, 27)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.dtEdit
        Me.LayoutControlItem7.CustomizationFormText = "Entry Date:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(219, 26)
        Me.LayoutControlItem7.Text = "Entry Date:"
        Me.LayoutControlItem7.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(64, 16)
        Me.LayoutControlItem7.TextToControlDistance = 5
        Me.LayoutControlItem7.TrimClientAreaToControl = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.lblPcs
        Me.LayoutControlItem5.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem5.CustomizationFormText = "Quantit:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 451)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(267, 27)
        Me.LayoutControlItem5.Text = "Quantity:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(88, 16)
        Me.LayoutControlItem5.TrimClientAreaToControl = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.lblPRate
        Me.LayoutControlItem8.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem8.CustomizationFormText = "Amount:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(267, 451)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(460, 27)
        Me.LayoutControlItem8.Text = "Amount:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(88, 16)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.TXT_PUR_RATE
        Me.LayoutControlItem11.CustomizationFormText = "PUR. RATE:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 411)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(547, 40)
        Me.LayoutControlItem11.Text = "PUR. RATE:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(88, 19)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.TXT_SRATE
        Me.LayoutControlItem12.CustomizationFormText = "SALE RATE:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(547, 411)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(548, 40)
        Me.LayoutControlItem12.Text = "SALE RATE:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(88, 19)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.CHK_MTRWISE
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(413, 0)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(149, 26)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.LBL_TOT_QTY
        Me.LayoutControlItem9.CustomizationFormText = "Total Qty:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(176, 24)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(411, 24)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.Text = "Total Qty:"
        Me.LayoutControlItem9.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(57, 16)
        Me.LayoutControlItem9.TextToControlDistance = 5
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.LBL_TOT_AMT
        Me.LayoutControlItem10.CustomizationFormText = "Total Amt.:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(411, 26)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(342, 24)
        Me.LayoutControlItem10.Text = "Total Amt.:"
        Me.LayoutControlItem10.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(65, 16)
        Me.LayoutControlItem10.TextToControlDistance = 5
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.CHK_UBAR
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(753, 26)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(342, 24)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'xtrastckentry
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1103, 486)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtrastckentry.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtrastckentry"
        Me.ShowInTaskbar = False
        Me.Text = "stckentry"
        CType(Me.flxEntry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CHK_UBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MTRWISE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SRATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PUR_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layProgress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
