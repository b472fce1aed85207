<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraDesignInward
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraDesignInward))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TxtVoucher = New DevExpress.XtraEditors.SpinEdit()
        Me.TxtDate = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.CmbProduct = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.FlxEntry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.TxtTotal = New DevExpress.XtraEditors.TextEdit()
        Me.BtnDelete = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TxtVoucher.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbProduct.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlxEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtTotal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(107, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Voucher Number:"
        '
        'TxtVoucher
        '
        Me.TxtVoucher.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TxtVoucher.EnterMoveNextControl = True
        Me.TxtVoucher.Location = New System.Drawing.Point(135, 9)
        Me.TxtVoucher.Name = "TxtVoucher"
        Me.TxtVoucher.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtVoucher.Properties.Appearance.Options.UseFont = True
        Me.TxtVoucher.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TxtVoucher.Properties.IsFloatValue = False
        Me.TxtVoucher.Properties.Mask.EditMask = "f0"
        Me.TxtVoucher.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtVoucher.Properties.MaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TxtVoucher.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TxtVoucher.Properties.SpinStyle = DevExpress.XtraEditors.Controls.SpinStyles.None
        Me.TxtVoucher.Size = New System.Drawing.Size(156, 24)
        Me.TxtVoucher.TabIndex = 2
        Me.TxtVoucher.TabStop = False
        '
        'TxtDate
        '
        Me.TxtDate.EditValue = New Date(2020, 7, 17, 1, 30, 25, 0)
        Me.TxtDate.EnterMoveNextControl = True
        Me.TxtDate.Location = New System.Drawing.Point(388, 9)
        Me.TxtDate.Name = "TxtDate"
        Me.TxtDate.Properties.AllowMouseWheel = False
        Me.TxtDate.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtDate.Properties.Appearance.Options.UseFont = True
        Me.TxtDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TxtDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TxtDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TxtDate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtDate.Properties.TodayDate = New Date(2020, 7, 17, 1, 51, 5, 0)
        Me.TxtDate.Size = New System.Drawing.Size(114, 24)
        Me.TxtDate.TabIndex = 3
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(353, 12)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(31, 17)
        Me.LabelControl2.TabIndex = 4
        Me.LabelControl2.Text = "Date:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(12, 42)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(117, 17)
        Me.LabelControl3.TabIndex = 5
        Me.LabelControl3.Text = "Product/Catalogue:"
        '
        'CmbProduct
        '
        Me.CmbProduct.EnterMoveNextControl = True
        Me.CmbProduct.Location = New System.Drawing.Point(135, 39)
        Me.CmbProduct.Name = "CmbProduct"
        Me.CmbProduct.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbProduct.Properties.Appearance.Options.UseFont = True
        Me.CmbProduct.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbProduct.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CmbProduct.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbProduct.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CmbProduct.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbProduct.Properties.AppearanceFocused.Options.UseFont = True
        Me.CmbProduct.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbProduct.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CmbProduct.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbProduct.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CmbProduct.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbProduct.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CmbProduct.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbProduct.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CmbProduct.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbProduct.Properties.ImmediatePopup = True
        Me.CmbProduct.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbProduct.Size = New System.Drawing.Size(367, 24)
        Me.CmbProduct.TabIndex = 6
        '
        'FlxEntry
        '
        Me.FlxEntry.ColumnInfo = "10,1,0,0,0,120,Columns:"
        Me.FlxEntry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FlxEntry.Location = New System.Drawing.Point(12, 69)
        Me.FlxEntry.Name = "FlxEntry"
        Me.FlxEntry.Rows.DefaultSize = 24
        Me.FlxEntry.Size = New System.Drawing.Size(490, 356)
        Me.FlxEntry.TabIndex = 7
        '
        'BtnSave
        '
        Me.BtnSave.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnSave.Appearance.Options.UseFont = True
        Me.BtnSave.Location = New System.Drawing.Point(272, 464)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnSave.Size = New System.Drawing.Size(112, 28)
        Me.BtnSave.TabIndex = 8
        Me.BtnSave.Text = "Save [Ctrl+S]"
        '
        'BtnClose
        '
        Me.BtnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnClose.Appearance.Options.UseFont = True
        Me.BtnClose.Location = New System.Drawing.Point(390, 464)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnClose.Size = New System.Drawing.Size(112, 28)
        Me.BtnClose.TabIndex = 9
        Me.BtnClose.Text = "Close [F9]"
        '
        'TxtTotal
        '
        Me.TxtTotal.EditValue = "0"
        Me.TxtTotal.EnterMoveNextControl = True
        Me.TxtTotal.Location = New System.Drawing.Point(402, 431)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotal.Properties.Appearance.Options.UseFont = True
        Me.TxtTotal.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotal.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtTotal.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotal.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtTotal.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotal.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtTotal.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.TxtTotal.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TxtTotal.Properties.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(100, 24)
        Me.TxtTotal.TabIndex = 10
        Me.TxtTotal.TabStop = False
        '
        'BtnDelete
        '
        Me.BtnDelete.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnDelete.Appearance.Options.UseFont = True
        Me.BtnDelete.Location = New System.Drawing.Point(154, 464)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnDelete.Size = New System.Drawing.Size(112, 28)
        Me.BtnDelete.TabIndex = 11
        Me.BtnDelete.TabStop = False
        Me.BtnDelete.Text = "Delete [Ctrl+Del]"
        '
        'XtraDesignInward
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(514, 502)
        Me.Controls.Add(Me.BtnDelete)
        Me.Controls.Add(Me.TxtTotal)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.FlxEntry)
        Me.Controls.Add(Me.CmbProduct)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.TxtDate)
        Me.Controls.Add(Me.TxtVoucher)
        Me.Controls.Add(Me.LabelControl1)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraDesignInward.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraDesignInward"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraDesignInward"
        CType(Me.TxtVoucher.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbProduct.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlxEntry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtTotal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtVoucher As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents TxtDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CmbProduct As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents FlxEntry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TxtTotal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BtnDelete As DevExpress.XtraEditors.SimpleButton
End Class
