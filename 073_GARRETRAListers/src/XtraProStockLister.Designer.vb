<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class XtraProStockLister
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraProStockLister))
        Me.Lbl1 = New DevExpress.XtraEditors.LabelControl()
        Me.flxData = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BtnSelect = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.ChkSelectAll = New DevExpress.XtraEditors.CheckEdit()
        Me.LblProName = New DevExpress.XtraEditors.LabelControl()
        CType(Me.flxData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkSelectAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Lbl1
        '
        Me.Lbl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl1.Appearance.Options.UseFont = True
        Me.Lbl1.Location = New System.Drawing.Point(12, 12)
        Me.Lbl1.Name = "Lbl1"
        Me.Lbl1.Size = New System.Drawing.Size(51, 17)
        Me.Lbl1.TabIndex = 0
        Me.Lbl1.Text = "Product:"
        '
        'flxData
        '
        Me.flxData.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxData.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flxData.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxData.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxData.Location = New System.Drawing.Point(12, 35)
        Me.flxData.Name = "flxData"
        Me.flxData.Rows.DefaultSize = 19
        Me.flxData.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxData.Size = New System.Drawing.Size(882, 327)
        Me.flxData.TabIndex = 1
        '
        'BtnSelect
        '
        Me.BtnSelect.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSelect.Appearance.Options.UseFont = True
        Me.BtnSelect.Location = New System.Drawing.Point(646, 371)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnSelect.Size = New System.Drawing.Size(121, 29)
        Me.BtnSelect.TabIndex = 2
        Me.BtnSelect.Text = "Select [Ctrl+Enter]"
        '
        'BtnCancel
        '
        Me.BtnCancel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancel.Appearance.Options.UseFont = True
        Me.BtnCancel.Location = New System.Drawing.Point(773, 371)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnCancel.Size = New System.Drawing.Size(121, 29)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "Cancel [Esc]"
        '
        'ChkSelectAll
        '
        Me.ChkSelectAll.EnterMoveNextControl = True
        Me.ChkSelectAll.Location = New System.Drawing.Point(761, 10)
        Me.ChkSelectAll.Name = "ChkSelectAll"
        Me.ChkSelectAll.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelectAll.Properties.Appearance.Options.UseFont = True
        Me.ChkSelectAll.Properties.Caption = "Select all [Ctrl+A]"
        Me.ChkSelectAll.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.ChkSelectAll.Size = New System.Drawing.Size(133, 22)
        Me.ChkSelectAll.TabIndex = 4
        '
        'LblProName
        '
        Me.LblProName.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProName.Appearance.Options.UseFont = True
        Me.LblProName.Location = New System.Drawing.Point(69, 12)
        Me.LblProName.Name = "LblProName"
        Me.LblProName.Size = New System.Drawing.Size(8, 17)
        Me.LblProName.TabIndex = 0
        Me.LblProName.Text = "#"
        '
        'XtraProStockLister
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(906, 410)
        Me.Controls.Add(Me.ChkSelectAll)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSelect)
        Me.Controls.Add(Me.flxData)
        Me.Controls.Add(Me.LblProName)
        Me.Controls.Add(Me.Lbl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraProStockLister.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraProStockLister"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraProStockLister"
        CType(Me.flxData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkSelectAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Lbl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents flxData As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BtnSelect As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ChkSelectAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LblProName As DevExpress.XtraEditors.LabelControl
End Class
