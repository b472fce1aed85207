<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pendingtransform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pendingtransform))
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtSendMill = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chk_MillOut = New System.Windows.Forms.CheckBox()
        Me.txt_comtblk = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rb_greypurchase = New System.Windows.Forms.RadioButton()
        Me.rb_purchase = New System.Windows.Forms.RadioButton()
        Me.rb_mills = New System.Windows.Forms.RadioButton()
        Me.rb_sales = New System.Windows.Forms.RadioButton()
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.txt_folder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lbl_cocd = New System.Windows.Forms.Label()
        Me.cmb_imprtto = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_exec = New System.Windows.Forms.Button()
        Me.txt_sql = New System.Windows.Forms.TextBox()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_import = New System.Windows.Forms.Button()
        Me.pbar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.lbl_pro_msg = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_miss_code = New System.Windows.Forms.TextBox()
        Me.btn_upd_rec_remark = New System.Windows.Forms.Button()
        Me.btnClean = New System.Windows.Forms.Button()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.txtSendMill)
        Me.UltraGroupBox1.Controls.Add(Me.Label5)
        Me.UltraGroupBox1.Controls.Add(Me.chk_MillOut)
        Me.UltraGroupBox1.Controls.Add(Me.txt_comtblk)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Controls.Add(Me.rb_greypurchase)
        Me.UltraGroupBox1.Controls.Add(Me.rb_purchase)
        Me.UltraGroupBox1.Controls.Add(Me.rb_mills)
        Me.UltraGroupBox1.Controls.Add(Me.rb_sales)
        Me.UltraGroupBox1.Controls.Add(Me.btn_browse)
        Me.UltraGroupBox1.Controls.Add(Me.txt_folder)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(4, 2)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(860, 80)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Import"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'txtSendMill
        '
        Me.txtSendMill.Location = New System.Drawing.Point(569, 51)
        Me.txtSendMill.Name = "txtSendMill"
        Me.txtSendMill.Size = New System.Drawing.Size(282, 22)
        Me.txtSendMill.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(439, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 14)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Send to Mill Account:"
        '
        'chk_MillOut
        '
        Me.chk_MillOut.AutoSize = True
        Me.chk_MillOut.Location = New System.Drawing.Point(356, 53)
        Me.chk_MillOut.Name = "chk_MillOut"
        Me.chk_MillOut.Size = New System.Drawing.Size(80, 18)
        Me.chk_MillOut.TabIndex = 11
        Me.chk_MillOut.Text = "Taka-wise"
        Me.chk_MillOut.UseVisualStyleBackColor = True
        '
        'txt_comtblk
        '
        Me.txt_comtblk.Location = New System.Drawing.Point(785, 24)
        Me.txt_comtblk.Name = "txt_comtblk"
        Me.txt_comtblk.Size = New System.Drawing.Size(66, 22)
        Me.txt_comtblk.TabIndex = 10
        Me.txt_comtblk.TabStop = False
        Me.txt_comtblk.Text = "100"
        Me.txt_comtblk.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(695, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 14)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Commit Block:"
        '
        'rb_greypurchase
        '
        Me.rb_greypurchase.AutoSize = True
        Me.rb_greypurchase.Location = New System.Drawing.Point(140, 52)
        Me.rb_greypurchase.Name = "rb_greypurchase"
        Me.rb_greypurchase.Size = New System.Drawing.Size(103, 18)
        Me.rb_greypurchase.TabIndex = 6
        Me.rb_greypurchase.Text = "Grey Purchase"
        Me.rb_greypurchase.UseMnemonic = False
        Me.rb_greypurchase.UseVisualStyleBackColor = True
        '
        'rb_purchase
        '
        Me.rb_purchase.AutoSize = True
        Me.rb_purchase.Location = New System.Drawing.Point(60, 52)
        Me.rb_purchase.Name = "rb_purchase"
        Me.rb_purchase.Size = New System.Drawing.Size(74, 18)
        Me.rb_purchase.TabIndex = 5
        Me.rb_purchase.Text = "Purchase"
        Me.rb_purchase.UseMnemonic = False
        Me.rb_purchase.UseVisualStyleBackColor = True
        '
        'rb_mills
        '
        Me.rb_mills.AutoSize = True
        Me.rb_mills.Location = New System.Drawing.Point(249, 52)
        Me.rb_mills.Name = "rb_mills"
        Me.rb_mills.Size = New System.Drawing.Size(92, 18)
        Me.rb_mills.TabIndex = 4
        Me.rb_mills.Text = "Mill Outward"
        Me.rb_mills.UseMnemonic = False
        Me.rb_mills.UseVisualStyleBackColor = True
        '
        'rb_sales
        '
        Me.rb_sales.AutoSize = True
        Me.rb_sales.Checked = True
        Me.rb_sales.Location = New System.Drawing.Point(7, 52)
        Me.rb_sales.Name = "rb_sales"
        Me.rb_sales.Size = New System.Drawing.Size(47, 18)
        Me.rb_sales.TabIndex = 3
        Me.rb_sales.TabStop = True
        Me.rb_sales.Text = "Sale"
        Me.rb_sales.UseMnemonic = False
        Me.rb_sales.UseVisualStyleBackColor = True
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(652, 21)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(27, 27)
        Me.btn_browse.TabIndex = 2
        Me.btn_browse.Text = "..."
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'txt_folder
        '
        Me.txt_folder.BackColor = System.Drawing.Color.White
        Me.txt_folder.Location = New System.Drawing.Point(95, 24)
        Me.txt_folder.Name = "txt_folder"
        Me.txt_folder.ReadOnly = True
        Me.txt_folder.Size = New System.Drawing.Size(551, 22)
        Me.txt_folder.TabIndex = 1
        Me.txt_folder.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "DBF file folder:"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.lbl_cocd)
        Me.UltraGroupBox2.Controls.Add(Me.cmb_imprtto)
        Me.UltraGroupBox2.Controls.Add(Me.Label2)
        Me.UltraGroupBox2.Controls.Add(Me.flx)
        Me.UltraGroupBox2.Controls.Add(Me.btn_exec)
        Me.UltraGroupBox2.Controls.Add(Me.txt_sql)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(4, 81)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(860, 305)
        Me.UltraGroupBox2.TabIndex = 1
        Me.UltraGroupBox2.Text = "Execute Query"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lbl_cocd
        '
        Me.lbl_cocd.AutoSize = True
        Me.lbl_cocd.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_cocd.Location = New System.Drawing.Point(466, 95)
        Me.lbl_cocd.Name = "lbl_cocd"
        Me.lbl_cocd.Size = New System.Drawing.Size(15, 14)
        Me.lbl_cocd.TabIndex = 7
        Me.lbl_cocd.Text = "0"
        '
        'cmb_imprtto
        '
        Me.cmb_imprtto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_imprtto.FormattingEnabled = True
        Me.cmb_imprtto.Location = New System.Drawing.Point(73, 92)
        Me.cmb_imprtto.Name = "cmb_imprtto"
        Me.cmb_imprtto.Size = New System.Drawing.Size(378, 22)
        Me.cmb_imprtto.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 14)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Import to:"
        '
        'flx
        '
        Me.flx.AllowEditing = False
        Me.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx.ColumnInfo = "0,0,0,0,0,95,Columns:"
        Me.flx.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx.Location = New System.Drawing.Point(6, 122)
        Me.flx.Name = "flx"
        Me.flx.Rows.DefaultSize = 19
        Me.flx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx.Size = New System.Drawing.Size(845, 177)
        Me.flx.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.flx.TabIndex = 4
        Me.flx.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'btn_exec
        '
        Me.btn_exec.Enabled = False
        Me.btn_exec.Location = New System.Drawing.Point(734, 89)
        Me.btn_exec.Name = "btn_exec"
        Me.btn_exec.Size = New System.Drawing.Size(117, 27)
        Me.btn_exec.TabIndex = 3
        Me.btn_exec.Text = "Execute [F3]"
        Me.btn_exec.UseVisualStyleBackColor = True
        '
        'txt_sql
        '
        Me.txt_sql.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_sql.Location = New System.Drawing.Point(6, 21)
        Me.txt_sql.Multiline = True
        Me.txt_sql.Name = "txt_sql"
        Me.txt_sql.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_sql.Size = New System.Drawing.Size(845, 62)
        Me.txt_sql.TabIndex = 0
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(747, 467)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(117, 27)
        Me.btn_close.TabIndex = 4
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_import
        '
        Me.btn_import.Enabled = False
        Me.btn_import.Location = New System.Drawing.Point(747, 439)
        Me.btn_import.Name = "btn_import"
        Me.btn_import.Size = New System.Drawing.Size(117, 27)
        Me.btn_import.TabIndex = 5
        Me.btn_import.Text = "&Import [F6]"
        Me.btn_import.UseVisualStyleBackColor = True
        '
        'pbar
        '
        Me.pbar.Location = New System.Drawing.Point(179, 470)
        Me.pbar.Name = "pbar"
        Me.pbar.Size = New System.Drawing.Size(318, 22)
        Me.pbar.TabIndex = 6
        Me.pbar.Text = "[Formatted]"
        '
        'lbl_pro_msg
        '
        Me.lbl_pro_msg.AutoSize = True
        Me.lbl_pro_msg.Location = New System.Drawing.Point(1, 473)
        Me.lbl_pro_msg.Name = "lbl_pro_msg"
        Me.lbl_pro_msg.Size = New System.Drawing.Size(16, 14)
        Me.lbl_pro_msg.TabIndex = 7
        Me.lbl_pro_msg.Text = "#"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1, 392)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 14)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Missing Codes:"
        '
        'txt_miss_code
        '
        Me.txt_miss_code.BackColor = System.Drawing.Color.White
        Me.txt_miss_code.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_miss_code.Location = New System.Drawing.Point(92, 392)
        Me.txt_miss_code.Multiline = True
        Me.txt_miss_code.Name = "txt_miss_code"
        Me.txt_miss_code.ReadOnly = True
        Me.txt_miss_code.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_miss_code.Size = New System.Drawing.Size(772, 44)
        Me.txt_miss_code.TabIndex = 9
        '
        'btn_upd_rec_remark
        '
        Me.btn_upd_rec_remark.Enabled = False
        Me.btn_upd_rec_remark.Location = New System.Drawing.Point(503, 466)
        Me.btn_upd_rec_remark.Name = "btn_upd_rec_remark"
        Me.btn_upd_rec_remark.Size = New System.Drawing.Size(238, 28)
        Me.btn_upd_rec_remark.TabIndex = 11
        Me.btn_upd_rec_remark.Text = "&Update Receipt Remark [Optional]"
        Me.btn_upd_rec_remark.UseVisualStyleBackColor = True
        '
        'btnClean
        '
        Me.btnClean.Location = New System.Drawing.Point(503, 439)
        Me.btnClean.Name = "btnClean"
        Me.btnClean.Size = New System.Drawing.Size(238, 27)
        Me.btnClean.TabIndex = 12
        Me.btnClean.Tag = "0"
        Me.btnClean.Text = "Clean Imported "
        Me.btnClean.UseVisualStyleBackColor = True
        '
        'pendingtransform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(867, 498)
        Me.Controls.Add(Me.btnClean)
        Me.Controls.Add(Me.btn_upd_rec_remark)
        Me.Controls.Add(Me.txt_miss_code)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_pro_msg)
        Me.Controls.Add(Me.pbar)
        Me.Controls.Add(Me.btn_import)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "pendingtransform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "pendingtransform"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents txt_folder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rb_sales As System.Windows.Forms.RadioButton
    Friend WithEvents rb_mills As System.Windows.Forms.RadioButton
    Friend WithEvents txt_sql As System.Windows.Forms.TextBox
    Friend WithEvents btn_exec As System.Windows.Forms.Button
    Friend WithEvents flx As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_import As System.Windows.Forms.Button
    Friend WithEvents rb_greypurchase As System.Windows.Forms.RadioButton
    Friend WithEvents rb_purchase As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_imprtto As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_cocd As System.Windows.Forms.Label
    Friend WithEvents pbar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents lbl_pro_msg As System.Windows.Forms.Label
    Friend WithEvents txt_comtblk As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_miss_code As System.Windows.Forms.TextBox
    Friend WithEvents btn_upd_rec_remark As System.Windows.Forms.Button
    Friend WithEvents chk_MillOut As System.Windows.Forms.CheckBox
    Friend WithEvents btnClean As System.Windows.Forms.Button
    Friend WithEvents Label5 As Label
    Friend WithEvents txtSendMill As TextBox
End Class
