<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraInwProcess
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraInwProcess))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.txtRemarks = New DevExpress.XtraEditors.TextEdit()
        Me.picProcess = New System.Windows.Forms.PictureBox()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.txtDate = New System.Windows.Forms.MaskedTextBox()
        Me.txtBill = New DevExpress.XtraEditors.TextEdit()
        Me.txtVhno = New DevExpress.XtraEditors.TextEdit()
        Me.txtPartyAc = New DevExpress.XtraEditors.TextEdit()
        Me.txtMenuAc = New DevExpress.XtraEditors.TextEdit()
        Me.rbOptions = New DevExpress.XtraEditors.RadioGroup()
        Me.cmbMenu = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbCompany = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.styleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBill.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVhno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPartyAc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMenuAc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMenu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.styleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.LabelControl1)
        Me.LayoutControl1.Controls.Add(Me.flx)
        Me.LayoutControl1.Controls.Add(Me.txtRemarks)
        Me.LayoutControl1.Controls.Add(Me.picProcess)
        Me.LayoutControl1.Controls.Add(Me.btnSave)
        Me.LayoutControl1.Controls.Add(Me.btnClose)
        Me.LayoutControl1.Controls.Add(Me.txtDate)
        Me.LayoutControl1.Controls.Add(Me.txtBill)
        Me.LayoutControl1.Controls.Add(Me.txtVhno)
        Me.LayoutControl1.Controls.Add(Me.txtPartyAc)
        Me.LayoutControl1.Controls.Add(Me.txtMenuAc)
        Me.LayoutControl1.Controls.Add(Me.rbOptions)
        Me.LayoutControl1.Controls.Add(Me.cmbMenu)
        Me.LayoutControl1.Controls.Add(Me.cmbCompany)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(328, 99, 250, 350)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(573, 404)
        Me.LayoutControl1.StyleController = Me.styleCtrl
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(7, 163)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(162, 13)
        Me.LabelControl1.StyleController = Me.LayoutControl1
        Me.LabelControl1.TabIndex = 15
        Me.LabelControl1.Text = "Ctrl+A to Select/Deselect All"
        '
        'flx
        '
        Me.flx.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flx.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.flx.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx.Location = New System.Drawing.Point(7, 180)
        Me.flx.Name = "flx"
        Me.flx.Rows.DefaultSize = 21
        Me.flx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx.ShowCellLabels = True
        Me.flx.ShowCursor = True
        Me.flx.Size = New System.Drawing.Size(559, 191)
        Me.flx.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.flx.TabIndex = 3
        Me.flx.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Silver
        '
        'txtRemarks
        '
        Me.txtRemarks.EditValue = ""
        Me.txtRemarks.EnterMoveNextControl = True
        Me.txtRemarks.Location = New System.Drawing.Point(97, 139)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(469, 20)
        Me.txtRemarks.StyleController = Me.LayoutControl1
        Me.txtRemarks.TabIndex = 9
        '
        'picProcess
        '
        Me.picProcess.Image = My.Resources.Resources.i_animated_loading_32_2
        Me.picProcess.Location = New System.Drawing.Point(450, 7)
        Me.picProcess.Name = "picProcess"
        Me.picProcess.Size = New System.Drawing.Size(116, 56)
        Me.picProcess.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picProcess.TabIndex = 14
        Me.picProcess.TabStop = False
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(287, 375)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(127, 22)
        Me.btnSave.StyleController = Me.LayoutControl1
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(418, 375)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(148, 22)
        Me.btnClose.StyleController = Me.LayoutControl1
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Close [F9]"
        '
        'txtDate
        '
        Me.txtDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtDate.Location = New System.Drawing.Point(458, 115)
        Me.txtDate.Mask = "00/00/0000"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(108, 20)
        Me.txtDate.TabIndex = 11
        Me.txtDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDate.ValidatingType = GetType(Date)
        '
        'txtBill
        '
        Me.txtBill.EnterMoveNextControl = True
        Me.txtBill.Location = New System.Drawing.Point(273, 115)
        Me.txtBill.Name = "txtBill"
        Me.txtBill.Properties.ReadOnly = True
        Me.txtBill.Size = New System.Drawing.Size(91, 20)
        Me.txtBill.StyleController = Me.LayoutControl1
        Me.txtBill.TabIndex = 10
        Me.txtBill.TabStop = False
        '
        'txtVhno
        '
        Me.txtVhno.EnterMoveNextControl = True
        Me.txtVhno.Location = New System.Drawing.Point(97, 115)
        Me.txtVhno.Name = "txtVhno"
        Me.txtVhno.Properties.ReadOnly = True
        Me.txtVhno.Size = New System.Drawing.Size(82, 20)
        Me.txtVhno.StyleController = Me.LayoutControl1
        Me.txtVhno.TabIndex = 9
        Me.txtVhno.TabStop = False
        '
        'txtPartyAc
        '
        Me.txtPartyAc.EnterMoveNextControl = True
        Me.txtPartyAc.Location = New System.Drawing.Point(379, 91)
        Me.txtPartyAc.Name = "txtPartyAc"
        Me.txtPartyAc.Size = New System.Drawing.Size(187, 20)
        Me.txtPartyAc.StyleController = Me.LayoutControl1
        Me.txtPartyAc.TabIndex = 8
        '
        'txtMenuAc
        '
        Me.txtMenuAc.EnterMoveNextControl = True
        Me.txtMenuAc.Location = New System.Drawing.Point(97, 91)
        Me.txtMenuAc.Name = "txtMenuAc"
        Me.txtMenuAc.Properties.ReadOnly = True
        Me.txtMenuAc.Size = New System.Drawing.Size(188, 20)
        Me.txtMenuAc.StyleController = Me.LayoutControl1
        Me.txtMenuAc.TabIndex = 7
        '
        'rbOptions
        '
        Me.rbOptions.EditValue = True
        Me.rbOptions.EnterMoveNextControl = True
        Me.rbOptions.Location = New System.Drawing.Point(7, 7)
        Me.rbOptions.Name = "rbOptions"
        Me.rbOptions.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbOptions.Properties.Appearance.Options.UseBackColor = True
        Me.rbOptions.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbOptions.Properties.Columns = 1
        Me.rbOptions.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Finished - Make Bill [Ctrl+1]"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Send for another process [Ctrl+2]"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Keep Hold [Ctrl+3]")})
        Me.rbOptions.Size = New System.Drawing.Size(275, 56)
        Me.rbOptions.StyleController = Me.LayoutControl1
        Me.rbOptions.TabIndex = 6
        '
        'cmbMenu
        '
        Me.cmbMenu.EnterMoveNextControl = True
        Me.cmbMenu.Location = New System.Drawing.Point(379, 67)
        Me.cmbMenu.Name = "cmbMenu"
        Me.cmbMenu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMenu.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbMenu.Size = New System.Drawing.Size(187, 20)
        Me.cmbMenu.StyleController = Me.LayoutControl1
        Me.cmbMenu.TabIndex = 5
        '
        'cmbCompany
        '
        Me.cmbCompany.EnterMoveNextControl = True
        Me.cmbCompany.Location = New System.Drawing.Point(97, 67)
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbCompany.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCompany.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCompany.Size = New System.Drawing.Size(188, 20)
        Me.cmbCompany.StyleController = Me.LayoutControl1
        Me.cmbCompany.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.EmptySpaceItem2, Me.LayoutControlItem4, Me.LayoutControlItem1, Me.LayoutControlItem11, Me.EmptySpaceItem1, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem2, Me.LayoutControlItem5, Me.LayoutControlItem14})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(573, 404)
        Me.LayoutControlGroup1.Text = "Root"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.rbOptions
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(0, 60)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(54, 60)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(279, 60)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.Text = "LayoutControlItem3"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextToControlDistance = 0
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.txtVhno
        Me.LayoutControlItem6.CustomizationFormText = "Voucher:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 108)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(176, 24)
        Me.LayoutControlItem6.Text = "Voucher:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(87, 14)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.txtBill
        Me.LayoutControlItem7.CustomizationFormText = "Bill/Challan No.:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(176, 108)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(185, 24)
        Me.LayoutControlItem7.Text = "Bill/Challan No.:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(87, 14)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.txtDate
        Me.LayoutControlItem8.CustomizationFormText = "Date:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(361, 108)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(202, 24)
        Me.LayoutControlItem8.Text = "Date:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(87, 14)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.btnClose
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(411, 368)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(152, 26)
        Me.LayoutControlItem9.Text = "LayoutControlItem9"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextToControlDistance = 0
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.btnSave
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(280, 368)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(131, 26)
        Me.LayoutControlItem10.Text = "LayoutControlItem10"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextToControlDistance = 0
        Me.LayoutControlItem10.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 368)
        Me.EmptySpaceItem2.MaxSize = New System.Drawing.Size(280, 0)
        Me.EmptySpaceItem2.MinSize = New System.Drawing.Size(280, 10)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(280, 26)
        Me.EmptySpaceItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.txtMenuAc
        Me.LayoutControlItem4.CustomizationFormText = "Menu Account:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(282, 24)
        Me.LayoutControlItem4.Text = "Menu Account:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(87, 14)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.cmbCompany
        Me.LayoutControlItem1.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem1.CustomizationFormText = "Company:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 60)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(282, 24)
        Me.LayoutControlItem1.Text = "Company:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(87, 14)
        Me.LayoutControlItem1.TrimClientAreaToControl = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.picProcess
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(443, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(120, 60)
        Me.LayoutControlItem11.Text = "LayoutControlItem11"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextToControlDistance = 0
        Me.LayoutControlItem11.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(279, 0)
        Me.EmptySpaceItem1.MaxSize = New System.Drawing.Size(164, 0)
        Me.EmptySpaceItem1.MinSize = New System.Drawing.Size(164, 10)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(164, 60)
        Me.EmptySpaceItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.txtRemarks
        Me.LayoutControlItem12.CustomizationFormText = "Remarks:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 132)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(563, 24)
        Me.LayoutControlItem12.Text = "Remarks:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(87, 14)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.flx
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 173)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(563, 0)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(563, 24)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(563, 195)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.Text = "LayoutControlItem13"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextToControlDistance = 0
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.cmbMenu
        Me.LayoutControlItem2.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem2.CustomizationFormText = "Menu:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(282, 60)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(281, 24)
        Me.LayoutControlItem2.Text = "Menu:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(87, 14)
        Me.LayoutControlItem2.TrimClientAreaToControl = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.txtPartyAc
        Me.LayoutControlItem5.CustomizationFormText = "Party:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(282, 84)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(281, 24)
        Me.LayoutControlItem5.Text = "Party:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(87, 14)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.LabelControl1
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 156)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(563, 17)
        Me.LayoutControlItem14.Text = "LayoutControlItem14"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextToControlDistance = 0
        Me.LayoutControlItem14.TextVisible = False
        '
        'styleCtrl
        '
        Me.styleCtrl.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.Appearance.Options.UseFont = True
        Me.styleCtrl.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceDisabled.Options.UseFont = True
        Me.styleCtrl.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceDropDown.Options.UseFont = True
        Me.styleCtrl.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceDropDownHeader.Options.UseFont = True
        Me.styleCtrl.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceFocused.Options.UseFont = True
        Me.styleCtrl.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceReadOnly.Options.UseFont = True
        '
        'xtraInwProcess
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(573, 404)
        Me.Controls.Add(Me.LayoutControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraInwProcess"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "xtraInwProcess"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBill.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVhno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPartyAc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMenuAc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMenu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.styleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cmbCompany As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents styleCtrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents cmbMenu As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents rbOptions As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMenuAc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtPartyAc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtVhno As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBill As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents picProcess As System.Windows.Forms.PictureBox
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents txtRemarks As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents flx As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
End Class
