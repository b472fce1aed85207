<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class restorefrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(restorefrm))
        Me.gp_main = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmb_dbs = New System.Windows.Forms.ComboBox()
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_file = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_msg = New System.Windows.Forms.Label()
        Me.lbl_app = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn_restore = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_main.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gp_main
        '
        Me.gp_main.Controls.Add(Me.cmb_dbs)
        Me.gp_main.Controls.Add(Me.btn_browse)
        Me.gp_main.Controls.Add(Me.Label2)
        Me.gp_main.Controls.Add(Me.Label1)
        Me.gp_main.Controls.Add(Me.txt_file)
        Me.gp_main.Location = New System.Drawing.Point(0, 83)
        Me.gp_main.Name = "gp_main"
        Me.gp_main.Size = New System.Drawing.Size(505, 83)
        Me.gp_main.TabIndex = 5
        Me.gp_main.Text = "Database"
        Me.gp_main.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'cmb_dbs
        '
        Me.cmb_dbs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_dbs.FormattingEnabled = True
        Me.cmb_dbs.Location = New System.Drawing.Point(89, 22)
        Me.cmb_dbs.Name = "cmb_dbs"
        Me.cmb_dbs.Size = New System.Drawing.Size(190, 22)
        Me.cmb_dbs.TabIndex = 1
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(462, 43)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(38, 28)
        Me.btn_browse.TabIndex = 0
        Me.btn_browse.Text = "..."
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(2, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 14)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Database:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(2, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Backed-up file:"
        '
        'txt_file
        '
        Me.txt_file.BackColor = System.Drawing.Color.White
        Me.txt_file.Location = New System.Drawing.Point(89, 47)
        Me.txt_file.Name = "txt_file"
        Me.txt_file.ReadOnly = True
        Me.txt_file.Size = New System.Drawing.Size(370, 22)
        Me.txt_file.TabIndex = 2
        Me.txt_file.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(71, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 18)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Security Hub"
        '
        'lbl_msg
        '
        Me.lbl_msg.AutoSize = True
        Me.lbl_msg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_msg.ForeColor = System.Drawing.Color.GhostWhite
        Me.lbl_msg.Location = New System.Drawing.Point(3, 63)
        Me.lbl_msg.Name = "lbl_msg"
        Me.lbl_msg.Size = New System.Drawing.Size(88, 14)
        Me.lbl_msg.TabIndex = 2
        Me.lbl_msg.Text = "Restore Data"
        '
        'lbl_app
        '
        Me.lbl_app.AutoSize = True
        Me.lbl_app.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_app.ForeColor = System.Drawing.Color.White
        Me.lbl_app.Location = New System.Drawing.Point(70, 8)
        Me.lbl_app.Name = "lbl_app"
        Me.lbl_app.Size = New System.Drawing.Size(58, 21)
        Me.lbl_app.TabIndex = 1
        Me.lbl_app.Text = "Label4"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.GARRETRA.Data.My.Resources.Resources.garretra
        Me.PictureBox1.Location = New System.Drawing.Point(3, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(65, 58)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.lbl_msg)
        Me.Panel1.Controls.Add(Me.lbl_app)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(505, 81)
        Me.Panel1.TabIndex = 8
        '
        'btn_restore
        '
        Me.btn_restore.Location = New System.Drawing.Point(286, 168)
        Me.btn_restore.Name = "btn_restore"
        Me.btn_restore.Size = New System.Drawing.Size(109, 28)
        Me.btn_restore.TabIndex = 6
        Me.btn_restore.Text = "&Restore [F8]"
        Me.btn_restore.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(396, 168)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(109, 28)
        Me.btn_cancel.TabIndex = 7
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'restorefrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(505, 199)
        Me.Controls.Add(Me.gp_main)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn_restore)
        Me.Controls.Add(Me.btn_cancel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "restorefrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "restorefrm"
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_main.ResumeLayout(False)
        Me.gp_main.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gp_main As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmb_dbs As System.Windows.Forms.ComboBox
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_file As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_msg As System.Windows.Forms.Label
    Friend WithEvents lbl_app As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_restore As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
End Class
