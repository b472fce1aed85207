<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraSaveConfirm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraSaveConfirm))
        Me.lbl_msg = New DevExpress.XtraEditors.LabelControl()
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_msg
        '
        Me.lbl_msg.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_msg.Appearance.Options.UseFont = True
        Me.lbl_msg.Location = New System.Drawing.Point(12, 3)
        Me.lbl_msg.Name = "lbl_msg"
        Me.lbl_msg.Size = New System.Drawing.Size(97, 17)
        Me.lbl_msg.TabIndex = 0
        Me.lbl_msg.Text = "Duplicate GSTIN"
        '
        'flx
        '
        Me.flx.ColumnInfo = "10,1,0,0,0,120,Columns:"
        Me.flx.Location = New System.Drawing.Point(12, 26)
        Me.flx.Name = "flx"
        Me.flx.Rows.DefaultSize = 24
        Me.flx.Size = New System.Drawing.Size(620, 186)
        Me.flx.TabIndex = 1
        '
        'XtraSaveConfirm
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(644, 271)
        Me.Controls.Add(Me.flx)
        Me.Controls.Add(Me.lbl_msg)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraSaveConfirm.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraSaveConfirm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraSaveConfirm"
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_msg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents flx As C1.Win.C1FlexGrid.C1FlexGrid
End Class
