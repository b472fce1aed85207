<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraPostClear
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraPostClear))
        Me.FLX_ENTRY = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FLX_ENTRY
        '
        Me.FLX_ENTRY.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.FLX_ENTRY.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_ENTRY.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_ENTRY.ColumnInfo = "1,1,0,0,0,110,Columns:"
        Me.FLX_ENTRY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_ENTRY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ENTRY.Location = New System.Drawing.Point(4, 4)
        Me.FLX_ENTRY.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FLX_ENTRY.Name = "FLX_ENTRY"
        Me.FLX_ENTRY.Rows.Count = 1
        Me.FLX_ENTRY.Rows.DefaultSize = 22
        Me.FLX_ENTRY.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_ENTRY.ShowCellLabels = True
        Me.FLX_ENTRY.ShowCursor = True
        Me.FLX_ENTRY.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.FLX_ENTRY.Size = New System.Drawing.Size(882, 383)
        Me.FLX_ENTRY.StyleInfo = resources.GetString("FLX_ENTRY.StyleInfo")
        Me.FLX_ENTRY.TabIndex = 0
        Me.FLX_ENTRY.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.FLX_ENTRY)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 5)
        Me.PanelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(890, 391)
        Me.PanelControl1.TabIndex = 0
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(773, 400)
        Me.BTN_CLOSE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(120, 28)
        Me.BTN_CLOSE.TabIndex = 2
        Me.BTN_CLOSE.Text = "Cancel [Esc]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(647, 400)
        Me.BTN_SAVE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(120, 28)
        Me.BTN_SAVE.TabIndex = 1
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'xtraPostClear
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(897, 432)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraPostClear"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraPostClear"
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FLX_ENTRY As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
End Class
