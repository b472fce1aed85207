<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class expimpfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(expimpfrm))
        Me.tc = New System.Windows.Forms.TabControl()
        Me.tp_strat = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rb_reset = New System.Windows.Forms.RadioButton()
        Me.rb_import = New System.Windows.Forms.RadioButton()
        Me.rb_export = New System.Windows.Forms.RadioButton()
        Me.tp_exp = New System.Windows.Forms.TabPage()
        Me.lbl_exp_file_info = New System.Windows.Forms.Label()
        Me.btn_exp_browse = New System.Windows.Forms.Button()
        Me.txt_exp_path = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_expset = New System.Windows.Forms.Label()
        Me.tp_imp = New System.Windows.Forms.TabPage()
        Me.lbl_imp_f_ref = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_imp_file_info = New System.Windows.Forms.Label()
        Me.lbl_imp_f_year = New System.Windows.Forms.Label()
        Me.lbl_imp_f_co = New System.Windows.Forms.Label()
        Me.lbl_imp_msg = New System.Windows.Forms.Label()
        Me.btn_imp_browse = New System.Windows.Forms.Button()
        Me.txt_imp_path = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_impset = New System.Windows.Forms.Label()
        Me.tp_reset = New System.Windows.Forms.TabPage()
        Me.lbl_restset = New System.Windows.Forms.Label()
        Me.btn_next = New System.Windows.Forms.Button()
        Me.btn_previous = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tc.SuspendLayout()
        Me.tp_strat.SuspendLayout()
        Me.tp_exp.SuspendLayout()
        Me.tp_imp.SuspendLayout()
        Me.tp_reset.SuspendLayout()
        Me.SuspendLayout()
        '
        'tc
        '
        Me.tc.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tc.Controls.Add(Me.tp_strat)
        Me.tc.Controls.Add(Me.tp_exp)
        Me.tc.Controls.Add(Me.tp_imp)
        Me.tc.Controls.Add(Me.tp_reset)
        Me.tc.Location = New System.Drawing.Point(3, 5)
        Me.tc.Name = "tc"
        Me.tc.SelectedIndex = 0
        Me.tc.Size = New System.Drawing.Size(490, 218)
        Me.tc.TabIndex = 0
        '
        'tp_strat
        '
        Me.tp_strat.Controls.Add(Me.Label3)
        Me.tp_strat.Controls.Add(Me.Label2)
        Me.tp_strat.Controls.Add(Me.Label1)
        Me.tp_strat.Controls.Add(Me.rb_reset)
        Me.tp_strat.Controls.Add(Me.rb_import)
        Me.tp_strat.Controls.Add(Me.rb_export)
        Me.tp_strat.Location = New System.Drawing.Point(4, 25)
        Me.tp_strat.Name = "tp_strat"
        Me.tp_strat.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_strat.Size = New System.Drawing.Size(482, 189)
        Me.tp_strat.TabIndex = 0
        Me.tp_strat.Text = "Start"
        Me.tp_strat.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 165)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(449, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "It will reset all your current active company settings to system default."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(449, 28)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "It will import settings from a '.sassetting' file to the current active company. " & _
            "It will be replaced your current settings with new imported settings."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(449, 40)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'rb_reset
        '
        Me.rb_reset.AutoSize = True
        Me.rb_reset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_reset.Location = New System.Drawing.Point(7, 146)
        Me.rb_reset.Name = "rb_reset"
        Me.rb_reset.Size = New System.Drawing.Size(108, 17)
        Me.rb_reset.TabIndex = 2
        Me.rb_reset.Text = "&Reset Settings"
        Me.rb_reset.UseVisualStyleBackColor = True
        '
        'rb_import
        '
        Me.rb_import.AutoSize = True
        Me.rb_import.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_import.Location = New System.Drawing.Point(7, 81)
        Me.rb_import.Name = "rb_import"
        Me.rb_import.Size = New System.Drawing.Size(115, 17)
        Me.rb_import.TabIndex = 1
        Me.rb_import.Text = "&Import Settings"
        Me.rb_import.UseVisualStyleBackColor = True
        '
        'rb_export
        '
        Me.rb_export.AutoSize = True
        Me.rb_export.Checked = True
        Me.rb_export.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_export.Location = New System.Drawing.Point(7, 11)
        Me.rb_export.Name = "rb_export"
        Me.rb_export.Size = New System.Drawing.Size(112, 17)
        Me.rb_export.TabIndex = 0
        Me.rb_export.TabStop = True
        Me.rb_export.Text = "&Export Settings"
        Me.rb_export.UseVisualStyleBackColor = True
        '
        'tp_exp
        '
        Me.tp_exp.Controls.Add(Me.lbl_exp_file_info)
        Me.tp_exp.Controls.Add(Me.btn_exp_browse)
        Me.tp_exp.Controls.Add(Me.txt_exp_path)
        Me.tp_exp.Controls.Add(Me.Label4)
        Me.tp_exp.Controls.Add(Me.lbl_expset)
        Me.tp_exp.Location = New System.Drawing.Point(4, 25)
        Me.tp_exp.Name = "tp_exp"
        Me.tp_exp.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_exp.Size = New System.Drawing.Size(482, 189)
        Me.tp_exp.TabIndex = 1
        Me.tp_exp.Text = "Export"
        Me.tp_exp.UseVisualStyleBackColor = True
        '
        'lbl_exp_file_info
        '
        Me.lbl_exp_file_info.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_exp_file_info.Location = New System.Drawing.Point(51, 80)
        Me.lbl_exp_file_info.Name = "lbl_exp_file_info"
        Me.lbl_exp_file_info.Size = New System.Drawing.Size(388, 71)
        Me.lbl_exp_file_info.TabIndex = 4
        Me.lbl_exp_file_info.Text = "file info"
        '
        'btn_exp_browse
        '
        Me.btn_exp_browse.Location = New System.Drawing.Point(445, 48)
        Me.btn_exp_browse.Name = "btn_exp_browse"
        Me.btn_exp_browse.Size = New System.Drawing.Size(27, 23)
        Me.btn_exp_browse.TabIndex = 3
        Me.btn_exp_browse.Text = "..."
        Me.btn_exp_browse.UseVisualStyleBackColor = True
        '
        'txt_exp_path
        '
        Me.txt_exp_path.BackColor = System.Drawing.Color.White
        Me.txt_exp_path.Location = New System.Drawing.Point(54, 50)
        Me.txt_exp_path.Name = "txt_exp_path"
        Me.txt_exp_path.ReadOnly = True
        Me.txt_exp_path.Size = New System.Drawing.Size(385, 21)
        Me.txt_exp_path.TabIndex = 2
        Me.txt_exp_path.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Folder:"
        '
        'lbl_expset
        '
        Me.lbl_expset.AutoSize = True
        Me.lbl_expset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_expset.Location = New System.Drawing.Point(7, 11)
        Me.lbl_expset.Name = "lbl_expset"
        Me.lbl_expset.Size = New System.Drawing.Size(94, 13)
        Me.lbl_expset.TabIndex = 0
        Me.lbl_expset.Text = "Export Settings"
        '
        'tp_imp
        '
        Me.tp_imp.Controls.Add(Me.lbl_imp_f_ref)
        Me.tp_imp.Controls.Add(Me.Label8)
        Me.tp_imp.Controls.Add(Me.Label7)
        Me.tp_imp.Controls.Add(Me.Label5)
        Me.tp_imp.Controls.Add(Me.lbl_imp_file_info)
        Me.tp_imp.Controls.Add(Me.lbl_imp_f_year)
        Me.tp_imp.Controls.Add(Me.lbl_imp_f_co)
        Me.tp_imp.Controls.Add(Me.lbl_imp_msg)
        Me.tp_imp.Controls.Add(Me.btn_imp_browse)
        Me.tp_imp.Controls.Add(Me.txt_imp_path)
        Me.tp_imp.Controls.Add(Me.Label6)
        Me.tp_imp.Controls.Add(Me.lbl_impset)
        Me.tp_imp.Location = New System.Drawing.Point(4, 25)
        Me.tp_imp.Name = "tp_imp"
        Me.tp_imp.Size = New System.Drawing.Size(482, 189)
        Me.tp_imp.TabIndex = 2
        Me.tp_imp.Text = "Import"
        Me.tp_imp.UseVisualStyleBackColor = True
        '
        'lbl_imp_f_ref
        '
        Me.lbl_imp_f_ref.AutoSize = True
        Me.lbl_imp_f_ref.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_imp_f_ref.Location = New System.Drawing.Point(102, 133)
        Me.lbl_imp_f_ref.Name = "lbl_imp_f_ref"
        Me.lbl_imp_f_ref.Size = New System.Drawing.Size(16, 13)
        Me.lbl_imp_f_ref.TabIndex = 15
        Me.lbl_imp_f_ref.Text = "#"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 133)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Reference:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 174)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Year:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Company Name:"
        '
        'lbl_imp_file_info
        '
        Me.lbl_imp_file_info.AutoSize = True
        Me.lbl_imp_file_info.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_imp_file_info.Location = New System.Drawing.Point(7, 112)
        Me.lbl_imp_file_info.Name = "lbl_imp_file_info"
        Me.lbl_imp_file_info.Size = New System.Drawing.Size(139, 13)
        Me.lbl_imp_file_info.TabIndex = 11
        Me.lbl_imp_file_info.Text = "Setting file Information"
        '
        'lbl_imp_f_year
        '
        Me.lbl_imp_f_year.AutoSize = True
        Me.lbl_imp_f_year.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_imp_f_year.Location = New System.Drawing.Point(102, 174)
        Me.lbl_imp_f_year.Name = "lbl_imp_f_year"
        Me.lbl_imp_f_year.Size = New System.Drawing.Size(16, 13)
        Me.lbl_imp_f_year.TabIndex = 10
        Me.lbl_imp_f_year.Text = "#"
        '
        'lbl_imp_f_co
        '
        Me.lbl_imp_f_co.AutoSize = True
        Me.lbl_imp_f_co.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_imp_f_co.Location = New System.Drawing.Point(102, 154)
        Me.lbl_imp_f_co.Name = "lbl_imp_f_co"
        Me.lbl_imp_f_co.Size = New System.Drawing.Size(16, 13)
        Me.lbl_imp_f_co.TabIndex = 9
        Me.lbl_imp_f_co.Text = "#"
        '
        'lbl_imp_msg
        '
        Me.lbl_imp_msg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_imp_msg.Location = New System.Drawing.Point(51, 80)
        Me.lbl_imp_msg.Name = "lbl_imp_msg"
        Me.lbl_imp_msg.Size = New System.Drawing.Size(388, 32)
        Me.lbl_imp_msg.TabIndex = 8
        Me.lbl_imp_msg.Text = "file info"
        '
        'btn_imp_browse
        '
        Me.btn_imp_browse.Location = New System.Drawing.Point(445, 48)
        Me.btn_imp_browse.Name = "btn_imp_browse"
        Me.btn_imp_browse.Size = New System.Drawing.Size(27, 23)
        Me.btn_imp_browse.TabIndex = 7
        Me.btn_imp_browse.Text = "..."
        Me.btn_imp_browse.UseVisualStyleBackColor = True
        '
        'txt_imp_path
        '
        Me.txt_imp_path.BackColor = System.Drawing.Color.White
        Me.txt_imp_path.Location = New System.Drawing.Point(54, 50)
        Me.txt_imp_path.Name = "txt_imp_path"
        Me.txt_imp_path.ReadOnly = True
        Me.txt_imp_path.Size = New System.Drawing.Size(385, 21)
        Me.txt_imp_path.TabIndex = 6
        Me.txt_imp_path.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "File:"
        '
        'lbl_impset
        '
        Me.lbl_impset.AutoSize = True
        Me.lbl_impset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_impset.Location = New System.Drawing.Point(7, 11)
        Me.lbl_impset.Name = "lbl_impset"
        Me.lbl_impset.Size = New System.Drawing.Size(97, 13)
        Me.lbl_impset.TabIndex = 1
        Me.lbl_impset.Text = "Import Settings"
        '
        'tp_reset
        '
        Me.tp_reset.Controls.Add(Me.Label9)
        Me.tp_reset.Controls.Add(Me.lbl_restset)
        Me.tp_reset.Location = New System.Drawing.Point(4, 25)
        Me.tp_reset.Name = "tp_reset"
        Me.tp_reset.Size = New System.Drawing.Size(482, 189)
        Me.tp_reset.TabIndex = 3
        Me.tp_reset.Text = "Reset"
        Me.tp_reset.UseVisualStyleBackColor = True
        '
        'lbl_restset
        '
        Me.lbl_restset.AutoSize = True
        Me.lbl_restset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_restset.Location = New System.Drawing.Point(7, 11)
        Me.lbl_restset.Name = "lbl_restset"
        Me.lbl_restset.Size = New System.Drawing.Size(90, 13)
        Me.lbl_restset.TabIndex = 2
        Me.lbl_restset.Text = "Reset Settings"
        '
        'btn_next
        '
        Me.btn_next.Location = New System.Drawing.Point(283, 225)
        Me.btn_next.Name = "btn_next"
        Me.btn_next.Size = New System.Drawing.Size(100, 28)
        Me.btn_next.TabIndex = 6
        Me.btn_next.Text = "&Next [F8]"
        Me.btn_next.UseVisualStyleBackColor = True
        '
        'btn_previous
        '
        Me.btn_previous.Location = New System.Drawing.Point(177, 225)
        Me.btn_previous.Name = "btn_previous"
        Me.btn_previous.Size = New System.Drawing.Size(100, 28)
        Me.btn_previous.TabIndex = 7
        Me.btn_previous.Text = "&Previous [F7]"
        Me.btn_previous.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(389, 225)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(100, 28)
        Me.btn_cancel.TabIndex = 8
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(449, 44)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "It will reset all your current active company settings to system default. It may " & _
            "be affect your working style. Please confirm before this process."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'expimpfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 256)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_previous)
        Me.Controls.Add(Me.btn_next)
        Me.Controls.Add(Me.tc)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "expimpfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "exp_imp_setting"
        Me.tc.ResumeLayout(False)
        Me.tp_strat.ResumeLayout(False)
        Me.tp_strat.PerformLayout()
        Me.tp_exp.ResumeLayout(False)
        Me.tp_exp.PerformLayout()
        Me.tp_imp.ResumeLayout(False)
        Me.tp_imp.PerformLayout()
        Me.tp_reset.ResumeLayout(False)
        Me.tp_reset.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tc As System.Windows.Forms.TabControl
    Friend WithEvents tp_strat As System.Windows.Forms.TabPage
    Friend WithEvents tp_exp As System.Windows.Forms.TabPage
    Friend WithEvents tp_imp As System.Windows.Forms.TabPage
    Friend WithEvents tp_reset As System.Windows.Forms.TabPage
    Friend WithEvents rb_export As System.Windows.Forms.RadioButton
    Friend WithEvents rb_reset As System.Windows.Forms.RadioButton
    Friend WithEvents rb_import As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_next As System.Windows.Forms.Button
    Friend WithEvents btn_previous As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_expset As System.Windows.Forms.Label
    Friend WithEvents lbl_impset As System.Windows.Forms.Label
    Friend WithEvents lbl_restset As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_exp_path As System.Windows.Forms.TextBox
    Friend WithEvents btn_exp_browse As System.Windows.Forms.Button
    Friend WithEvents lbl_exp_file_info As System.Windows.Forms.Label
    Friend WithEvents lbl_imp_msg As System.Windows.Forms.Label
    Friend WithEvents btn_imp_browse As System.Windows.Forms.Button
    Friend WithEvents txt_imp_path As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_imp_f_co As System.Windows.Forms.Label
    Friend WithEvents lbl_imp_file_info As System.Windows.Forms.Label
    Friend WithEvents lbl_imp_f_year As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbl_imp_f_ref As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
