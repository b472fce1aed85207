Partial Class msform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(msform))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txt_account = New System.Windows.Forms.TextBox()
        Me.txt_voucher = New System.Windows.Forms.TextBox()
        Me.gp_account = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gp_voucher = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gp_entry = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lbl_pro_msg = New System.Windows.Forms.Label()
        Me.probar = New System.Windows.Forms.ProgressBar()
        Me.flx_ETotals = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_save = New System.Windows.Forms.Button()
        Me.btn_refresh = New System.Windows.Forms.Button()
        Me.btn_print = New System.Windows.Forms.Button()
        Me.gp_help = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_GrdEditor = New System.Windows.Forms.TextBox()
        Me.mtex_vhdt = New System.Windows.Forms.MaskedTextBox()
        Me.gp_ac_tips = New Infragistics.Win.Misc.UltraGroupBox()
        Me.pnl_ac_tip_2 = New Infragistics.Win.Misc.UltraPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_balance = New System.Windows.Forms.Label()
        Me.lbl_act_bal = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_code = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_city = New System.Windows.Forms.Label()
        Me.lbl_group = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_address = New System.Windows.Forms.Label()
        Me.pnl_ac_tip_1 = New Infragistics.Win.Misc.UltraPanel()
        Me.pic_ac_tip = New System.Windows.Forms.PictureBox()
        CType(Me.gp_account, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_account.SuspendLayout()
        CType(Me.gp_voucher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_voucher.SuspendLayout()
        CType(Me.gp_entry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_entry.SuspendLayout()
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_entry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_help, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_help.SuspendLayout()
        CType(Me.gp_ac_tips, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_ac_tips.SuspendLayout()
        Me.pnl_ac_tip_2.ClientArea.SuspendLayout()
        Me.pnl_ac_tip_2.SuspendLayout()
        Me.pnl_ac_tip_1.ClientArea.SuspendLayout()
        Me.pnl_ac_tip_1.SuspendLayout()
        CType(Me.pic_ac_tip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_account
        '
        Me.txt_account.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_account.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_account.Location = New System.Drawing.Point(6, 24)
        Me.txt_account.Name = "txt_account"
        Me.txt_account.Size = New System.Drawing.Size(348, 23)
        Me.txt_account.TabIndex = 1
        '
        'txt_voucher
        '
        Me.txt_voucher.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_voucher.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_voucher.Location = New System.Drawing.Point(6, 24)
        Me.txt_voucher.Name = "txt_voucher"
        Me.txt_voucher.Size = New System.Drawing.Size(103, 23)
        Me.txt_voucher.TabIndex = 1
        '
        'gp_account
        '
        Me.gp_account.Controls.Add(Me.txt_account)
        Me.gp_account.Location = New System.Drawing.Point(12, 14)
        Me.gp_account.Name = "gp_account"
        Me.gp_account.Size = New System.Drawing.Size(360, 57)
        Me.gp_account.TabIndex = 0
        Me.gp_account.Text = "Sale Account"
        Me.gp_account.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'gp_voucher
        '
        Me.gp_voucher.Controls.Add(Me.txt_voucher)
        Me.gp_voucher.Location = New System.Drawing.Point(396, 14)
        Me.gp_voucher.Name = "gp_voucher"
        Me.gp_voucher.Size = New System.Drawing.Size(116, 57)
        Me.gp_voucher.TabIndex = 1
        Me.gp_voucher.Text = "Voucher for Edit"
        Me.gp_voucher.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'gp_entry
        '
        Me.gp_entry.Controls.Add(Me.lbl_pro_msg)
        Me.gp_entry.Controls.Add(Me.probar)
        Me.gp_entry.Controls.Add(Me.flx_ETotals)
        Me.gp_entry.Controls.Add(Me.flx_entry)
        Me.gp_entry.Location = New System.Drawing.Point(12, 78)
        Me.gp_entry.Name = "gp_entry"
        Me.gp_entry.Size = New System.Drawing.Size(797, 168)
        Me.gp_entry.TabIndex = 2
        Me.gp_entry.Text = "Sale Bill Entries"
        Me.gp_entry.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'lbl_pro_msg
        '
        Me.lbl_pro_msg.AutoSize = True
        Me.lbl_pro_msg.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pro_msg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pro_msg.ForeColor = System.Drawing.Color.Crimson
        Me.lbl_pro_msg.Location = New System.Drawing.Point(183, 2)
        Me.lbl_pro_msg.Name = "lbl_pro_msg"
        Me.lbl_pro_msg.Size = New System.Drawing.Size(50, 14)
        Me.lbl_pro_msg.TabIndex = 14
        Me.lbl_pro_msg.Text = "Saving.."
        '
        'probar
        '
        Me.probar.Location = New System.Drawing.Point(237, 2)
        Me.probar.Name = "probar"
        Me.probar.Size = New System.Drawing.Size(183, 15)
        Me.probar.TabIndex = 14
        '
        'flx_ETotals
        '
        Me.flx_ETotals.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_ETotals.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_ETotals.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.flx_ETotals.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flx_ETotals.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_ETotals.Location = New System.Drawing.Point(6, 133)
        Me.flx_ETotals.Name = "flx_ETotals"
        Me.flx_ETotals.Rows.Count = 1
        Me.flx_ETotals.Rows.DefaultSize = 22
        Me.flx_ETotals.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.flx_ETotals.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_ETotals.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_ETotals.Size = New System.Drawing.Size(318, 25)
        Me.flx_ETotals.StyleInfo = resources.GetString("flx_ETotals.StyleInfo")
        Me.flx_ETotals.TabIndex = 18
        Me.flx_ETotals.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_entry
        '
        Me.flx_entry.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_entry.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.flx_entry.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flx_entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_entry.Location = New System.Drawing.Point(6, 24)
        Me.flx_entry.Name = "flx_entry"
        Me.flx_entry.Rows.DefaultSize = 22
        Me.flx_entry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_entry.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_entry.Size = New System.Drawing.Size(194, 101)
        Me.flx_entry.StyleInfo = resources.GetString("flx_entry.StyleInfo")
        Me.flx_entry.TabIndex = 17
        Me.flx_entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(732, 435)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(120, 32)
        Me.btn_close.TabIndex = 4
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.Location = New System.Drawing.Point(606, 435)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(120, 32)
        Me.btn_save.TabIndex = 3
        Me.btn_save.Text = "&Save [Ctrl+S]"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'btn_refresh
        '
        Me.btn_refresh.Location = New System.Drawing.Point(354, 435)
        Me.btn_refresh.Name = "btn_refresh"
        Me.btn_refresh.Size = New System.Drawing.Size(120, 32)
        Me.btn_refresh.TabIndex = 6
        Me.btn_refresh.Text = "&Refresh [F5]"
        Me.btn_refresh.UseVisualStyleBackColor = True
        '
        'btn_print
        '
        Me.btn_print.Location = New System.Drawing.Point(480, 435)
        Me.btn_print.Name = "btn_print"
        Me.btn_print.Size = New System.Drawing.Size(120, 32)
        Me.btn_print.TabIndex = 5
        Me.btn_print.Text = "&Print [Ctrl+P]"
        Me.btn_print.UseVisualStyleBackColor = True
        '
        'gp_help
        '
        Me.gp_help.Controls.Add(Me.Label2)
        Me.gp_help.Controls.Add(Me.Label1)
        Me.gp_help.Location = New System.Drawing.Point(518, 14)
        Me.gp_help.Name = "gp_help"
        Me.gp_help.Size = New System.Drawing.Size(354, 57)
        Me.gp_help.TabIndex = 9
        Me.gp_help.Text = "Help Keys"
        Me.gp_help.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(339, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "F9 - Closes the entry | Ctrl+S - Saves Current Row Voucher"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(370, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "INS - Inserts New Row | Shift+Del - Removes Data Row/Voucher"
        '
        'txt_GrdEditor
        '
        Me.txt_GrdEditor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_GrdEditor.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_GrdEditor.Location = New System.Drawing.Point(18, 419)
        Me.txt_GrdEditor.Name = "txt_GrdEditor"
        Me.txt_GrdEditor.Size = New System.Drawing.Size(102, 23)
        Me.txt_GrdEditor.TabIndex = 12
        Me.txt_GrdEditor.Visible = False
        '
        'mtex_vhdt
        '
        Me.mtex_vhdt.BeepOnError = True
        Me.mtex_vhdt.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtex_vhdt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.mtex_vhdt.Location = New System.Drawing.Point(18, 390)
        Me.mtex_vhdt.Mask = "00/00/0000"
        Me.mtex_vhdt.Name = "mtex_vhdt"
        Me.mtex_vhdt.Size = New System.Drawing.Size(79, 23)
        Me.mtex_vhdt.TabIndex = 13
        Me.mtex_vhdt.ValidatingType = GetType(Date)
        Me.mtex_vhdt.Visible = False
        '
        'gp_ac_tips
        '
        Me.gp_ac_tips.Controls.Add(Me.pnl_ac_tip_2)
        Me.gp_ac_tips.Controls.Add(Me.pnl_ac_tip_1)
        Me.gp_ac_tips.Location = New System.Drawing.Point(212, 267)
        Me.gp_ac_tips.Name = "gp_ac_tips"
        Me.gp_ac_tips.Size = New System.Drawing.Size(366, 145)
        Me.gp_ac_tips.TabIndex = 27
        Me.gp_ac_tips.Text = "Account Tips"
        Me.gp_ac_tips.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'pnl_ac_tip_2
        '
        Appearance1.BackColor = System.Drawing.Color.White
        Me.pnl_ac_tip_2.Appearance = Appearance1
        '
        'pnl_ac_tip_2.ClientArea
        '
        Me.pnl_ac_tip_2.ClientArea.Controls.Add(Me.Label3)
        Me.pnl_ac_tip_2.ClientArea.Controls.Add(Me.lbl_balance)
        Me.pnl_ac_tip_2.ClientArea.Controls.Add(Me.lbl_act_bal)
        Me.pnl_ac_tip_2.ClientArea.Controls.Add(Me.Label4)
        Me.pnl_ac_tip_2.ClientArea.Controls.Add(Me.lbl_code)
        Me.pnl_ac_tip_2.ClientArea.Controls.Add(Me.Label6)
        Me.pnl_ac_tip_2.ClientArea.Controls.Add(Me.lbl_city)
        Me.pnl_ac_tip_2.ClientArea.Controls.Add(Me.lbl_group)
        Me.pnl_ac_tip_2.ClientArea.Controls.Add(Me.Label5)
        Me.pnl_ac_tip_2.ClientArea.Controls.Add(Me.lbl_address)
        Me.pnl_ac_tip_2.Location = New System.Drawing.Point(24, 11)
        Me.pnl_ac_tip_2.Name = "pnl_ac_tip_2"
        Me.pnl_ac_tip_2.Size = New System.Drawing.Size(275, 114)
        Me.pnl_ac_tip_2.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(4, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 16)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Code:"
        '
        'lbl_balance
        '
        Me.lbl_balance.AutoSize = True
        Me.lbl_balance.BackColor = System.Drawing.Color.Transparent
        Me.lbl_balance.Location = New System.Drawing.Point(76, 90)
        Me.lbl_balance.Name = "lbl_balance"
        Me.lbl_balance.Size = New System.Drawing.Size(33, 16)
        Me.lbl_balance.TabIndex = 35
        Me.lbl_balance.Text = "0.00"
        Me.lbl_balance.UseMnemonic = False
        '
        'lbl_act_bal
        '
        Me.lbl_act_bal.AutoSize = True
        Me.lbl_act_bal.BackColor = System.Drawing.Color.Transparent
        Me.lbl_act_bal.Location = New System.Drawing.Point(4, 90)
        Me.lbl_act_bal.Name = "lbl_act_bal"
        Me.lbl_act_bal.Size = New System.Drawing.Size(57, 16)
        Me.lbl_act_bal.TabIndex = 30
        Me.lbl_act_bal.Text = "Balance:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(4, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 16)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Group:"
        '
        'lbl_code
        '
        Me.lbl_code.AutoSize = True
        Me.lbl_code.BackColor = System.Drawing.Color.Transparent
        Me.lbl_code.Location = New System.Drawing.Point(76, 1)
        Me.lbl_code.Name = "lbl_code"
        Me.lbl_code.Size = New System.Drawing.Size(42, 16)
        Me.lbl_code.TabIndex = 31
        Me.lbl_code.Text = "Code:"
        Me.lbl_code.UseMnemonic = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(4, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 16)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "City:"
        '
        'lbl_city
        '
        Me.lbl_city.AutoSize = True
        Me.lbl_city.BackColor = System.Drawing.Color.Transparent
        Me.lbl_city.Location = New System.Drawing.Point(76, 64)
        Me.lbl_city.Name = "lbl_city"
        Me.lbl_city.Size = New System.Drawing.Size(42, 16)
        Me.lbl_city.TabIndex = 34
        Me.lbl_city.Text = "Code:"
        Me.lbl_city.UseMnemonic = False
        '
        'lbl_group
        '
        Me.lbl_group.AutoSize = True
        Me.lbl_group.BackColor = System.Drawing.Color.Transparent
        Me.lbl_group.Location = New System.Drawing.Point(76, 22)
        Me.lbl_group.Name = "lbl_group"
        Me.lbl_group.Size = New System.Drawing.Size(42, 16)
        Me.lbl_group.TabIndex = 32
        Me.lbl_group.Text = "Code:"
        Me.lbl_group.UseMnemonic = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(4, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 16)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Address:"
        '
        'lbl_address
        '
        Me.lbl_address.AutoSize = True
        Me.lbl_address.BackColor = System.Drawing.Color.Transparent
        Me.lbl_address.Location = New System.Drawing.Point(76, 43)
        Me.lbl_address.Name = "lbl_address"
        Me.lbl_address.Size = New System.Drawing.Size(42, 16)
        Me.lbl_address.TabIndex = 33
        Me.lbl_address.Text = "Code:"
        Me.lbl_address.UseMnemonic = False
        '
        'pnl_ac_tip_1
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Me.pnl_ac_tip_1.Appearance = Appearance2
        '
        'pnl_ac_tip_1.ClientArea
        '
        Me.pnl_ac_tip_1.ClientArea.Controls.Add(Me.pic_ac_tip)
        Me.pnl_ac_tip_1.Location = New System.Drawing.Point(5, 25)
        Me.pnl_ac_tip_1.Name = "pnl_ac_tip_1"
        Me.pnl_ac_tip_1.Size = New System.Drawing.Size(275, 114)
        Me.pnl_ac_tip_1.TabIndex = 0
        '
        'pic_ac_tip
        '
        Me.pic_ac_tip.Location = New System.Drawing.Point(113, 32)
        Me.pic_ac_tip.Name = "pic_ac_tip"
        Me.pic_ac_tip.Size = New System.Drawing.Size(48, 55)
        Me.pic_ac_tip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_ac_tip.TabIndex = 0
        Me.pic_ac_tip.TabStop = False
        '
        'msform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(910, 526)
        Me.Controls.Add(Me.gp_ac_tips)
        Me.Controls.Add(Me.mtex_vhdt)
        Me.Controls.Add(Me.txt_GrdEditor)
        Me.Controls.Add(Me.gp_help)
        Me.Controls.Add(Me.btn_print)
        Me.Controls.Add(Me.btn_refresh)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.gp_entry)
        Me.Controls.Add(Me.gp_voucher)
        Me.Controls.Add(Me.gp_account)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "msform"
        Me.ShowInTaskbar = False
        Me.Text = "msform"
        CType(Me.gp_account, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_account.ResumeLayout(False)
        Me.gp_account.PerformLayout()
        CType(Me.gp_voucher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_voucher.ResumeLayout(False)
        Me.gp_voucher.PerformLayout()
        CType(Me.gp_entry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_entry.ResumeLayout(False)
        Me.gp_entry.PerformLayout()
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_entry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_help, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_help.ResumeLayout(False)
        Me.gp_help.PerformLayout()
        CType(Me.gp_ac_tips, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_ac_tips.ResumeLayout(False)
        Me.pnl_ac_tip_2.ClientArea.ResumeLayout(False)
        Me.pnl_ac_tip_2.ClientArea.PerformLayout()
        Me.pnl_ac_tip_2.ResumeLayout(False)
        Me.pnl_ac_tip_1.ClientArea.ResumeLayout(False)
        Me.pnl_ac_tip_1.ResumeLayout(False)
        CType(Me.pic_ac_tip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_account As System.Windows.Forms.TextBox
    Friend WithEvents txt_voucher As System.Windows.Forms.TextBox
    Friend WithEvents gp_account As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_voucher As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_entry As Infragistics.Win.Misc.UltraGroupBox
End Class
