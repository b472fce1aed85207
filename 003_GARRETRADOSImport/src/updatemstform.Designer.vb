<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class updatemstform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(updatemstform))
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.txt_folder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_update = New System.Windows.Forms.Button()
        Me.lbl_msg = New System.Windows.Forms.Label()
        Me.pbar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(426, 2)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(27, 27)
        Me.btn_browse.TabIndex = 3
        Me.btn_browse.Text = "..."
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'txt_folder
        '
        Me.txt_folder.BackColor = System.Drawing.Color.White
        Me.txt_folder.Location = New System.Drawing.Point(93, 6)
        Me.txt_folder.Name = "txt_folder"
        Me.txt_folder.ReadOnly = True
        Me.txt_folder.Size = New System.Drawing.Size(328, 22)
        Me.txt_folder.TabIndex = 4
        Me.txt_folder.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "DBF file folder:"
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(352, 95)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(101, 28)
        Me.btn_close.TabIndex = 5
        Me.btn_close.Text = "&Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_update
        '
        Me.btn_update.Enabled = False
        Me.btn_update.Location = New System.Drawing.Point(248, 95)
        Me.btn_update.Name = "btn_update"
        Me.btn_update.Size = New System.Drawing.Size(101, 28)
        Me.btn_update.TabIndex = 6
        Me.btn_update.Text = "&Update"
        Me.btn_update.UseVisualStyleBackColor = True
        '
        'lbl_msg
        '
        Me.lbl_msg.AutoSize = True
        Me.lbl_msg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_msg.Location = New System.Drawing.Point(5, 43)
        Me.lbl_msg.Name = "lbl_msg"
        Me.lbl_msg.Size = New System.Drawing.Size(64, 13)
        Me.lbl_msg.TabIndex = 8
        Me.lbl_msg.Text = "Processes"
        '
        'pbar
        '
        Me.pbar.Location = New System.Drawing.Point(8, 59)
        Me.pbar.Name = "pbar"
        Me.pbar.Size = New System.Drawing.Size(445, 23)
        Me.pbar.TabIndex = 9
        Me.pbar.Text = "[Formatted]"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(8, 101)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(131, 18)
        Me.CheckBox1.TabIndex = 10
        Me.CheckBox1.Text = "Update City master"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'updatemstform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 128)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.pbar)
        Me.Controls.Add(Me.lbl_msg)
        Me.Controls.Add(Me.btn_update)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_browse)
        Me.Controls.Add(Me.txt_folder)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "updatemstform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "updatemaster"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents txt_folder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_update As System.Windows.Forms.Button
    Friend WithEvents lbl_msg As System.Windows.Forms.Label
    Friend WithEvents pbar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
