Imports MySql.Data.MySqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class updschemaform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(updschemaform))
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.txt_sql_file = New System.Windows.Forms.TextBox()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rb_schema_garretra = New System.Windows.Forms.RadioButton()
        Me.rb_def_garretra = New System.Windows.Forms.RadioButton()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lbl_pro_text = New System.Windows.Forms.Label()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_update = New System.Windows.Forms.Button()
        Me.tc = New System.Windows.Forms.TabControl()
        Me.tp_dump = New System.Windows.Forms.TabPage()
        Me.btn_dump = New System.Windows.Forms.Button()
        Me.UltraGroupBox6 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraGroupBox5 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btn_dmp_floc = New System.Windows.Forms.Button()
        Me.txt_dmp_floc = New System.Windows.Forms.TextBox()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmb_db = New System.Windows.Forms.ComboBox()
        Me.tp_upd = New System.Windows.Forms.TabPage()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        Me.tc.SuspendLayout()
        Me.tp_dump.SuspendLayout()
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox6.SuspendLayout()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox5.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        Me.tp_upd.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Me.UltraGroupBox1.Controls.Add(Me.btn_browse)
        Me.UltraGroupBox1.Controls.Add(Me.txt_sql_file)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(203, 6)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(463, 52)
        Me.UltraGroupBox1.TabIndex = 1
        Me.UltraGroupBox1.Text = "Schema/Structure file"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(418, 17)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(40, 27)
        Me.btn_browse.TabIndex = 2
        Me.btn_browse.Text = "..."
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'txt_sql_file
        '
        Me.txt_sql_file.BackColor = System.Drawing.Color.White
        Me.txt_sql_file.Location = New System.Drawing.Point(6, 20)
        Me.txt_sql_file.Name = "txt_sql_file"
        Me.txt_sql_file.ReadOnly = True
        Me.txt_sql_file.Size = New System.Drawing.Size(406, 22)
        Me.txt_sql_file.TabIndex = 0
        Me.txt_sql_file.TabStop = False
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Me.UltraGroupBox2.Controls.Add(Me.rb_schema_garretra)
        Me.UltraGroupBox2.Controls.Add(Me.rb_def_garretra)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(3, 6)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(200, 52)
        Me.UltraGroupBox2.TabIndex = 0
        Me.UltraGroupBox2.Text = "Master Database"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'rb_schema_garretra
        '
        Me.rb_schema_garretra.AutoSize = True
        Me.rb_schema_garretra.BackColor = System.Drawing.Color.Transparent
        Me.rb_schema_garretra.Location = New System.Drawing.Point(141, 21)
        Me.rb_schema_garretra.Name = "rb_schema_garretra"
        Me.rb_schema_garretra.Size = New System.Drawing.Size(47, 18)
        Me.rb_schema_garretra.TabIndex = 1
        Me.rb_schema_garretra.Text = "GARRETRA"
        Me.rb_schema_garretra.UseVisualStyleBackColor = False
        '
        'rb_def_garretra
        '
        Me.rb_def_garretra.AutoSize = True
        Me.rb_def_garretra.BackColor = System.Drawing.Color.Transparent
        Me.rb_def_garretra.Checked = True
        Me.rb_def_garretra.Location = New System.Drawing.Point(6, 21)
        Me.rb_def_garretra.Name = "rb_def_garretra"
        Me.rb_def_garretra.Size = New System.Drawing.Size(90, 18)
        Me.rb_def_garretra.TabIndex = 0
        Me.rb_def_garretra.TabStop = True
        Me.rb_def_garretra.Text = "Default GARRETRA"
        Me.rb_def_garretra.UseVisualStyleBackColor = False
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Me.UltraGroupBox3.Controls.Add(Me.lbl_pro_text)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(3, 59)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(663, 83)
        Me.UltraGroupBox3.TabIndex = 2
        Me.UltraGroupBox3.Text = "Processes"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lbl_pro_text
        '
        Me.lbl_pro_text.AutoSize = True
        Me.lbl_pro_text.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pro_text.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pro_text.ForeColor = System.Drawing.Color.Blue
        Me.lbl_pro_text.Location = New System.Drawing.Point(11, 33)
        Me.lbl_pro_text.Name = "lbl_pro_text"
        Me.lbl_pro_text.Size = New System.Drawing.Size(16, 14)
        Me.lbl_pro_text.TabIndex = 0
        Me.lbl_pro_text.Text = "#"
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(559, 208)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(112, 28)
        Me.btn_cancel.TabIndex = 4
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_update
        '
        Me.btn_update.Enabled = False
        Me.btn_update.Location = New System.Drawing.Point(554, 145)
        Me.btn_update.Name = "btn_update"
        Me.btn_update.Size = New System.Drawing.Size(112, 28)
        Me.btn_update.TabIndex = 3
        Me.btn_update.Text = "&Update"
        Me.btn_update.UseVisualStyleBackColor = True
        '
        'tc
        '
        Me.tc.Controls.Add(Me.tp_dump)
        Me.tc.Controls.Add(Me.tp_upd)
        Me.tc.Location = New System.Drawing.Point(1, 0)
        Me.tc.Name = "tc"
        Me.tc.SelectedIndex = 0
        Me.tc.Size = New System.Drawing.Size(677, 206)
        Me.tc.TabIndex = 5
        '
        'tp_dump
        '
        Me.tp_dump.Controls.Add(Me.btn_dump)
        Me.tp_dump.Controls.Add(Me.UltraGroupBox6)
        Me.tp_dump.Controls.Add(Me.UltraGroupBox5)
        Me.tp_dump.Controls.Add(Me.UltraGroupBox4)
        Me.tp_dump.Location = New System.Drawing.Point(4, 23)
        Me.tp_dump.Name = "tp_dump"
        Me.tp_dump.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_dump.Size = New System.Drawing.Size(669, 179)
        Me.tp_dump.TabIndex = 0
        Me.tp_dump.Text = "Dump Schema"
        Me.tp_dump.UseVisualStyleBackColor = True
        '
        'btn_dump
        '
        Me.btn_dump.Enabled = False
        Me.btn_dump.Location = New System.Drawing.Point(554, 145)
        Me.btn_dump.Name = "btn_dump"
        Me.btn_dump.Size = New System.Drawing.Size(112, 28)
        Me.btn_dump.TabIndex = 2
        Me.btn_dump.Text = "&Dump"
        Me.btn_dump.UseVisualStyleBackColor = True
        '
        'UltraGroupBox6
        '
        Me.UltraGroupBox6.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Me.UltraGroupBox6.Controls.Add(Me.Label1)
        Me.UltraGroupBox6.Location = New System.Drawing.Point(3, 59)
        Me.UltraGroupBox6.Name = "UltraGroupBox6"
        Me.UltraGroupBox6.Size = New System.Drawing.Size(663, 83)
        Me.UltraGroupBox6.TabIndex = 3
        Me.UltraGroupBox6.Text = "Processes"
        Me.UltraGroupBox6.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(11, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "#"
        '
        'UltraGroupBox5
        '
        Me.UltraGroupBox5.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Me.UltraGroupBox5.Controls.Add(Me.btn_dmp_floc)
        Me.UltraGroupBox5.Controls.Add(Me.txt_dmp_floc)
        Me.UltraGroupBox5.Location = New System.Drawing.Point(203, 6)
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.Size = New System.Drawing.Size(463, 52)
        Me.UltraGroupBox5.TabIndex = 1
        Me.UltraGroupBox5.Text = "Output file location"
        Me.UltraGroupBox5.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btn_dmp_floc
        '
        Me.btn_dmp_floc.Location = New System.Drawing.Point(418, 17)
        Me.btn_dmp_floc.Name = "btn_dmp_floc"
        Me.btn_dmp_floc.Size = New System.Drawing.Size(40, 27)
        Me.btn_dmp_floc.TabIndex = 1
        Me.btn_dmp_floc.Text = "..."
        Me.btn_dmp_floc.UseVisualStyleBackColor = True
        '
        'txt_dmp_floc
        '
        Me.txt_dmp_floc.BackColor = System.Drawing.Color.White
        Me.txt_dmp_floc.Location = New System.Drawing.Point(6, 20)
        Me.txt_dmp_floc.Name = "txt_dmp_floc"
        Me.txt_dmp_floc.ReadOnly = True
        Me.txt_dmp_floc.Size = New System.Drawing.Size(406, 22)
        Me.txt_dmp_floc.TabIndex = 0
        Me.txt_dmp_floc.TabStop = False
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Me.UltraGroupBox4.Controls.Add(Me.cmb_db)
        Me.UltraGroupBox4.Location = New System.Drawing.Point(3, 6)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(200, 52)
        Me.UltraGroupBox4.TabIndex = 0
        Me.UltraGroupBox4.Text = "Database"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'cmb_db
        '
        Me.cmb_db.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_db.FormattingEnabled = True
        Me.cmb_db.Location = New System.Drawing.Point(6, 21)
        Me.cmb_db.Name = "cmb_db"
        Me.cmb_db.Size = New System.Drawing.Size(188, 22)
        Me.cmb_db.TabIndex = 1
        '
        'tp_upd
        '
        Me.tp_upd.Controls.Add(Me.UltraGroupBox2)
        Me.tp_upd.Controls.Add(Me.btn_update)
        Me.tp_upd.Controls.Add(Me.UltraGroupBox1)
        Me.tp_upd.Controls.Add(Me.UltraGroupBox3)
        Me.tp_upd.Location = New System.Drawing.Point(4, 23)
        Me.tp_upd.Name = "tp_upd"
        Me.tp_upd.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_upd.Size = New System.Drawing.Size(669, 179)
        Me.tp_upd.TabIndex = 1
        Me.tp_upd.Text = "Update DB Schema/Structure"
        Me.tp_upd.UseVisualStyleBackColor = True
        '
        'updschemaform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(678, 238)
        Me.Controls.Add(Me.tc)
        Me.Controls.Add(Me.btn_cancel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "updschemaform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "dmngform"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        Me.tc.ResumeLayout(False)
        Me.tp_dump.ResumeLayout(False)
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox6.ResumeLayout(False)
        Me.UltraGroupBox6.PerformLayout()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox5.ResumeLayout(False)
        Me.UltraGroupBox5.PerformLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.tp_upd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rb_schema_garretra As System.Windows.Forms.RadioButton
    Friend WithEvents rb_def_garretra As System.Windows.Forms.RadioButton
    Friend WithEvents txt_sql_file As System.Windows.Forms.TextBox
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_update As System.Windows.Forms.Button
    Friend WithEvents lbl_pro_text As System.Windows.Forms.Label
    Friend WithEvents tc As System.Windows.Forms.TabControl
    Friend WithEvents tp_dump As System.Windows.Forms.TabPage
    Friend WithEvents tp_upd As System.Windows.Forms.TabPage
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmb_db As System.Windows.Forms.ComboBox
    Friend WithEvents UltraGroupBox5 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_dmp_floc As System.Windows.Forms.Button
    Friend WithEvents txt_dmp_floc As System.Windows.Forms.TextBox
    Friend WithEvents UltraGroupBox6 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_dump As System.Windows.Forms.Button
End Class
