<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroups
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGroups))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txt_search = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.flx_grps = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.btn_change = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.flx_grps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_search)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.flx_grps)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(512, 331)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Account Group"
        '
        'txt_search
        '
        Me.txt_search.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_search.Location = New System.Drawing.Point(73, 20)
        Me.txt_search.Name = "txt_search"
        Me.txt_search.Size = New System.Drawing.Size(434, 22)
        Me.txt_search.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 14)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Search:"
        '
        'flx_grps
        '
        Me.flx_grps.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flx_grps.AllowEditing = False
        Me.flx_grps.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flx_grps.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flx_grps.AutoSearchDelay = 2
        Me.flx_grps.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_grps.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_grps.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_grps.Location = New System.Drawing.Point(6, 47)
        Me.flx_grps.Name = "flx_grps"
        Me.flx_grps.Rows.DefaultSize = 19
        Me.flx_grps.ShowCellLabels = True
        Me.flx_grps.ShowCursor = True
        Me.flx_grps.Size = New System.Drawing.Size(501, 279)
        Me.flx_grps.StyleInfo = resources.GetString("flx_grps.StyleInfo")
        Me.flx_grps.TabIndex = 3
        Me.flx_grps.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btn_cancel
        '
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(395, 338)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(120, 30)
        Me.btn_cancel.TabIndex = 2
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_change
        '
        Me.btn_change.Location = New System.Drawing.Point(273, 338)
        Me.btn_change.Name = "btn_change"
        Me.btn_change.Size = New System.Drawing.Size(120, 30)
        Me.btn_change.TabIndex = 1
        Me.btn_change.Text = "C&hange [Ctrl+H]"
        Me.btn_change.UseVisualStyleBackColor = True
        '
        'frmGroups
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(520, 371)
        Me.Controls.Add(Me.btn_change)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGroups"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmGroups"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.flx_grps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_change As System.Windows.Forms.Button
    Friend WithEvents flx_grps As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_search As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
