<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraSubItems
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraSubItems))
        Me.FlxGrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.FlxGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FlxGrid
        '
        Me.FlxGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FlxGrid.ColumnInfo = "10,1,0,0,0,120,Columns:"
        Me.FlxGrid.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlxGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FlxGrid.Location = New System.Drawing.Point(12, 6)
        Me.FlxGrid.Name = "FlxGrid"
        Me.FlxGrid.Rows.DefaultSize = 24
        Me.FlxGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FlxGrid.Size = New System.Drawing.Size(237, 331)
        Me.FlxGrid.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(167, 343)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnSave.Size = New System.Drawing.Size(82, 24)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "&OK"
        '
        'XtraSubItems
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(261, 374)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.FlxGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraSubItems.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraSubItems"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraSubItems"
        CType(Me.FlxGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlxGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
End Class
