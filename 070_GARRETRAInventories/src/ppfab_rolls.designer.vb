<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ppfab_rolls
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ppfab_rolls))
        Me.FlxRolls = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TxtProProduct = New DevExpress.XtraEditors.TextEdit()
        Me.BtnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.TxtTotalKG = New DevExpress.XtraEditors.TextEdit()
        Me.TxtTotalMtrs = New DevExpress.XtraEditors.TextEdit()
        Me.TxtConProduct = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.LblSelectAllRolls = New DevExpress.XtraEditors.LabelControl()
        CType(Me.FlxRolls, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtProProduct.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtTotalKG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtTotalMtrs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtConProduct.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FlxRolls
        '
        Me.FlxRolls.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FlxRolls.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FlxRolls.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FlxRolls.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.FlxRolls.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FlxRolls.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FlxRolls.Location = New System.Drawing.Point(12, 37)
        Me.FlxRolls.Name = "FlxRolls"
        Me.FlxRolls.Rows.DefaultSize = 19
        Me.FlxRolls.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FlxRolls.ShowCellLabels = True
        Me.FlxRolls.ShowCursor = True
        Me.FlxRolls.Size = New System.Drawing.Size(984, 317)
        Me.FlxRolls.TabIndex = 13
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(143, 17)
        Me.LabelControl1.TabIndex = 14
        Me.LabelControl1.Text = "Product for production:"
        '
        'TxtProProduct
        '
        Me.TxtProProduct.EnterMoveNextControl = True
        Me.TxtProProduct.Location = New System.Drawing.Point(161, 9)
        Me.TxtProProduct.Name = "TxtProProduct"
        Me.TxtProProduct.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProProduct.Properties.Appearance.Options.UseFont = True
        Me.TxtProProduct.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtProProduct.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtProProduct.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtProProduct.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtProProduct.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtProProduct.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtProProduct.Properties.ReadOnly = True
        Me.TxtProProduct.Size = New System.Drawing.Size(280, 24)
        Me.TxtProProduct.TabIndex = 15
        Me.TxtProProduct.TabStop = False
        '
        'BtnClose
        '
        Me.BtnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnClose.Appearance.Options.UseFont = True
        Me.BtnClose.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnClose.AppearanceDisabled.Options.UseFont = True
        Me.BtnClose.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnClose.AppearanceHovered.Options.UseFont = True
        Me.BtnClose.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnClose.AppearancePressed.Options.UseFont = True
        Me.BtnClose.Location = New System.Drawing.Point(870, 390)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnClose.Size = New System.Drawing.Size(126, 22)
        Me.BtnClose.TabIndex = 20
        Me.BtnClose.Text = "Close [F9]"
        '
        'TxtTotalKG
        '
        Me.TxtTotalKG.EditValue = "0.000"
        Me.TxtTotalKG.EnterMoveNextControl = True
        Me.TxtTotalKG.Location = New System.Drawing.Point(304, 359)
        Me.TxtTotalKG.Name = "TxtTotalKG"
        Me.TxtTotalKG.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalKG.Properties.Appearance.Options.UseFont = True
        Me.TxtTotalKG.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotalKG.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtTotalKG.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotalKG.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtTotalKG.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotalKG.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.Blue
        Me.TxtTotalKG.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtTotalKG.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TxtTotalKG.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.TxtTotalKG.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TxtTotalKG.Properties.Mask.EditMask = "f3"
        Me.TxtTotalKG.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TxtTotalKG.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtTotalKG.Properties.ReadOnly = True
        Me.TxtTotalKG.Size = New System.Drawing.Size(82, 24)
        Me.TxtTotalKG.TabIndex = 24
        Me.TxtTotalKG.TabStop = False
        '
        'TxtTotalMtrs
        '
        Me.TxtTotalMtrs.EditValue = "0.000"
        Me.TxtTotalMtrs.EnterMoveNextControl = True
        Me.TxtTotalMtrs.Location = New System.Drawing.Point(216, 359)
        Me.TxtTotalMtrs.Name = "TxtTotalMtrs"
        Me.TxtTotalMtrs.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalMtrs.Properties.Appearance.Options.UseFont = True
        Me.TxtTotalMtrs.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotalMtrs.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtTotalMtrs.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotalMtrs.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtTotalMtrs.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotalMtrs.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.Blue
        Me.TxtTotalMtrs.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtTotalMtrs.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TxtTotalMtrs.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.TxtTotalMtrs.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TxtTotalMtrs.Properties.Mask.EditMask = "f3"
        Me.TxtTotalMtrs.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TxtTotalMtrs.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtTotalMtrs.Properties.ReadOnly = True
        Me.TxtTotalMtrs.Size = New System.Drawing.Size(82, 24)
        Me.TxtTotalMtrs.TabIndex = 23
        Me.TxtTotalMtrs.TabStop = False
        '
        'TxtConProduct
        '
        Me.TxtConProduct.EnterMoveNextControl = True
        Me.TxtConProduct.Location = New System.Drawing.Point(613, 9)
        Me.TxtConProduct.Name = "TxtConProduct"
        Me.TxtConProduct.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConProduct.Properties.Appearance.Options.UseFont = True
        Me.TxtConProduct.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtConProduct.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtConProduct.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtConProduct.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtConProduct.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtConProduct.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtConProduct.Properties.ReadOnly = True
        Me.TxtConProduct.Size = New System.Drawing.Size(280, 24)
        Me.TxtConProduct.TabIndex = 24
        Me.TxtConProduct.TabStop = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(451, 12)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(156, 17)
        Me.LabelControl2.TabIndex = 23
        Me.LabelControl2.Text = "Product for consumption:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(12, 395)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(194, 15)
        Me.LabelControl3.TabIndex = 25
        Me.LabelControl3.Text = "PRESS SHIFT+DEL TO DELETE ROW"
        '
        'BtnSave
        '
        Me.BtnSave.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSave.Appearance.Options.UseFont = True
        Me.BtnSave.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnSave.AppearanceDisabled.Options.UseFont = True
        Me.BtnSave.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnSave.AppearanceHovered.Options.UseFont = True
        Me.BtnSave.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnSave.AppearancePressed.Options.UseFont = True
        Me.BtnSave.Location = New System.Drawing.Point(738, 390)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnSave.Size = New System.Drawing.Size(126, 22)
        Me.BtnSave.TabIndex = 26
        Me.BtnSave.Text = "Save [Ctrl+S]"
        '
        'LblSelectAllRolls
        '
        Me.LblSelectAllRolls.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LblSelectAllRolls.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LblSelectAllRolls.Appearance.Options.UseFont = True
        Me.LblSelectAllRolls.Appearance.Options.UseForeColor = True
        Me.LblSelectAllRolls.Location = New System.Drawing.Point(216, 395)
        Me.LblSelectAllRolls.Name = "LblSelectAllRolls"
        Me.LblSelectAllRolls.Size = New System.Drawing.Size(264, 15)
        Me.LblSelectAllRolls.TabIndex = 27
        Me.LblSelectAllRolls.Text = "PRESS CTRL+A TO SELECT/DESELECT ALL ROLLS"
        '
        'ppfab_rolls
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1008, 420)
        Me.Controls.Add(Me.LblSelectAllRolls)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.TxtTotalKG)
        Me.Controls.Add(Me.TxtTotalMtrs)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.TxtConProduct)
        Me.Controls.Add(Me.FlxRolls)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.TxtProProduct)
        Me.Controls.Add(Me.LabelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("ppfab_rolls.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ppfab_rolls"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ppfab_rolls"
        CType(Me.FlxRolls, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtProProduct.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtTotalKG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtTotalMtrs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtConProduct.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlxRolls As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtProProduct As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BtnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TxtTotalKG As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtTotalMtrs As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtConProduct As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LblSelectAllRolls As DevExpress.XtraEditors.LabelControl
End Class
