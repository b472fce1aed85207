<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mrgacfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mrgacfrm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkbx_del_aft = New System.Windows.Forms.CheckBox
        Me.txt_dest_code = New System.Windows.Forms.TextBox
        Me.txt_dest = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_source_code = New System.Windows.Forms.TextBox
        Me.txt_source = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.btn_merge_AC = New System.Windows.Forms.Button
        Me.pbr = New System.Windows.Forms.ProgressBar
        Me.lbl_msg = New System.Windows.Forms.Label
        Me.TC = New System.Windows.Forms.TabControl
        Me.tp_ma = New System.Windows.Forms.TabPage
        Me.GroupBox1.SuspendLayout()
        Me.TC.SuspendLayout()
        Me.tp_ma.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkbx_del_aft)
        Me.GroupBox1.Controls.Add(Me.txt_dest_code)
        Me.GroupBox1.Controls.Add(Me.txt_dest)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txt_source_code)
        Me.GroupBox1.Controls.Add(Me.txt_source)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(612, 108)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Merge two accounts"
        '
        'chkbx_del_aft
        '
        Me.chkbx_del_aft.AutoSize = True
        Me.chkbx_del_aft.Location = New System.Drawing.Point(134, 79)
        Me.chkbx_del_aft.Name = "chkbx_del_aft"
        Me.chkbx_del_aft.Size = New System.Drawing.Size(223, 18)
        Me.chkbx_del_aft.TabIndex = 3
        Me.chkbx_del_aft.Text = "Delete Source Account after merge"
        Me.chkbx_del_aft.UseVisualStyleBackColor = True
        '
        'txt_dest_code
        '
        Me.txt_dest_code.BackColor = System.Drawing.Color.White
        Me.txt_dest_code.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dest_code.ForeColor = System.Drawing.Color.Blue
        Me.txt_dest_code.Location = New System.Drawing.Point(491, 50)
        Me.txt_dest_code.Name = "txt_dest_code"
        Me.txt_dest_code.ReadOnly = True
        Me.txt_dest_code.Size = New System.Drawing.Size(111, 21)
        Me.txt_dest_code.TabIndex = 5
        Me.txt_dest_code.TabStop = False
        '
        'txt_dest
        '
        Me.txt_dest.Location = New System.Drawing.Point(134, 50)
        Me.txt_dest.Name = "txt_dest"
        Me.txt_dest.Size = New System.Drawing.Size(354, 22)
        Me.txt_dest.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Target Account:"
        '
        'txt_source_code
        '
        Me.txt_source_code.BackColor = System.Drawing.Color.White
        Me.txt_source_code.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_source_code.ForeColor = System.Drawing.Color.Red
        Me.txt_source_code.Location = New System.Drawing.Point(491, 24)
        Me.txt_source_code.Name = "txt_source_code"
        Me.txt_source_code.ReadOnly = True
        Me.txt_source_code.Size = New System.Drawing.Size(111, 21)
        Me.txt_source_code.TabIndex = 2
        Me.txt_source_code.TabStop = False
        '
        'txt_source
        '
        Me.txt_source.Location = New System.Drawing.Point(134, 24)
        Me.txt_source.Name = "txt_source"
        Me.txt_source.Size = New System.Drawing.Size(354, 22)
        Me.txt_source.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Source Account:"
        '
        'btn_cancel
        '
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(506, 192)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(121, 30)
        Me.btn_cancel.TabIndex = 5
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_merge_AC
        '
        Me.btn_merge_AC.Location = New System.Drawing.Point(483, 117)
        Me.btn_merge_AC.Name = "btn_merge_AC"
        Me.btn_merge_AC.Size = New System.Drawing.Size(121, 30)
        Me.btn_merge_AC.TabIndex = 4
        Me.btn_merge_AC.Text = "&Merge [Ctrl+M]"
        Me.btn_merge_AC.UseVisualStyleBackColor = True
        '
        'pbr
        '
        Me.pbr.Location = New System.Drawing.Point(3, 205)
        Me.pbr.Name = "pbr"
        Me.pbr.Size = New System.Drawing.Size(358, 14)
        Me.pbr.TabIndex = 3
        '
        'lbl_msg
        '
        Me.lbl_msg.AutoSize = True
        Me.lbl_msg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_msg.Location = New System.Drawing.Point(0, 187)
        Me.lbl_msg.Name = "lbl_msg"
        Me.lbl_msg.Size = New System.Drawing.Size(44, 13)
        Me.lbl_msg.TabIndex = 4
        Me.lbl_msg.Text = "Label3"
        '
        'TC
        '
        Me.TC.Controls.Add(Me.tp_ma)
        Me.TC.Location = New System.Drawing.Point(2, 2)
        Me.TC.Name = "TC"
        Me.TC.SelectedIndex = 0
        Me.TC.Size = New System.Drawing.Size(629, 183)
        Me.TC.TabIndex = 0
        '
        'tp_ma
        '
        Me.tp_ma.Controls.Add(Me.GroupBox1)
        Me.tp_ma.Controls.Add(Me.btn_merge_AC)
        Me.tp_ma.Location = New System.Drawing.Point(4, 23)
        Me.tp_ma.Name = "tp_ma"
        Me.tp_ma.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_ma.Size = New System.Drawing.Size(621, 156)
        Me.tp_ma.TabIndex = 0
        Me.tp_ma.Text = "Account Merge"
        Me.tp_ma.ToolTipText = "Merge two accounts"
        Me.tp_ma.UseVisualStyleBackColor = True
        '
        'mrgacfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(633, 224)
        Me.Controls.Add(Me.TC)
        Me.Controls.Add(Me.lbl_msg)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.pbr)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mrgacfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "mrgacfrm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TC.ResumeLayout(False)
        Me.tp_ma.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_source_code As System.Windows.Forms.TextBox
    Friend WithEvents txt_source As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_dest_code As System.Windows.Forms.TextBox
    Friend WithEvents txt_dest As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkbx_del_aft As System.Windows.Forms.CheckBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_merge_AC As System.Windows.Forms.Button
    Friend WithEvents pbr As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_msg As System.Windows.Forms.Label
    Friend WithEvents TC As System.Windows.Forms.TabControl
    Friend WithEvents tp_ma As System.Windows.Forms.TabPage
End Class
