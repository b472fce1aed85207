<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class printddialogfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(printddialogfrm))
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.SEDIT_COPIES = New DevExpress.XtraEditors.SpinEdit()
        Me.SPIN_TAKA_COLMS = New DevExpress.XtraEditors.SpinEdit()
        Me.rbPrntOptns = New DevExpress.XtraEditors.RadioGroup()
        Me.cmbLayout = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnPreview = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrint = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcioptions = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAY_CTRL_TAKA_COLUMN = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.SEDIT_COPIES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPIN_TAKA_COLMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbPrntOptns.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLayout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcioptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAY_CTRL_TAKA_COLUMN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "Printer-256x256.png")
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.Location = New System.Drawing.Point(319, 184)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnCancel.Size = New System.Drawing.Size(105, 22)
        Me.btnCancel.StyleController = Me.LayoutControl1
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel [Esc]"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.SEDIT_COPIES)
        Me.LayoutControl1.Controls.Add(Me.SPIN_TAKA_COLMS)
        Me.LayoutControl1.Controls.Add(Me.rbPrntOptns)
        Me.LayoutControl1.Controls.Add(Me.cmbLayout)
        Me.LayoutControl1.Controls.Add(Me.btnPreview)
        Me.LayoutControl1.Controls.Add(Me.btnPrint)
        Me.LayoutControl1.Controls.Add(Me.btnCancel)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(476, 235, 639, 503))
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(428, 210)
        Me.LayoutControl1.TabIndex = 4
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'SEDIT_COPIES
        '
        Me.SEDIT_COPIES.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SEDIT_COPIES.EnterMoveNextControl = True
        Me.SEDIT_COPIES.Location = New System.Drawing.Point(96, 156)
        Me.SEDIT_COPIES.Name = "SEDIT_COPIES"
        Me.SEDIT_COPIES.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SEDIT_COPIES.Properties.Appearance.Options.UseFont = True
        Me.SEDIT_COPIES.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SEDIT_COPIES.Properties.AppearanceDisabled.Options.UseFont = True
        Me.SEDIT_COPIES.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SEDIT_COPIES.Properties.AppearanceFocused.Options.UseFont = True
        Me.SEDIT_COPIES.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SEDIT_COPIES.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.SEDIT_COPIES.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.SEDIT_COPIES.Properties.Mask.EditMask = "n0"
        Me.SEDIT_COPIES.Properties.MaxValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SEDIT_COPIES.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SEDIT_COPIES.Properties.NullText = "0"
        Me.SEDIT_COPIES.Properties.SpinStyle = DevExpress.XtraEditors.Controls.SpinStyles.Vertical
        Me.SEDIT_COPIES.Size = New System.Drawing.Size(89, 24)
        Me.SEDIT_COPIES.StyleController = Me.LayoutControl1
        Me.SEDIT_COPIES.TabIndex = 3
        Me.SEDIT_COPIES.TabStop = False
        '
        'SPIN_TAKA_COLMS
        '
        Me.SPIN_TAKA_COLMS.EditValue = New Decimal(New Integer() {4, 0, 0, 0})
        Me.SPIN_TAKA_COLMS.EnterMoveNextControl = True
        Me.SPIN_TAKA_COLMS.Location = New System.Drawing.Point(96, 100)
        Me.SPIN_TAKA_COLMS.Name = "SPIN_TAKA_COLMS"
        Me.SPIN_TAKA_COLMS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SPIN_TAKA_COLMS.Properties.Appearance.Options.UseFont = True
        Me.SPIN_TAKA_COLMS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SPIN_TAKA_COLMS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.SPIN_TAKA_COLMS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SPIN_TAKA_COLMS.Properties.AppearanceFocused.Options.UseFont = True
        Me.SPIN_TAKA_COLMS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SPIN_TAKA_COLMS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.SPIN_TAKA_COLMS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.SPIN_TAKA_COLMS.Properties.Mask.EditMask = "n0"
        Me.SPIN_TAKA_COLMS.Properties.MaxValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SPIN_TAKA_COLMS.Properties.NullText = "0"
        Me.SPIN_TAKA_COLMS.Properties.SpinStyle = DevExpress.XtraEditors.Controls.SpinStyles.Vertical
        Me.SPIN_TAKA_COLMS.Size = New System.Drawing.Size(89, 24)
        Me.SPIN_TAKA_COLMS.StyleController = Me.LayoutControl1
        Me.SPIN_TAKA_COLMS.TabIndex = 1
        Me.SPIN_TAKA_COLMS.TabStop = False
        '
        'rbPrntOptns
        '
        Me.rbPrntOptns.EditValue = True
        Me.rbPrntOptns.EnterMoveNextControl = True
        Me.rbPrntOptns.Location = New System.Drawing.Point(4, 4)
        Me.rbPrntOptns.Name = "rbPrntOptns"
        Me.rbPrntOptns.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbPrntOptns.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPrntOptns.Properties.Appearance.Options.UseBackColor = True
        Me.rbPrntOptns.Properties.Appearance.Options.UseFont = True
        Me.rbPrntOptns.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.rbPrntOptns.Properties.AppearanceDisabled.Options.UseFont = True
        Me.rbPrntOptns.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.rbPrntOptns.Properties.AppearanceFocused.Options.UseFont = True
        Me.rbPrntOptns.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.rbPrntOptns.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.rbPrntOptns.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.rbPrntOptns.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Bank Slip/RBI Adapter [Ctrl+1]"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Voucher [Ctrl+2]"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Cheque", "Cheque Print [Ctrl+3]")})
        Me.rbPrntOptns.Size = New System.Drawing.Size(420, 92)
        Me.rbPrntOptns.StyleController = Me.LayoutControl1
        Me.rbPrntOptns.TabIndex = 0
        '
        'cmbLayout
        '
        Me.cmbLayout.Location = New System.Drawing.Point(96, 128)
        Me.cmbLayout.Name = "cmbLayout"
        Me.cmbLayout.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbLayout.Properties.Appearance.Options.UseFont = True
        Me.cmbLayout.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbLayout.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbLayout.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbLayout.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbLayout.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbLayout.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbLayout.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbLayout.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbLayout.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbLayout.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbLayout.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbLayout.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbLayout.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbLayout.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbLayout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbLayout.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbLayout.Properties.UseCtrlScroll = True
        Me.cmbLayout.Size = New System.Drawing.Size(328, 24)
        Me.cmbLayout.StyleController = Me.LayoutControl1
        Me.cmbLayout.TabIndex = 2
        '
        'btnPreview
        '
        Me.btnPreview.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnPreview.Appearance.Options.UseFont = True
        Me.btnPreview.Location = New System.Drawing.Point(97, 184)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnPreview.Size = New System.Drawing.Size(110, 22)
        Me.btnPreview.StyleController = Me.LayoutControl1
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "Preview [V]"
        '
        'btnPrint
        '
        Me.btnPrint.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnPrint.Appearance.Options.UseFont = True
        Me.btnPrint.Location = New System.Drawing.Point(211, 184)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnPrint.Size = New System.Drawing.Size(104, 22)
        Me.btnPrint.StyleController = Me.LayoutControl1
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "Print [P]"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "Root"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem6, Me.EmptySpaceItem2, Me.lcioptions, Me.LayoutControlItem7, Me.LAY_CTRL_TAKA_COLUMN, Me.LayoutControlItem1, Me.EmptySpaceItem1, Me.EmptySpaceItem4})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(428, 210)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.btnPrint
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(207, 180)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(108, 26)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.btnCancel
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(315, 180)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(109, 26)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.btnPreview
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(93, 180)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(114, 26)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 180)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(93, 26)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'lcioptions
        '
        Me.lcioptions.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lcioptions.AppearanceItemCaption.Options.UseFont = True
        Me.lcioptions.Control = Me.rbPrntOptns
        Me.lcioptions.CustomizationFormText = "lcioptions"
        Me.lcioptions.Location = New System.Drawing.Point(0, 0)
        Me.lcioptions.Name = "lcioptions"
        Me.lcioptions.Size = New System.Drawing.Size(424, 96)
        Me.lcioptions.TextSize = New System.Drawing.Size(0, 0)
        Me.lcioptions.TextVisible = False
        '
        'LAY_CTRL_TAKA_COLUMN
        '
        Me.LAY_CTRL_TAKA_COLUMN.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LAY_CTRL_TAKA_COLUMN.AppearanceItemCaption.Options.UseFont = True
        Me.LAY_CTRL_TAKA_COLUMN.Control = Me.SPIN_TAKA_COLMS
        Me.LAY_CTRL_TAKA_COLUMN.CustomizationFormText = "Taka Columns:"
        Me.LAY_CTRL_TAKA_COLUMN.Location = New System.Drawing.Point(0, 96)
        Me.LAY_CTRL_TAKA_COLUMN.Name = "LAY_CTRL_TAKA_COLUMN"
        Me.LAY_CTRL_TAKA_COLUMN.Size = New System.Drawing.Size(185, 28)
        Me.LAY_CTRL_TAKA_COLUMN.Text = "Taka Columns:"
        Me.LAY_CTRL_TAKA_COLUMN.TextSize = New System.Drawing.Size(89, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.cmbLayout
        Me.LayoutControlItem7.CustomizationFormText = "Report Layout:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 124)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(424, 28)
        Me.LayoutControlItem7.Text = "Report Layout:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(89, 17)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.SEDIT_COPIES
        Me.LayoutControlItem1.CustomizationFormText = "Copies:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 152)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(185, 28)
        Me.LayoutControlItem1.Text = "Copies:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(89, 17)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(185, 96)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(239, 28)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(185, 152)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(239, 28)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'printddialogfrm
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(428, 210)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("printddialogfrm.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "printddialogfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.SEDIT_COPIES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SPIN_TAKA_COLMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbPrntOptns.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLayout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcioptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAY_CTRL_TAKA_COLUMN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgList As ImageList
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents cmbLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents rbPrntOptns As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lcioptions As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SPIN_TAKA_COLMS As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LAY_CTRL_TAKA_COLUMN As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SEDIT_COPIES As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
End Class
