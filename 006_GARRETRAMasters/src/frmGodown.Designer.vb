<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGodown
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGodown))
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_DELETE = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SEARCH = New DevExpress.XtraEditors.TextEdit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(4, 30)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.Size = New System.Drawing.Size(472, 301)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 0
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Silver
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(369, 336)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_CLOSE.TabIndex = 4
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(256, 336)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_SAVE.TabIndex = 3
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_DELETE
        '
        Me.BTN_DELETE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DELETE.Appearance.Options.UseFont = True
        Me.BTN_DELETE.Location = New System.Drawing.Point(143, 336)
        Me.BTN_DELETE.Name = "BTN_DELETE"
        Me.BTN_DELETE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_DELETE.TabIndex = 2
        Me.BTN_DELETE.TabStop = False
        Me.BTN_DELETE.Text = "Delete [Ctrl+Del]"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(4, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "Search [Ctrl+F] :"
        '
        'TXT_SEARCH
        '
        Me.TXT_SEARCH.Location = New System.Drawing.Point(109, 5)
        Me.TXT_SEARCH.Name = "TXT_SEARCH"
        Me.TXT_SEARCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SEARCH.Properties.Appearance.Options.UseFont = True
        Me.TXT_SEARCH.Size = New System.Drawing.Size(367, 22)
        Me.TXT_SEARCH.TabIndex = 6
        Me.TXT_SEARCH.TabStop = False
        '
        'frmGodown
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 367)
        Me.Controls.Add(Me.TXT_SEARCH)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.BTN_DELETE)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.FLX)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGodown"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmGodown"
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_DELETE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SEARCH As DevExpress.XtraEditors.TextEdit
End Class
