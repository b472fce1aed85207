<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class chkerrfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(chkerrfrm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.flxec = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_check = New System.Windows.Forms.Button()
        Me.pbar1 = New System.Windows.Forms.ProgressBar()
        Me.lbl_pro1 = New System.Windows.Forms.Label()
        Me.pbar2 = New System.Windows.Forms.ProgressBar()
        Me.lbl_pro2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rb2 = New System.Windows.Forms.RadioButton()
        Me.rb1 = New System.Windows.Forms.RadioButton()
        Me.btn_repair = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.flxec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.flxec)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(817, 333)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Check Data for errors"
        '
        'flxec
        '
        Me.flxec.AllowEditing = False
        Me.flxec.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flxec.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxec.ColumnInfo = "0,0,0,0,0,95,Columns:"
        Me.flxec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flxec.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flxec.Location = New System.Drawing.Point(3, 17)
        Me.flxec.Name = "flxec"
        Me.flxec.Rows.DefaultSize = 19
        Me.flxec.ShowCellLabels = True
        Me.flxec.ShowCursor = True
        Me.flxec.Size = New System.Drawing.Size(811, 313)
        Me.flxec.StyleInfo = resources.GetString("flxec.StyleInfo")
        Me.flxec.TabIndex = 2
        Me.flxec.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn_Close.Location = New System.Drawing.Point(739, 393)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(82, 28)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_check
        '
        Me.btn_check.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_check.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn_check.Location = New System.Drawing.Point(655, 393)
        Me.btn_check.Name = "btn_check"
        Me.btn_check.Size = New System.Drawing.Size(82, 28)
        Me.btn_check.TabIndex = 0
        Me.btn_check.Text = "&Check"
        Me.btn_check.UseVisualStyleBackColor = True
        '
        'pbar1
        '
        Me.pbar1.Location = New System.Drawing.Point(7, 406)
        Me.pbar1.Name = "pbar1"
        Me.pbar1.Size = New System.Drawing.Size(268, 15)
        Me.pbar1.TabIndex = 3
        '
        'lbl_pro1
        '
        Me.lbl_pro1.AutoSize = True
        Me.lbl_pro1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pro1.Location = New System.Drawing.Point(7, 391)
        Me.lbl_pro1.Name = "lbl_pro1"
        Me.lbl_pro1.Size = New System.Drawing.Size(44, 13)
        Me.lbl_pro1.TabIndex = 4
        Me.lbl_pro1.Text = "Label1"
        '
        'pbar2
        '
        Me.pbar2.Location = New System.Drawing.Point(281, 406)
        Me.pbar2.Name = "pbar2"
        Me.pbar2.Size = New System.Drawing.Size(268, 15)
        Me.pbar2.TabIndex = 5
        '
        'lbl_pro2
        '
        Me.lbl_pro2.AutoSize = True
        Me.lbl_pro2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pro2.Location = New System.Drawing.Point(278, 391)
        Me.lbl_pro2.Name = "lbl_pro2"
        Me.lbl_pro2.Size = New System.Drawing.Size(44, 13)
        Me.lbl_pro2.TabIndex = 6
        Me.lbl_pro2.Text = "Label2"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rb2)
        Me.GroupBox2.Controls.Add(Me.rb1)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(817, 50)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Methods"
        '
        'rb2
        '
        Me.rb2.AutoSize = True
        Me.rb2.Enabled = False
        Me.rb2.Location = New System.Drawing.Point(252, 20)
        Me.rb2.Name = "rb2"
        Me.rb2.Size = New System.Drawing.Size(246, 17)
        Me.rb2.TabIndex = 1
        Me.rb2.Text = "Check Credit Amount prefix in Account entries"
        Me.rb2.UseVisualStyleBackColor = True
        Me.rb2.Visible = False
        '
        'rb1
        '
        Me.rb1.AutoSize = True
        Me.rb1.Checked = True
        Me.rb1.Location = New System.Drawing.Point(8, 20)
        Me.rb1.Name = "rb1"
        Me.rb1.Size = New System.Drawing.Size(238, 17)
        Me.rb1.TabIndex = 0
        Me.rb1.TabStop = True
        Me.rb1.Text = "Check all menus entries with Account entries"
        Me.rb1.UseVisualStyleBackColor = True
        '
        'btn_repair
        '
        Me.btn_repair.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_repair.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn_repair.Location = New System.Drawing.Point(567, 393)
        Me.btn_repair.Name = "btn_repair"
        Me.btn_repair.Size = New System.Drawing.Size(82, 28)
        Me.btn_repair.TabIndex = 8
        Me.btn_repair.Text = "&Repair"
        Me.btn_repair.UseVisualStyleBackColor = True
        '
        'chkerrfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(825, 424)
        Me.Controls.Add(Me.btn_repair)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lbl_pro2)
        Me.Controls.Add(Me.pbar2)
        Me.Controls.Add(Me.lbl_pro1)
        Me.Controls.Add(Me.pbar1)
        Me.Controls.Add(Me.btn_check)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "chkerrfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "chkerrfrm"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.flxec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents flxec As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_check As System.Windows.Forms.Button
    Friend WithEvents pbar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_pro1 As System.Windows.Forms.Label
    Friend WithEvents pbar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_pro2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rb2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb1 As System.Windows.Forms.RadioButton
    Friend WithEvents btn_repair As System.Windows.Forms.Button
End Class
