<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bhistofrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(bhistofrm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_gethist = New System.Windows.Forms.Button()
        Me.probar = New System.Windows.Forms.ProgressBar()
        Me.rb_sale = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rb_putch = New System.Windows.Forms.RadioButton()
        Me.txt_code = New System.Windows.Forms.TextBox()
        Me.txt_bill = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_party = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.tc = New System.Windows.Forms.TabControl()
        Me.tp_gen = New System.Windows.Forms.TabPage()
        Me.lbl_balance = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lbl_m_ac = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lbl_m_name = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lbl_h_menu = New System.Windows.Forms.Label()
        Me.lbl_h_stats = New System.Windows.Forms.Label()
        Me.lbl_h_misc = New System.Windows.Forms.Label()
        Me.lbl_h_bh = New System.Windows.Forms.Label()
        Me.ll_status = New System.Windows.Forms.LinkLabel()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lbl_days = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lbl_tal = New System.Windows.Forms.Label()
        Me.lbl_al = New System.Windows.Forms.Label()
        Me.lbl_rgpd = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lbl_rg = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lbl_paid = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lbl_freight = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_weiht = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lbl_cases = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.lbl_caseno = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lbl_lrdt = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lbl_lrn = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lbl_transport = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lbl_haste = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lbl_broker = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lbl_totqty = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbl_totpcs = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl_gamt = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lbl_netamt = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbl_bdate = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ll_bill = New System.Windows.Forms.LinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ll_voucher = New System.Windows.Forms.LinkLabel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbl_challn = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tp_detail = New System.Windows.Forms.TabPage()
        Me.chkbx_summ = New System.Windows.Forms.CheckBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.tc.SuspendLayout()
        Me.tp_gen.SuspendLayout()
        Me.tp_detail.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_gethist)
        Me.GroupBox1.Controls.Add(Me.probar)
        Me.GroupBox1.Controls.Add(Me.rb_sale)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.rb_putch)
        Me.GroupBox1.Controls.Add(Me.txt_code)
        Me.GroupBox1.Controls.Add(Me.txt_bill)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txt_party)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(565, 92)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bill Info"
        '
        'btn_gethist
        '
        Me.btn_gethist.Location = New System.Drawing.Point(162, 65)
        Me.btn_gethist.Name = "btn_gethist"
        Me.btn_gethist.Size = New System.Drawing.Size(131, 23)
        Me.btn_gethist.TabIndex = 5
        Me.btn_gethist.Text = "Get &History [Ctrl+H]"
        Me.btn_gethist.UseVisualStyleBackColor = True
        '
        'probar
        '
        Me.probar.Location = New System.Drawing.Point(299, 68)
        Me.probar.Name = "probar"
        Me.probar.Size = New System.Drawing.Size(260, 16)
        Me.probar.TabIndex = 7
        '
        'rb_sale
        '
        Me.rb_sale.AutoSize = True
        Me.rb_sale.Checked = True
        Me.rb_sale.Location = New System.Drawing.Point(117, 20)
        Me.rb_sale.Name = "rb_sale"
        Me.rb_sale.Size = New System.Drawing.Size(45, 17)
        Me.rb_sale.TabIndex = 2
        Me.rb_sale.TabStop = True
        Me.rb_sale.Text = "&Sale"
        Me.rb_sale.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Type:"
        '
        'rb_putch
        '
        Me.rb_putch.AutoSize = True
        Me.rb_putch.Location = New System.Drawing.Point(42, 20)
        Me.rb_putch.Name = "rb_putch"
        Me.rb_putch.Size = New System.Drawing.Size(69, 17)
        Me.rb_putch.TabIndex = 1
        Me.rb_putch.Text = "&Purchase"
        Me.rb_putch.UseVisualStyleBackColor = True
        '
        'txt_code
        '
        Me.txt_code.BackColor = System.Drawing.Color.White
        Me.txt_code.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_code.ForeColor = System.Drawing.Color.Red
        Me.txt_code.Location = New System.Drawing.Point(434, 43)
        Me.txt_code.Name = "txt_code"
        Me.txt_code.ReadOnly = True
        Me.txt_code.Size = New System.Drawing.Size(125, 21)
        Me.txt_code.TabIndex = 2
        Me.txt_code.TabStop = False
        '
        'txt_bill
        '
        Me.txt_bill.Location = New System.Drawing.Point(42, 66)
        Me.txt_bill.Name = "txt_bill"
        Me.txt_bill.Size = New System.Drawing.Size(114, 21)
        Me.txt_bill.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Bill:"
        '
        'txt_party
        '
        Me.txt_party.Location = New System.Drawing.Point(42, 43)
        Me.txt_party.Name = "txt_party"
        Me.txt_party.Size = New System.Drawing.Size(390, 21)
        Me.txt_party.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Party:"
        '
        'btn_ok
        '
        Me.btn_ok.Location = New System.Drawing.Point(479, 472)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(90, 28)
        Me.btn_ok.TabIndex = 3
        Me.btn_ok.Text = "&OK [F9]"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_Print
        '
        Me.btn_Print.Location = New System.Drawing.Point(383, 472)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(90, 28)
        Me.btn_Print.TabIndex = 2
        Me.btn_Print.Text = "&Print [Ctrl+P]"
        Me.btn_Print.UseVisualStyleBackColor = True
        Me.btn_Print.Visible = False
        '
        'tc
        '
        Me.tc.Controls.Add(Me.tp_gen)
        Me.tc.Controls.Add(Me.tp_detail)
        Me.tc.Location = New System.Drawing.Point(4, 101)
        Me.tc.Name = "tc"
        Me.tc.SelectedIndex = 0
        Me.tc.Size = New System.Drawing.Size(565, 367)
        Me.tc.TabIndex = 1
        '
        'tp_gen
        '
        Me.tp_gen.Controls.Add(Me.lbl_balance)
        Me.tp_gen.Controls.Add(Me.Label35)
        Me.tp_gen.Controls.Add(Me.lbl_m_ac)
        Me.tp_gen.Controls.Add(Me.Label32)
        Me.tp_gen.Controls.Add(Me.lbl_m_name)
        Me.tp_gen.Controls.Add(Me.Label20)
        Me.tp_gen.Controls.Add(Me.lbl_h_menu)
        Me.tp_gen.Controls.Add(Me.lbl_h_stats)
        Me.tp_gen.Controls.Add(Me.lbl_h_misc)
        Me.tp_gen.Controls.Add(Me.lbl_h_bh)
        Me.tp_gen.Controls.Add(Me.ll_status)
        Me.tp_gen.Controls.Add(Me.Label34)
        Me.tp_gen.Controls.Add(Me.lbl_days)
        Me.tp_gen.Controls.Add(Me.Label29)
        Me.tp_gen.Controls.Add(Me.lbl_tal)
        Me.tp_gen.Controls.Add(Me.lbl_al)
        Me.tp_gen.Controls.Add(Me.lbl_rgpd)
        Me.tp_gen.Controls.Add(Me.Label31)
        Me.tp_gen.Controls.Add(Me.lbl_rg)
        Me.tp_gen.Controls.Add(Me.Label33)
        Me.tp_gen.Controls.Add(Me.lbl_paid)
        Me.tp_gen.Controls.Add(Me.Label27)
        Me.tp_gen.Controls.Add(Me.lbl_freight)
        Me.tp_gen.Controls.Add(Me.Label5)
        Me.tp_gen.Controls.Add(Me.lbl_weiht)
        Me.tp_gen.Controls.Add(Me.Label28)
        Me.tp_gen.Controls.Add(Me.lbl_cases)
        Me.tp_gen.Controls.Add(Me.Label30)
        Me.tp_gen.Controls.Add(Me.lbl_caseno)
        Me.tp_gen.Controls.Add(Me.Label26)
        Me.tp_gen.Controls.Add(Me.lbl_lrdt)
        Me.tp_gen.Controls.Add(Me.Label25)
        Me.tp_gen.Controls.Add(Me.lbl_lrn)
        Me.tp_gen.Controls.Add(Me.Label24)
        Me.tp_gen.Controls.Add(Me.lbl_transport)
        Me.tp_gen.Controls.Add(Me.Label23)
        Me.tp_gen.Controls.Add(Me.lbl_haste)
        Me.tp_gen.Controls.Add(Me.Label22)
        Me.tp_gen.Controls.Add(Me.lbl_broker)
        Me.tp_gen.Controls.Add(Me.Label21)
        Me.tp_gen.Controls.Add(Me.lbl_totqty)
        Me.tp_gen.Controls.Add(Me.Label18)
        Me.tp_gen.Controls.Add(Me.lbl_totpcs)
        Me.tp_gen.Controls.Add(Me.Label17)
        Me.tp_gen.Controls.Add(Me.lbl_gamt)
        Me.tp_gen.Controls.Add(Me.Label19)
        Me.tp_gen.Controls.Add(Me.lbl_netamt)
        Me.tp_gen.Controls.Add(Me.Label15)
        Me.tp_gen.Controls.Add(Me.lbl_bdate)
        Me.tp_gen.Controls.Add(Me.Label16)
        Me.tp_gen.Controls.Add(Me.ll_bill)
        Me.tp_gen.Controls.Add(Me.Label6)
        Me.tp_gen.Controls.Add(Me.ll_voucher)
        Me.tp_gen.Controls.Add(Me.Label8)
        Me.tp_gen.Controls.Add(Me.lbl_challn)
        Me.tp_gen.Controls.Add(Me.Label7)
        Me.tp_gen.Location = New System.Drawing.Point(4, 22)
        Me.tp_gen.Name = "tp_gen"
        Me.tp_gen.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_gen.Size = New System.Drawing.Size(557, 341)
        Me.tp_gen.TabIndex = 0
        Me.tp_gen.Text = "General"
        Me.tp_gen.UseVisualStyleBackColor = True
        '
        'lbl_balance
        '
        Me.lbl_balance.AutoSize = True
        Me.lbl_balance.Location = New System.Drawing.Point(91, 244)
        Me.lbl_balance.Name = "lbl_balance"
        Me.lbl_balance.Size = New System.Drawing.Size(13, 13)
        Me.lbl_balance.TabIndex = 61
        Me.lbl_balance.Text = "0"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(2, 244)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(54, 13)
        Me.Label35.TabIndex = 60
        Me.Label35.Text = "Balance:"
        '
        'lbl_m_ac
        '
        Me.lbl_m_ac.AutoSize = True
        Me.lbl_m_ac.Location = New System.Drawing.Point(91, 304)
        Me.lbl_m_ac.Name = "lbl_m_ac"
        Me.lbl_m_ac.Size = New System.Drawing.Size(15, 13)
        Me.lbl_m_ac.TabIndex = 59
        Me.lbl_m_ac.Text = "#"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(2, 304)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(90, 13)
        Me.Label32.TabIndex = 58
        Me.Label32.Text = "Menu Account:"
        '
        'lbl_m_name
        '
        Me.lbl_m_name.AutoSize = True
        Me.lbl_m_name.Location = New System.Drawing.Point(91, 288)
        Me.lbl_m_name.Name = "lbl_m_name"
        Me.lbl_m_name.Size = New System.Drawing.Size(15, 13)
        Me.lbl_m_name.TabIndex = 57
        Me.lbl_m_name.Text = "#"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(2, 288)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 13)
        Me.Label20.TabIndex = 56
        Me.Label20.Text = "Menu Name:"
        '
        'lbl_h_menu
        '
        Me.lbl_h_menu.AutoSize = True
        Me.lbl_h_menu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_h_menu.ForeColor = System.Drawing.Color.Red
        Me.lbl_h_menu.Location = New System.Drawing.Point(2, 268)
        Me.lbl_h_menu.Name = "lbl_h_menu"
        Me.lbl_h_menu.Size = New System.Drawing.Size(80, 13)
        Me.lbl_h_menu.TabIndex = 55
        Me.lbl_h_menu.Text = "Menu Details"
        '
        'lbl_h_stats
        '
        Me.lbl_h_stats.AutoSize = True
        Me.lbl_h_stats.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_h_stats.ForeColor = System.Drawing.Color.Red
        Me.lbl_h_stats.Location = New System.Drawing.Point(2, 189)
        Me.lbl_h_stats.Name = "lbl_h_stats"
        Me.lbl_h_stats.Size = New System.Drawing.Size(44, 13)
        Me.lbl_h_stats.TabIndex = 54
        Me.lbl_h_stats.Text = "Status"
        '
        'lbl_h_misc
        '
        Me.lbl_h_misc.AutoSize = True
        Me.lbl_h_misc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_h_misc.ForeColor = System.Drawing.Color.Red
        Me.lbl_h_misc.Location = New System.Drawing.Point(2, 78)
        Me.lbl_h_misc.Name = "lbl_h_misc"
        Me.lbl_h_misc.Size = New System.Drawing.Size(86, 13)
        Me.lbl_h_misc.TabIndex = 53
        Me.lbl_h_misc.Text = "Miscellaneous"
        '
        'lbl_h_bh
        '
        Me.lbl_h_bh.AutoSize = True
        Me.lbl_h_bh.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_h_bh.ForeColor = System.Drawing.Color.Red
        Me.lbl_h_bh.Location = New System.Drawing.Point(2, 16)
        Me.lbl_h_bh.Name = "lbl_h_bh"
        Me.lbl_h_bh.Size = New System.Drawing.Size(61, 13)
        Me.lbl_h_bh.TabIndex = 52
        Me.lbl_h_bh.Text = "Bill Heads"
        '
        'll_status
        '
        Me.ll_status.AutoSize = True
        Me.ll_status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.[Bold], System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ll_status.Location = New System.Drawing.Point(470, 244)
        Me.ll_status.Name = "ll_status"
        Me.ll_status.Size = New System.Drawing.Size(16, 13)
        Me.ll_status.TabIndex = 51
        Me.ll_status.TabStop = True
        Me.ll_status.Text = "#"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(408, 244)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(47, 13)
        Me.Label34.TabIndex = 50
        Me.Label34.Text = "Status:"
        '
        'lbl_days
        '
        Me.lbl_days.AutoSize = True
        Me.lbl_days.Location = New System.Drawing.Point(288, 244)
        Me.lbl_days.Name = "lbl_days"
        Me.lbl_days.Size = New System.Drawing.Size(13, 13)
        Me.lbl_days.TabIndex = 49
        Me.lbl_days.Text = "0"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(187, 244)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(38, 13)
        Me.Label29.TabIndex = 48
        Me.Label29.Text = "Days:"
        '
        'lbl_tal
        '
        Me.lbl_tal.AutoSize = True
        Me.lbl_tal.Location = New System.Drawing.Point(470, 227)
        Me.lbl_tal.Name = "lbl_tal"
        Me.lbl_tal.Size = New System.Drawing.Size(29, 13)
        Me.lbl_tal.TabIndex = 47
        Me.lbl_tal.Text = "0.00"
        '
        'lbl_al
        '
        Me.lbl_al.AutoSize = True
        Me.lbl_al.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_al.Location = New System.Drawing.Point(408, 227)
        Me.lbl_al.Name = "lbl_al"
        Me.lbl_al.Size = New System.Drawing.Size(56, 13)
        Me.lbl_al.TabIndex = 46
        Me.lbl_al.Text = "Total AL:"
        '
        'lbl_rgpd
        '
        Me.lbl_rgpd.AutoSize = True
        Me.lbl_rgpd.Location = New System.Drawing.Point(288, 227)
        Me.lbl_rgpd.Name = "lbl_rgpd"
        Me.lbl_rgpd.Size = New System.Drawing.Size(29, 13)
        Me.lbl_rgpd.TabIndex = 45
        Me.lbl_rgpd.Text = "0.00"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(187, 227)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(85, 13)
        Me.Label31.TabIndex = 44
        Me.Label31.Text = "Total RG Paid:"
        '
        'lbl_rg
        '
        Me.lbl_rg.AutoSize = True
        Me.lbl_rg.Location = New System.Drawing.Point(91, 227)
        Me.lbl_rg.Name = "lbl_rg"
        Me.lbl_rg.Size = New System.Drawing.Size(29, 13)
        Me.lbl_rg.TabIndex = 43
        Me.lbl_rg.Text = "0.00"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(2, 227)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(58, 13)
        Me.Label33.TabIndex = 42
        Me.Label33.Text = "Total RG:"
        '
        'lbl_paid
        '
        Me.lbl_paid.AutoSize = True
        Me.lbl_paid.Location = New System.Drawing.Point(470, 210)
        Me.lbl_paid.Name = "lbl_paid"
        Me.lbl_paid.Size = New System.Drawing.Size(29, 13)
        Me.lbl_paid.TabIndex = 41
        Me.lbl_paid.Text = "0.00"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(408, 210)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(34, 13)
        Me.Label27.TabIndex = 40
        Me.Label27.Text = "Paid:"
        '
        'lbl_freight
        '
        Me.lbl_freight.AutoSize = True
        Me.lbl_freight.Location = New System.Drawing.Point(470, 166)
        Me.lbl_freight.Name = "lbl_freight"
        Me.lbl_freight.Size = New System.Drawing.Size(29, 13)
        Me.lbl_freight.TabIndex = 39
        Me.lbl_freight.Text = "0.00"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(408, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "Freight:"
        '
        'lbl_weiht
        '
        Me.lbl_weiht.AutoSize = True
        Me.lbl_weiht.Location = New System.Drawing.Point(288, 166)
        Me.lbl_weiht.Name = "lbl_weiht"
        Me.lbl_weiht.Size = New System.Drawing.Size(35, 13)
        Me.lbl_weiht.TabIndex = 37
        Me.lbl_weiht.Text = "0.000"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(187, 166)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(50, 13)
        Me.Label28.TabIndex = 36
        Me.Label28.Text = "Weight:"
        '
        'lbl_cases
        '
        Me.lbl_cases.AutoSize = True
        Me.lbl_cases.Location = New System.Drawing.Point(91, 166)
        Me.lbl_cases.Name = "lbl_cases"
        Me.lbl_cases.Size = New System.Drawing.Size(15, 13)
        Me.lbl_cases.TabIndex = 35
        Me.lbl_cases.Text = "#"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(2, 166)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(43, 13)
        Me.Label30.TabIndex = 34
        Me.Label30.Text = "Cases:"
        '
        'lbl_caseno
        '
        Me.lbl_caseno.AutoSize = True
        Me.lbl_caseno.Location = New System.Drawing.Point(470, 150)
        Me.lbl_caseno.Name = "lbl_caseno"
        Me.lbl_caseno.Size = New System.Drawing.Size(15, 13)
        Me.lbl_caseno.TabIndex = 33
        Me.lbl_caseno.Text = "#"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(408, 150)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(57, 13)
        Me.Label26.TabIndex = 32
        Me.Label26.Text = "Case No.:"
        '
        'lbl_lrdt
        '
        Me.lbl_lrdt.AutoSize = True
        Me.lbl_lrdt.Location = New System.Drawing.Point(288, 150)
        Me.lbl_lrdt.Name = "lbl_lrdt"
        Me.lbl_lrdt.Size = New System.Drawing.Size(79, 13)
        Me.lbl_lrdt.TabIndex = 31
        Me.lbl_lrdt.Text = "##/##/####"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(187, 150)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(54, 13)
        Me.Label25.TabIndex = 30
        Me.Label25.Text = "LR Date:"
        '
        'lbl_lrn
        '
        Me.lbl_lrn.AutoSize = True
        Me.lbl_lrn.Location = New System.Drawing.Point(91, 150)
        Me.lbl_lrn.Name = "lbl_lrn"
        Me.lbl_lrn.Size = New System.Drawing.Size(15, 13)
        Me.lbl_lrn.TabIndex = 29
        Me.lbl_lrn.Text = "#"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(2, 150)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(71, 13)
        Me.Label24.TabIndex = 28
        Me.Label24.Text = "LR Number:"
        '
        'lbl_transport
        '
        Me.lbl_transport.AutoSize = True
        Me.lbl_transport.Location = New System.Drawing.Point(91, 132)
        Me.lbl_transport.Name = "lbl_transport"
        Me.lbl_transport.Size = New System.Drawing.Size(15, 13)
        Me.lbl_transport.TabIndex = 27
        Me.lbl_transport.Text = "#"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(2, 132)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(78, 13)
        Me.Label23.TabIndex = 26
        Me.Label23.Text = "Transporter:"
        '
        'lbl_haste
        '
        Me.lbl_haste.AutoSize = True
        Me.lbl_haste.Location = New System.Drawing.Point(91, 115)
        Me.lbl_haste.Name = "lbl_haste"
        Me.lbl_haste.Size = New System.Drawing.Size(15, 13)
        Me.lbl_haste.TabIndex = 25
        Me.lbl_haste.Text = "#"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(2, 115)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(43, 13)
        Me.Label22.TabIndex = 24
        Me.Label22.Text = "Haste:"
        '
        'lbl_broker
        '
        Me.lbl_broker.AutoSize = True
        Me.lbl_broker.Location = New System.Drawing.Point(91, 98)
        Me.lbl_broker.Name = "lbl_broker"
        Me.lbl_broker.Size = New System.Drawing.Size(15, 13)
        Me.lbl_broker.TabIndex = 23
        Me.lbl_broker.Text = "#"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(2, 98)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 13)
        Me.Label21.TabIndex = 22
        Me.Label21.Text = "Broker:"
        '
        'lbl_totqty
        '
        Me.lbl_totqty.AutoSize = True
        Me.lbl_totqty.Location = New System.Drawing.Point(470, 54)
        Me.lbl_totqty.Name = "lbl_totqty"
        Me.lbl_totqty.Size = New System.Drawing.Size(35, 13)
        Me.lbl_totqty.TabIndex = 19
        Me.lbl_totqty.Text = "0.000"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(408, 54)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(62, 13)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Total Qty:"
        '
        'lbl_totpcs
        '
        Me.lbl_totpcs.AutoSize = True
        Me.lbl_totpcs.Location = New System.Drawing.Point(288, 54)
        Me.lbl_totpcs.Name = "lbl_totpcs"
        Me.lbl_totpcs.Size = New System.Drawing.Size(13, 13)
        Me.lbl_totpcs.TabIndex = 17
        Me.lbl_totpcs.Text = "0"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(187, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(61, 13)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "Total Pcs:"
        '
        'lbl_gamt
        '
        Me.lbl_gamt.AutoSize = True
        Me.lbl_gamt.Location = New System.Drawing.Point(288, 210)
        Me.lbl_gamt.Name = "lbl_gamt"
        Me.lbl_gamt.Size = New System.Drawing.Size(29, 13)
        Me.lbl_gamt.TabIndex = 15
        Me.lbl_gamt.Text = "0.00"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(187, 210)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(90, 13)
        Me.Label19.TabIndex = 14
        Me.Label19.Text = "Gross Amount:"
        '
        'lbl_netamt
        '
        Me.lbl_netamt.AutoSize = True
        Me.lbl_netamt.Location = New System.Drawing.Point(91, 210)
        Me.lbl_netamt.Name = "lbl_netamt"
        Me.lbl_netamt.Size = New System.Drawing.Size(29, 13)
        Me.lbl_netamt.TabIndex = 13
        Me.lbl_netamt.Text = "0.00"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(2, 210)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "NET Amount:"
        '
        'lbl_bdate
        '
        Me.lbl_bdate.AutoSize = True
        Me.lbl_bdate.Location = New System.Drawing.Point(470, 35)
        Me.lbl_bdate.Name = "lbl_bdate"
        Me.lbl_bdate.Size = New System.Drawing.Size(79, 13)
        Me.lbl_bdate.TabIndex = 9
        Me.lbl_bdate.Text = "##/##/####"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(408, 35)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Bill Date:"
        '
        'll_bill
        '
        Me.ll_bill.AutoSize = True
        Me.ll_bill.Location = New System.Drawing.Point(91, 54)
        Me.ll_bill.Name = "ll_bill"
        Me.ll_bill.Size = New System.Drawing.Size(15, 13)
        Me.ll_bill.TabIndex = 7
        Me.ll_bill.TabStop = True
        Me.ll_bill.Text = "#"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(2, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Bill:"
        '
        'll_voucher
        '
        Me.ll_voucher.AutoSize = True
        Me.ll_voucher.Location = New System.Drawing.Point(91, 35)
        Me.ll_voucher.Name = "ll_voucher"
        Me.ll_voucher.Size = New System.Drawing.Size(15, 13)
        Me.ll_voucher.TabIndex = 5
        Me.ll_voucher.TabStop = True
        Me.ll_voucher.Text = "#"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Voucher:"
        '
        'lbl_challn
        '
        Me.lbl_challn.AutoSize = True
        Me.lbl_challn.Location = New System.Drawing.Point(288, 35)
        Me.lbl_challn.Name = "lbl_challn"
        Me.lbl_challn.Size = New System.Drawing.Size(15, 13)
        Me.lbl_challn.TabIndex = 3
        Me.lbl_challn.Text = "#"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(187, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Challan:"
        '
        'tp_detail
        '
        Me.tp_detail.Controls.Add(Me.chkbx_summ)
        Me.tp_detail.Location = New System.Drawing.Point(4, 22)
        Me.tp_detail.Name = "tp_detail"
        Me.tp_detail.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_detail.Size = New System.Drawing.Size(557, 341)
        Me.tp_detail.TabIndex = 1
        Me.tp_detail.Text = "Detail"
        Me.tp_detail.UseVisualStyleBackColor = True
        '
        'chkbx_summ
        '
        Me.chkbx_summ.AutoSize = True
        Me.chkbx_summ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbx_summ.ForeColor = System.Drawing.Color.Red
        Me.chkbx_summ.Location = New System.Drawing.Point(5, 6)
        Me.chkbx_summ.Name = "chkbx_summ"
        Me.chkbx_summ.Size = New System.Drawing.Size(140, 17)
        Me.chkbx_summ.TabIndex = 7
        Me.chkbx_summ.Text = "Summerized entries"
        Me.chkbx_summ.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(206, 7)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(59, 13)
        Me.LinkLabel1.TabIndex = 7
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "LinkLabel1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(177, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(23, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Bill:"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(91, 7)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(59, 13)
        Me.LinkLabel2.TabIndex = 5
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "LinkLabel1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(2, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Voucher:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(339, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Label6"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(287, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Challan:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(91, 132)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(39, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Label6"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 132)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Menu Account:"
        '
        'bhistofrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 504)
        Me.Controls.Add(Me.tc)
        Me.Controls.Add(Me.btn_Print)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "bhistofrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "bhistofrm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tc.ResumeLayout(False)
        Me.tp_gen.ResumeLayout(False)
        Me.tp_gen.PerformLayout()
        Me.tp_detail.ResumeLayout(False)
        Me.tp_detail.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_party As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_bill As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_code As System.Windows.Forms.TextBox
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents rb_sale As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rb_putch As System.Windows.Forms.RadioButton
    Friend WithEvents probar As System.Windows.Forms.ProgressBar
    Friend WithEvents btn_gethist As System.Windows.Forms.Button
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents tc As System.Windows.Forms.TabControl
    Friend WithEvents tp_gen As System.Windows.Forms.TabPage
    Friend WithEvents tp_detail As System.Windows.Forms.TabPage
    Friend WithEvents chkbx_summ As System.Windows.Forms.CheckBox
    Friend WithEvents ll_bill As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ll_voucher As System.Windows.Forms.LinkLabel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbl_challn As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_bdate As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_netamt As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbl_gamt As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lbl_totpcs As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbl_totqty As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lbl_broker As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lbl_transport As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lbl_haste As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lbl_lrdt As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lbl_lrn As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lbl_caseno As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lbl_freight As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_weiht As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lbl_cases As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lbl_paid As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lbl_tal As System.Windows.Forms.Label
    Friend WithEvents lbl_al As System.Windows.Forms.Label
    Friend WithEvents lbl_rgpd As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lbl_rg As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lbl_days As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents ll_status As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_h_bh As System.Windows.Forms.Label
    Friend WithEvents lbl_h_misc As System.Windows.Forms.Label
    Friend WithEvents lbl_h_stats As System.Windows.Forms.Label
    Friend WithEvents lbl_h_menu As System.Windows.Forms.Label
    Friend WithEvents lbl_m_name As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lbl_m_ac As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lbl_balance As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
End Class
