<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrioritySet
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrioritySet))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.flxPriority = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_SetPr = New System.Windows.Forms.Button()
        Me.hlpProvdr = New System.Windows.Forms.HelpProvider()
        Me.cntxt_Grd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl_Process = New System.Windows.Forms.Panel()
        Me.lbl_ProText = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.flxPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntxt_Grd.SuspendLayout()
        Me.pnl_Process.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.flxPriority)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(438, 179)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Priority"
        '
        'flxPriority
        '
        Me.flxPriority.AllowEditing = False
        Me.flxPriority.BackColor = System.Drawing.Color.White
        Me.flxPriority.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxPriority.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flxPriority.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flxPriority.ForeColor = System.Drawing.Color.Black
        Me.hlpProvdr.SetHelpNavigator(Me.flxPriority, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.flxPriority, "Press F5 to Refresh")
        Me.flxPriority.Location = New System.Drawing.Point(3, 17)
        Me.flxPriority.Name = "flxPriority"
        Me.flxPriority.Rows.DefaultSize = 18
        Me.hlpProvdr.SetShowHelp(Me.flxPriority, True)
        Me.flxPriority.Size = New System.Drawing.Size(432, 159)
        Me.flxPriority.StyleInfo = resources.GetString("flxPriority.StyleInfo")
        Me.flxPriority.TabIndex = 0
        Me.flxPriority.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'btn_Close
        '
        Me.btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Close.Location = New System.Drawing.Point(361, 188)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(82, 28)
        Me.btn_Close.TabIndex = 2
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_SetPr
        '
        Me.btn_SetPr.Location = New System.Drawing.Point(273, 188)
        Me.btn_SetPr.Name = "btn_SetPr"
        Me.btn_SetPr.Size = New System.Drawing.Size(82, 28)
        Me.btn_SetPr.TabIndex = 1
        Me.btn_SetPr.Text = "&Set Priority"
        Me.btn_SetPr.UseVisualStyleBackColor = True
        '
        'cntxt_Grd
        '
        Me.cntxt_Grd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem})
        Me.cntxt_Grd.Name = "cntxt_Grd"
        Me.cntxt_Grd.Size = New System.Drawing.Size(124, 26)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.RefreshToolStripMenuItem.Text = "&Refresh"
        '
        'pnl_Process
        '
        Me.pnl_Process.Controls.Add(Me.lbl_ProText)
        Me.pnl_Process.Controls.Add(Me.PictureBox1)
        Me.pnl_Process.Location = New System.Drawing.Point(5, 184)
        Me.pnl_Process.Name = "pnl_Process"
        Me.pnl_Process.Size = New System.Drawing.Size(214, 34)
        Me.pnl_Process.TabIndex = 4
        '
        'lbl_ProText
        '
        Me.lbl_ProText.AutoSize = True
        Me.lbl_ProText.Location = New System.Drawing.Point(39, 12)
        Me.lbl_ProText.Name = "lbl_ProText"
        Me.lbl_ProText.Size = New System.Drawing.Size(38, 13)
        Me.lbl_ProText.TabIndex = 1
        Me.lbl_ProText.Text = "Label8"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.i_animated_loading_32_2
        Me.PictureBox1.Location = New System.Drawing.Point(2, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'PrioritySet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Close
        Me.ClientSize = New System.Drawing.Size(447, 221)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pnl_Process)
        Me.Controls.Add(Me.btn_SetPr)
        Me.Controls.Add(Me.btn_Close)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrioritySet"
        Me.hlpProvdr.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PrioritySet"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.flxPriority, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntxt_Grd.ResumeLayout(False)
        Me.pnl_Process.ResumeLayout(False)
        Me.pnl_Process.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents flxPriority As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_SetPr As System.Windows.Forms.Button
    Friend WithEvents hlpProvdr As System.Windows.Forms.HelpProvider
    Friend WithEvents cntxt_Grd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl_Process As System.Windows.Forms.Panel
    Friend WithEvents lbl_ProText As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
