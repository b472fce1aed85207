<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class XtraImpBarcdStkManual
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraImpBarcdStkManual))
        Me.flxData = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtBarcode = New DevExpress.XtraEditors.TextEdit()
        Me.txtTotalManual = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSearchBarcode = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtTotalAuto = New DevExpress.XtraEditors.TextEdit()
        CType(Me.flxData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalManual.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearchBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalAuto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flxData
        '
        Me.flxData.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flxData.Location = New System.Drawing.Point(12, 42)
        Me.flxData.Name = "flxData"
        Me.flxData.Rows.DefaultSize = 19
        Me.flxData.Size = New System.Drawing.Size(914, 330)
        Me.flxData.TabIndex = 5
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 15)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(82, 17)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Barcode [F2]: "
        '
        'txtBarcode
        '
        Me.txtBarcode.EditValue = "0"
        Me.txtBarcode.Location = New System.Drawing.Point(96, 12)
        Me.txtBarcode.Name = "txtBarcode"
        Me.txtBarcode.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBarcode.Properties.Appearance.Options.UseFont = True
        Me.txtBarcode.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBarcode.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtBarcode.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBarcode.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtBarcode.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBarcode.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtBarcode.Properties.Mask.EditMask = "f0"
        Me.txtBarcode.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtBarcode.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtBarcode.Size = New System.Drawing.Size(144, 24)
        Me.txtBarcode.TabIndex = 1
        '
        'txtTotalManual
        '
        Me.txtTotalManual.EditValue = "0.00"
        Me.txtTotalManual.EnterMoveNextControl = True
        Me.txtTotalManual.Location = New System.Drawing.Point(819, 12)
        Me.txtTotalManual.Name = "txtTotalManual"
        Me.txtTotalManual.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalManual.Properties.Appearance.Options.UseFont = True
        Me.txtTotalManual.Properties.Appearance.Options.UseTextOptions = True
        Me.txtTotalManual.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtTotalManual.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtTotalManual.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtTotalManual.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtTotalManual.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtTotalManual.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtTotalManual.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtTotalManual.Properties.Mask.EditMask = "f2"
        Me.txtTotalManual.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtTotalManual.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtTotalManual.Properties.ReadOnly = True
        Me.txtTotalManual.Size = New System.Drawing.Size(107, 24)
        Me.txtTotalManual.TabIndex = 4
        Me.txtTotalManual.TabStop = False
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(723, 15)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(90, 17)
        Me.LabelControl7.TabIndex = 11
        Me.LabelControl7.Text = "Total (Manual):"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(830, 380)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnClose.Size = New System.Drawing.Size(96, 25)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close [F9]"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(246, 15)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(122, 17)
        Me.LabelControl2.TabIndex = 13
        Me.LabelControl2.Text = "Search barcode [F3]:"
        '
        'txtSearchBarcode
        '
        Me.txtSearchBarcode.EditValue = "0"
        Me.txtSearchBarcode.Location = New System.Drawing.Point(374, 12)
        Me.txtSearchBarcode.Name = "txtSearchBarcode"
        Me.txtSearchBarcode.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchBarcode.Properties.Appearance.Options.UseFont = True
        Me.txtSearchBarcode.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtSearchBarcode.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtSearchBarcode.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtSearchBarcode.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtSearchBarcode.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtSearchBarcode.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtSearchBarcode.Properties.Mask.EditMask = "f0"
        Me.txtSearchBarcode.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtSearchBarcode.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtSearchBarcode.Size = New System.Drawing.Size(144, 24)
        Me.txtSearchBarcode.TabIndex = 2
        Me.txtSearchBarcode.TabStop = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(524, 15)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(75, 17)
        Me.LabelControl3.TabIndex = 14
        Me.LabelControl3.Text = "Total (Auto):"
        '
        'txtTotalAuto
        '
        Me.txtTotalAuto.EditValue = "0.00"
        Me.txtTotalAuto.EnterMoveNextControl = True
        Me.txtTotalAuto.Location = New System.Drawing.Point(605, 12)
        Me.txtTotalAuto.Name = "txtTotalAuto"
        Me.txtTotalAuto.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalAuto.Properties.Appearance.Options.UseFont = True
        Me.txtTotalAuto.Properties.Appearance.Options.UseTextOptions = True
        Me.txtTotalAuto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtTotalAuto.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtTotalAuto.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtTotalAuto.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtTotalAuto.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtTotalAuto.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtTotalAuto.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtTotalAuto.Properties.Mask.EditMask = "f2"
        Me.txtTotalAuto.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtTotalAuto.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtTotalAuto.Properties.ReadOnly = True
        Me.txtTotalAuto.Size = New System.Drawing.Size(107, 24)
        Me.txtTotalAuto.TabIndex = 3
        Me.txtTotalAuto.TabStop = False
        '
        'XtraImpBarcdStkManual
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(938, 414)
        Me.Controls.Add(Me.txtTotalAuto)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.txtSearchBarcode)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.flxData)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtTotalManual)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.txtBarcode)
        Me.Controls.Add(Me.LabelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraImpBarcdStkManual.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraImpBarcdStkManual"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraImpBarcdStkManual"
        CType(Me.flxData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalManual.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearchBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalAuto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents flxData As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBarcode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtTotalManual As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSearchBarcode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTotalAuto As DevExpress.XtraEditors.TextEdit
End Class
