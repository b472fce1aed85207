Partial Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReceiptShortForm))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txt_bal = New System.Windows.Forms.TextBox
        Me.lbl_bal = New System.Windows.Forms.Label
        Me.txt_acno = New System.Windows.Forms.TextBox
        Me.lbl_acno = New System.Windows.Forms.Label
        Me.txt_vno = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbl_vhdt = New System.Windows.Forms.Label
        Me.DateMaskedBox = New System.Windows.Forms.MaskedTextBox
        Me.txt_Slip = New System.Windows.Forms.TextBox
        Me.lbl_Slip = New System.Windows.Forms.Label
        Me.txt_mainac = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.flx_main = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btn_Print = New System.Windows.Forms.Button
        Me.btn_Save = New System.Windows.Forms.Button
        Me.btn_Close = New System.Windows.Forms.Button
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider
        Me.flx_bills_entries = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.msk_dt = New System.Windows.Forms.MaskedTextBox
        Me.flx_old_recipts = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_rec_entry = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lbl_bills = New System.Windows.Forms.Label
        Me.lbl_previous = New System.Windows.Forms.Label
        Me.lbl_receips = New System.Windows.Forms.Label
        Me.pnl_chbill = New System.Windows.Forms.Panel
        Me.txt_newpartycode = New System.Windows.Forms.TextBox
        Me.txt_pcode = New System.Windows.Forms.TextBox
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.txt_newparty = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_cparty = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_billno = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbl_pnlhead = New System.Windows.Forms.Label
        Me.flx_billdata = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_pre_addless = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lbl_lstbillal = New System.Windows.Forms.Label
        Me.btn_next = New System.Windows.Forms.Button
        Me.btn_prev = New System.Windows.Forms.Button
        Me.chk_movparty = New System.Windows.Forms.CheckBox
        Me.rb_movslips = New System.Windows.Forms.RadioButton
        Me.MoveVouchersRadio = New System.Windows.Forms.RadioButton
        Me.pnl_acinfo = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lbl_INF_dhara = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.lbl_intrate = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.lbl_remarks = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.lbl_phone = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lbl_trans = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.LBL_DISCTRICT = New System.Windows.Forms.Label
        Me.ExceptionNoLabel = New System.Windows.Forms.Label
        Me.TinLabel = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.PanLabel = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.LBL_BROKER = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.LBL_CODE = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.LBL_ADDRESS = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.LBL_PARTY_INFO = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.gp_cheque = New Infragistics.Win.Misc.UltraGroupBox
        Me.AmountLabel = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lbl_vher = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lbl_party = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.CompanyLabel = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ll_cancel = New System.Windows.Forms.LinkLabel
        Me.ll_regent = New System.Windows.Forms.LinkLabel
        Me.ll_open = New System.Windows.Forms.LinkLabel
        Me.lbl_chq_msg = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.flx_main, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_bills_entries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_old_recipts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_rec_entry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_chbill.SuspendLayout()
        CType(Me.flx_billdata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_pre_addless, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_acinfo.SuspendLayout()
        CType(Me.gp_cheque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_cheque.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_bal)
        Me.GroupBox1.Controls.Add(Me.lbl_bal)
        Me.GroupBox1.Controls.Add(Me.txt_acno)
        Me.GroupBox1.Controls.Add(Me.lbl_acno)
        Me.GroupBox1.Controls.Add(Me.txt_vno)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lbl_vhdt)
        Me.GroupBox1.Controls.Add(Me.DateMaskedBox)
        Me.GroupBox1.Controls.Add(Me.txt_Slip)
        Me.GroupBox1.Controls.Add(Me.lbl_Slip)
        Me.GroupBox1.Controls.Add(Me.txt_mainac)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Red
        Me.GroupBox1.Location = New System.Drawing.Point(4, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(941, 45)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Receipt [Press Ctrl+F1 to Change the Party of a Bill]"
        '
        'txt_bal
        '
        Me.txt_bal.BackColor = System.Drawing.Color.White
        Me.txt_bal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_bal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_bal.ForeColor = System.Drawing.Color.Blue
        Me.txt_bal.Location = New System.Drawing.Point(889, 18)
        Me.txt_bal.Name = "txt_bal"
        Me.txt_bal.ReadOnly = True
        Me.txt_bal.Size = New System.Drawing.Size(52, 22)
        Me.txt_bal.TabIndex = 14
        Me.txt_bal.TabStop = False
        Me.txt_bal.Text = "0.00"
        Me.txt_bal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_bal
        '
        Me.lbl_bal.AutoSize = True
        Me.lbl_bal.Location = New System.Drawing.Point(844, 21)
        Me.lbl_bal.Name = "lbl_bal"
        Me.lbl_bal.Size = New System.Drawing.Size(48, 13)
        Me.lbl_bal.TabIndex = 13
        Me.lbl_bal.Text = "Balance:"
        '
        'txt_acno
        '
        Me.txt_acno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_acno.Location = New System.Drawing.Point(737, 18)
        Me.txt_acno.Name = "txt_acno"
        Me.txt_acno.Size = New System.Drawing.Size(101, 21)
        Me.txt_acno.TabIndex = 4
        Me.txt_acno.TabStop = False
        '
        'lbl_acno
        '
        Me.lbl_acno.AutoSize = True
        Me.lbl_acno.Location = New System.Drawing.Point(682, 21)
        Me.lbl_acno.Name = "lbl_acno"
        Me.lbl_acno.Size = New System.Drawing.Size(49, 13)
        Me.lbl_acno.TabIndex = 12
        Me.lbl_acno.Text = "A/C No.:"
        '
        'txt_vno
        '
        Me.txt_vno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_vno.Location = New System.Drawing.Point(583, 18)
        Me.txt_vno.MaxLength = 15
        Me.txt_vno.Name = "txt_vno"
        Me.txt_vno.Size = New System.Drawing.Size(93, 21)
        Me.txt_vno.TabIndex = 3
        Me.txt_vno.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(532, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "&Voucher:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_vhdt
        '
        Me.lbl_vhdt.AutoSize = True
        Me.lbl_vhdt.Location = New System.Drawing.Point(416, 21)
        Me.lbl_vhdt.Name = "lbl_vhdt"
        Me.lbl_vhdt.Size = New System.Drawing.Size(34, 13)
        Me.lbl_vhdt.TabIndex = 9
        Me.lbl_vhdt.Text = "Date:"
        Me.lbl_vhdt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateMaskedBox
        '
        Me.DateMaskedBox.Location = New System.Drawing.Point(455, 18)
        Me.DateMaskedBox.Mask = "00/00/0000"
        Me.DateMaskedBox.Name = "msk_sdt"
        Me.DateMaskedBox.Size = New System.Drawing.Size(70, 21)
        Me.DateMaskedBox.TabIndex = 2
        Me.DateMaskedBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DateMaskedBox.ValidatingType = GetType(Date)
        '
        'txt_Slip
        '
        Me.txt_Slip.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Slip.Location = New System.Drawing.Point(323, 18)
        Me.txt_Slip.MaxLength = 15
        Me.txt_Slip.Name = "txt_Slip"
        Me.txt_Slip.Size = New System.Drawing.Size(83, 21)
        Me.txt_Slip.TabIndex = 1
        '
        'lbl_Slip
        '
        Me.lbl_Slip.AutoSize = True
        Me.lbl_Slip.Location = New System.Drawing.Point(290, 21)
        Me.lbl_Slip.Name = "lbl_Slip"
        Me.lbl_Slip.Size = New System.Drawing.Size(27, 13)
        Me.lbl_Slip.TabIndex = 7
        Me.lbl_Slip.Text = "Slip:"
        Me.lbl_Slip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_mainac
        '
        Me.txt_mainac.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_mainac.Location = New System.Drawing.Point(62, 18)
        Me.txt_mainac.Name = "txt_mainac"
        Me.txt_mainac.Size = New System.Drawing.Size(222, 21)
        Me.txt_mainac.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Account:"
        '
        'flx_main
        '
        Me.flx_main.BackColor = System.Drawing.Color.White
        Me.flx_main.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_main.ColumnInfo = "10,1,0,0,0,100,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.flx_main.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_main.ForeColor = System.Drawing.Color.Black
        Me.flx_main.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_main.Location = New System.Drawing.Point(4, 53)
        Me.flx_main.Name = "flx_main"
        Me.flx_main.Rows.DefaultSize = 20
        Me.flx_main.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_main.Size = New System.Drawing.Size(789, 136)
        Me.flx_main.StyleInfo = resources.GetString("flx_main.StyleInfo")
        Me.flx_main.TabIndex = 1
        Me.flx_main.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btn_Print
        '
        Me.btn_Print.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Print.ForeColor = System.Drawing.Color.Black
        Me.btn_Print.Location = New System.Drawing.Point(536, 439)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(103, 28)
        Me.btn_Print.TabIndex = 8
        Me.btn_Print.Text = "&Print [Ctrl+P]"
        Me.btn_Print.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.ForeColor = System.Drawing.Color.Black
        Me.btn_Save.Location = New System.Drawing.Point(645, 439)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(103, 28)
        Me.btn_Save.TabIndex = 6
        Me.btn_Save.Text = "&Save [Ctrl+S]"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Close.ForeColor = System.Drawing.Color.Black
        Me.btn_Close.Location = New System.Drawing.Point(761, 439)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(103, 28)
        Me.btn_Close.TabIndex = 7
        Me.btn_Close.Text = "&Close [F9]"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        Me.ErrProvdr.RightToLeft = True
        '
        'flx_bills_entries
        '
        Me.flx_bills_entries.BackColor = System.Drawing.Color.White
        Me.flx_bills_entries.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_bills_entries.ColumnInfo = "10,1,0,0,0,100,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.flx_bills_entries.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_bills_entries.ForeColor = System.Drawing.Color.Black
        Me.flx_bills_entries.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_bills_entries.Location = New System.Drawing.Point(4, 191)
        Me.flx_bills_entries.Name = "flx_bills_entries"
        Me.flx_bills_entries.Rows.DefaultSize = 20
        Me.flx_bills_entries.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_bills_entries.Size = New System.Drawing.Size(628, 160)
        Me.flx_bills_entries.StyleInfo = resources.GetString("flx_bills_entries.StyleInfo")
        Me.flx_bills_entries.TabIndex = 2
        Me.flx_bills_entries.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'msk_dt
        '
        Me.msk_dt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.msk_dt.Location = New System.Drawing.Point(4, 442)
        Me.msk_dt.Mask = "00/00/0000"
        Me.msk_dt.Name = "msk_dt"
        Me.msk_dt.Size = New System.Drawing.Size(70, 21)
        Me.msk_dt.TabIndex = 7
        Me.msk_dt.ValidatingType = GetType(Date)
        Me.msk_dt.Visible = False
        '
        'flx_old_recipts
        '
        Me.flx_old_recipts.AllowEditing = False
        Me.flx_old_recipts.BackColor = System.Drawing.Color.White
        Me.flx_old_recipts.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_old_recipts.ColumnInfo = "10,1,0,0,0,100,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.flx_old_recipts.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_old_recipts.ForeColor = System.Drawing.Color.Black
        Me.flx_old_recipts.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_old_recipts.Location = New System.Drawing.Point(271, 357)
        Me.flx_old_recipts.Name = "flx_old_recipts"
        Me.flx_old_recipts.Rows.DefaultSize = 20
        Me.flx_old_recipts.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_old_recipts.Size = New System.Drawing.Size(261, 110)
        Me.flx_old_recipts.StyleInfo = resources.GetString("flx_old_recipts.StyleInfo")
        Me.flx_old_recipts.TabIndex = 4
        Me.flx_old_recipts.TabStop = False
        Me.flx_old_recipts.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_rec_entry
        '
        Me.flx_rec_entry.BackColor = System.Drawing.Color.White
        Me.flx_rec_entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_rec_entry.ColumnInfo = "10,1,0,0,0,100,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.flx_rec_entry.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_rec_entry.ForeColor = System.Drawing.Color.Black
        Me.flx_rec_entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_rec_entry.Location = New System.Drawing.Point(4, 357)
        Me.flx_rec_entry.Name = "flx_rec_entry"
        Me.flx_rec_entry.Rows.DefaultSize = 20
        Me.flx_rec_entry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_rec_entry.Size = New System.Drawing.Size(261, 88)
        Me.flx_rec_entry.StyleInfo = resources.GetString("flx_rec_entry.StyleInfo")
        Me.flx_rec_entry.TabIndex = 3
        Me.flx_rec_entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'lbl_bills
        '
        Me.lbl_bills.AutoSize = True
        Me.lbl_bills.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_bills.ForeColor = System.Drawing.Color.Blue
        Me.lbl_bills.Location = New System.Drawing.Point(308, 411)
        Me.lbl_bills.Name = "lbl_bills"
        Me.lbl_bills.Size = New System.Drawing.Size(94, 13)
        Me.lbl_bills.TabIndex = 11
        Me.lbl_bills.Text = "Bills for Receipt"
        '
        'lbl_previous
        '
        Me.lbl_previous.AutoSize = True
        Me.lbl_previous.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_previous.ForeColor = System.Drawing.Color.Blue
        Me.lbl_previous.Location = New System.Drawing.Point(422, 399)
        Me.lbl_previous.Name = "lbl_previous"
        Me.lbl_previous.Size = New System.Drawing.Size(108, 13)
        Me.lbl_previous.TabIndex = 12
        Me.lbl_previous.Text = "Previous Receipts"
        '
        'lbl_receips
        '
        Me.lbl_receips.AutoSize = True
        Me.lbl_receips.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_receips.ForeColor = System.Drawing.Color.Red
        Me.lbl_receips.Location = New System.Drawing.Point(566, 399)
        Me.lbl_receips.Name = "lbl_receips"
        Me.lbl_receips.Size = New System.Drawing.Size(92, 13)
        Me.lbl_receips.TabIndex = 13
        Me.lbl_receips.Text = "Receipt Entries"
        '
        'pnl_chbill
        '
        Me.pnl_chbill.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_chbill.Controls.Add(Me.txt_newpartycode)
        Me.pnl_chbill.Controls.Add(Me.txt_pcode)
        Me.pnl_chbill.Controls.Add(Me.btn_ok)
        Me.pnl_chbill.Controls.Add(Me.btn_cancel)
        Me.pnl_chbill.Controls.Add(Me.txt_newparty)
        Me.pnl_chbill.Controls.Add(Me.Label4)
        Me.pnl_chbill.Controls.Add(Me.txt_cparty)
        Me.pnl_chbill.Controls.Add(Me.Label3)
        Me.pnl_chbill.Controls.Add(Me.txt_billno)
        Me.pnl_chbill.Controls.Add(Me.Label2)
        Me.pnl_chbill.Controls.Add(Me.lbl_pnlhead)
        Me.pnl_chbill.Location = New System.Drawing.Point(638, 218)
        Me.pnl_chbill.Name = "pnl_chbill"
        Me.pnl_chbill.Size = New System.Drawing.Size(459, 133)
        Me.pnl_chbill.TabIndex = 5
        '
        'txt_newpartycode
        '
        Me.txt_newpartycode.BackColor = System.Drawing.Color.White
        Me.txt_newpartycode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_newpartycode.Location = New System.Drawing.Point(362, 74)
        Me.txt_newpartycode.Name = "txt_newpartycode"
        Me.txt_newpartycode.ReadOnly = True
        Me.txt_newpartycode.Size = New System.Drawing.Size(86, 21)
        Me.txt_newpartycode.TabIndex = 4
        Me.txt_newpartycode.TabStop = False
        '
        'txt_pcode
        '
        Me.txt_pcode.BackColor = System.Drawing.Color.White
        Me.txt_pcode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_pcode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_pcode.ForeColor = System.Drawing.Color.DarkRed
        Me.txt_pcode.Location = New System.Drawing.Point(362, 51)
        Me.txt_pcode.Name = "txt_pcode"
        Me.txt_pcode.ReadOnly = True
        Me.txt_pcode.Size = New System.Drawing.Size(86, 21)
        Me.txt_pcode.TabIndex = 2
        Me.txt_pcode.TabStop = False
        '
        'btn_ok
        '
        Me.btn_ok.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_ok.Location = New System.Drawing.Point(278, 99)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(82, 28)
        Me.btn_ok.TabIndex = 5
        Me.btn_ok.Text = "&OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(366, 99)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(82, 28)
        Me.btn_cancel.TabIndex = 6
        Me.btn_cancel.Text = "&Hide"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'txt_newparty
        '
        Me.txt_newparty.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_newparty.Location = New System.Drawing.Point(79, 74)
        Me.txt_newparty.Name = "txt_newparty"
        Me.txt_newparty.Size = New System.Drawing.Size(281, 21)
        Me.txt_newparty.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "New Party:"
        '
        'txt_cparty
        '
        Me.txt_cparty.BackColor = System.Drawing.Color.White
        Me.txt_cparty.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_cparty.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_cparty.ForeColor = System.Drawing.Color.DarkRed
        Me.txt_cparty.Location = New System.Drawing.Point(79, 51)
        Me.txt_cparty.Name = "txt_cparty"
        Me.txt_cparty.ReadOnly = True
        Me.txt_cparty.Size = New System.Drawing.Size(281, 21)
        Me.txt_cparty.TabIndex = 1
        Me.txt_cparty.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Party:"
        '
        'txt_billno
        '
        Me.txt_billno.Location = New System.Drawing.Point(79, 28)
        Me.txt_billno.Name = "txt_billno"
        Me.txt_billno.Size = New System.Drawing.Size(88, 21)
        Me.txt_billno.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Bill No.:"
        '
        'lbl_pnlhead
        '
        Me.lbl_pnlhead.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_pnlhead.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_pnlhead.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pnlhead.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lbl_pnlhead.Location = New System.Drawing.Point(0, 0)
        Me.lbl_pnlhead.Name = "lbl_pnlhead"
        Me.lbl_pnlhead.Size = New System.Drawing.Size(457, 23)
        Me.lbl_pnlhead.TabIndex = 0
        Me.lbl_pnlhead.Text = "Change Pary of a Bill"
        Me.lbl_pnlhead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'flx_billdata
        '
        Me.flx_billdata.AllowEditing = False
        Me.flx_billdata.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_billdata.BackColor = System.Drawing.Color.White
        Me.flx_billdata.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_billdata.ColumnInfo = "10,1,0,0,0,100,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.flx_billdata.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_billdata.ForeColor = System.Drawing.Color.Blue
        Me.flx_billdata.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_billdata.Location = New System.Drawing.Point(565, 307)
        Me.flx_billdata.Name = "flx_billdata"
        Me.flx_billdata.Rows.DefaultSize = 20
        Me.flx_billdata.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_billdata.ShowCellLabels = True
        Me.flx_billdata.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_billdata.Size = New System.Drawing.Size(331, 56)
        Me.flx_billdata.StyleInfo = resources.GetString("flx_billdata.StyleInfo")
        Me.flx_billdata.TabIndex = 2
        Me.flx_billdata.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_pre_addless
        '
        Me.flx_pre_addless.AllowEditing = False
        Me.flx_pre_addless.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_pre_addless.BackColor = System.Drawing.Color.White
        Me.flx_pre_addless.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_pre_addless.ColumnInfo = "10,1,0,0,0,100,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.flx_pre_addless.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_pre_addless.ForeColor = System.Drawing.Color.Red
        Me.flx_pre_addless.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_pre_addless.Location = New System.Drawing.Point(614, 368)
        Me.flx_pre_addless.Name = "flx_pre_addless"
        Me.flx_pre_addless.Rows.DefaultSize = 20
        Me.flx_pre_addless.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_pre_addless.ShowCellLabels = True
        Me.flx_pre_addless.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_pre_addless.Size = New System.Drawing.Size(331, 56)
        Me.flx_pre_addless.StyleInfo = resources.GetString("flx_pre_addless.StyleInfo")
        Me.flx_pre_addless.TabIndex = 14
        Me.flx_pre_addless.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'lbl_lstbillal
        '
        Me.lbl_lstbillal.AutoSize = True
        Me.lbl_lstbillal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_lstbillal.ForeColor = System.Drawing.Color.Red
        Me.lbl_lstbillal.Location = New System.Drawing.Point(642, 250)
        Me.lbl_lstbillal.Name = "lbl_lstbillal"
        Me.lbl_lstbillal.Size = New System.Drawing.Size(119, 13)
        Me.lbl_lstbillal.TabIndex = 15
        Me.lbl_lstbillal.Text = "Add/Less in Last Bill"
        '
        'btn_next
        '
        Me.btn_next.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_next.Enabled = False
        Me.btn_next.ForeColor = System.Drawing.Color.Black
        Me.btn_next.Location = New System.Drawing.Point(820, 75)
        Me.btn_next.Name = "btn_next"
        Me.btn_next.Size = New System.Drawing.Size(125, 28)
        Me.btn_next.TabIndex = 16
        Me.btn_next.Text = "&Next Ctrl+PgUp"
        Me.btn_next.UseVisualStyleBackColor = True
        '
        'btn_prev
        '
        Me.btn_prev.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_prev.ForeColor = System.Drawing.Color.Black
        Me.btn_prev.Location = New System.Drawing.Point(821, 109)
        Me.btn_prev.Name = "btn_prev"
        Me.btn_prev.Size = New System.Drawing.Size(125, 28)
        Me.btn_prev.TabIndex = 17
        Me.btn_prev.Text = "Pre&vious [Ctrl+PgDn]"
        Me.btn_prev.UseVisualStyleBackColor = True
        '
        'chk_movparty
        '
        Me.chk_movparty.AutoSize = True
        Me.chk_movparty.Enabled = False
        Me.chk_movparty.Location = New System.Drawing.Point(821, 144)
        Me.chk_movparty.Name = "chk_movparty"
        Me.chk_movparty.Size = New System.Drawing.Size(189, 17)
        Me.chk_movparty.TabIndex = 18
        Me.chk_movparty.Text = "&Move only current Party Vouchers"
        Me.chk_movparty.UseVisualStyleBackColor = True
        '
        'rb_movslips
        '
        Me.rb_movslips.AutoSize = True
        Me.rb_movslips.Checked = True
        Me.rb_movslips.Location = New System.Drawing.Point(819, 167)
        Me.rb_movslips.Name = "rb_movslips"
        Me.rb_movslips.Size = New System.Drawing.Size(75, 17)
        Me.rb_movslips.TabIndex = 19
        Me.rb_movslips.TabStop = True
        Me.rb_movslips.Text = "Move S&lips"
        Me.rb_movslips.UseVisualStyleBackColor = True
        '
        'MoveVouchersRadio
        '
        Me.MoveVouchersRadio.AutoSize = True
        Me.MoveVouchersRadio.Location = New System.Drawing.Point(821, 190)
        Me.MoveVouchersRadio.Name = "rb_movvhers"
        Me.MoveVouchersRadio.Size = New System.Drawing.Size(98, 17)
        Me.MoveVouchersRadio.TabIndex = 20
        Me.MoveVouchersRadio.TabStop = True
        Me.MoveVouchersRadio.Text = "Move Vouc&hers"
        Me.MoveVouchersRadio.UseVisualStyleBackColor = True
        '
        'pnl_acinfo
        '
        Me.pnl_acinfo.BackColor = System.Drawing.Color.Ivory
        Me.pnl_acinfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_acinfo.Controls.Add(Me.Label18)
        Me.pnl_acinfo.Controls.Add(Me.Label7)
        Me.pnl_acinfo.Controls.Add(Me.lbl_INF_dhara)
        Me.pnl_acinfo.Controls.Add(Me.Label25)
        Me.pnl_acinfo.Controls.Add(Me.lbl_intrate)
        Me.pnl_acinfo.Controls.Add(Me.Label23)
        Me.pnl_acinfo.Controls.Add(Me.lbl_remarks)
        Me.pnl_acinfo.Controls.Add(Me.Label22)
        Me.pnl_acinfo.Controls.Add(Me.lbl_phone)
        Me.pnl_acinfo.Controls.Add(Me.Label11)
        Me.pnl_acinfo.Controls.Add(Me.lbl_trans)
        Me.pnl_acinfo.Controls.Add(Me.Label12)
        Me.pnl_acinfo.Controls.Add(Me.LBL_DISCTRICT)
        Me.pnl_acinfo.Controls.Add(Me.ExceptionNoLabel)
        Me.pnl_acinfo.Controls.Add(Me.TinLabel)
        Me.pnl_acinfo.Controls.Add(Me.Label13)
        Me.pnl_acinfo.Controls.Add(Me.PanLabel)
        Me.pnl_acinfo.Controls.Add(Me.Label14)
        Me.pnl_acinfo.Controls.Add(Me.LBL_BROKER)
        Me.pnl_acinfo.Controls.Add(Me.Label15)
        Me.pnl_acinfo.Controls.Add(Me.LBL_CODE)
        Me.pnl_acinfo.Controls.Add(Me.Label16)
        Me.pnl_acinfo.Controls.Add(Me.LBL_ADDRESS)
        Me.pnl_acinfo.Controls.Add(Me.Label17)
        Me.pnl_acinfo.Controls.Add(Me.LBL_PARTY_INFO)
        Me.pnl_acinfo.Controls.Add(Me.Label19)
        Me.pnl_acinfo.Location = New System.Drawing.Point(208, 116)
        Me.pnl_acinfo.Name = "pnl_acinfo"
        Me.pnl_acinfo.Size = New System.Drawing.Size(541, 236)
        Me.pnl_acinfo.TabIndex = 59
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(260, 127)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 13)
        Me.Label18.TabIndex = 39
        Me.Label18.Text = "District:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(260, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 13)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "Excise/S. Tax No.:"
        '
        'lbl_INF_dhara
        '
        Me.lbl_INF_dhara.AutoSize = True
        Me.lbl_INF_dhara.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_INF_dhara.ForeColor = System.Drawing.Color.Black
        Me.lbl_INF_dhara.Location = New System.Drawing.Point(214, 212)
        Me.lbl_INF_dhara.Name = "lbl_INF_dhara"
        Me.lbl_INF_dhara.Size = New System.Drawing.Size(31, 13)
        Me.lbl_INF_dhara.TabIndex = 37
        Me.lbl_INF_dhara.Text = "0.00"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(175, 212)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(40, 13)
        Me.Label25.TabIndex = 36
        Me.Label25.Text = "Dhara:"
        '
        'lbl_intrate
        '
        Me.lbl_intrate.AutoSize = True
        Me.lbl_intrate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_intrate.ForeColor = System.Drawing.Color.Black
        Me.lbl_intrate.Location = New System.Drawing.Point(74, 212)
        Me.lbl_intrate.Name = "lbl_intrate"
        Me.lbl_intrate.Size = New System.Drawing.Size(31, 13)
        Me.lbl_intrate.TabIndex = 35
        Me.lbl_intrate.Text = "0.00"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(4, 212)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(55, 13)
        Me.Label23.TabIndex = 34
        Me.Label23.Text = "Int. Rate:"
        '
        'lbl_remarks
        '
        Me.lbl_remarks.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_remarks.ForeColor = System.Drawing.Color.Black
        Me.lbl_remarks.Location = New System.Drawing.Point(74, 167)
        Me.lbl_remarks.Name = "lbl_remarks"
        Me.lbl_remarks.Size = New System.Drawing.Size(454, 43)
        Me.lbl_remarks.TabIndex = 33
        Me.lbl_remarks.Text = "#"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(5, 167)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 13)
        Me.Label22.TabIndex = 32
        Me.Label22.Text = "Terms:"
        '
        'lbl_phone
        '
        Me.lbl_phone.AutoSize = True
        Me.lbl_phone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_phone.ForeColor = System.Drawing.Color.Black
        Me.lbl_phone.Location = New System.Drawing.Point(74, 146)
        Me.lbl_phone.Name = "lbl_phone"
        Me.lbl_phone.Size = New System.Drawing.Size(88, 13)
        Me.lbl_phone.TabIndex = 31
        Me.lbl_phone.Text = "Account Name"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(4, 146)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Phone:"
        '
        'lbl_trans
        '
        Me.lbl_trans.AutoSize = True
        Me.lbl_trans.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_trans.ForeColor = System.Drawing.Color.Black
        Me.lbl_trans.Location = New System.Drawing.Point(74, 127)
        Me.lbl_trans.Name = "lbl_trans"
        Me.lbl_trans.Size = New System.Drawing.Size(88, 13)
        Me.lbl_trans.TabIndex = 29
        Me.lbl_trans.Text = "Account Name"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(4, 127)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "Transporter:"
        '
        'LBL_DISCTRICT
        '
        Me.LBL_DISCTRICT.AutoSize = True
        Me.LBL_DISCTRICT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_DISCTRICT.ForeColor = System.Drawing.Color.Black
        Me.LBL_DISCTRICT.Location = New System.Drawing.Point(357, 127)
        Me.LBL_DISCTRICT.Name = "LBL_DISCTRICT"
        Me.LBL_DISCTRICT.Size = New System.Drawing.Size(79, 13)
        Me.LBL_DISCTRICT.TabIndex = 27
        Me.LBL_DISCTRICT.Text = "AADDF1145F"
        '
        'ExceptionNoLabel
        '
        Me.ExceptionNoLabel.AutoSize = True
        Me.ExceptionNoLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExceptionNoLabel.ForeColor = System.Drawing.Color.Black
        Me.ExceptionNoLabel.Location = New System.Drawing.Point(357, 110)
        Me.ExceptionNoLabel.Name = "LBL_EX_NO"
        Me.ExceptionNoLabel.Size = New System.Drawing.Size(79, 13)
        Me.ExceptionNoLabel.TabIndex = 27
        Me.ExceptionNoLabel.Text = "AADDF1145F"
        '
        'TinLabel
        '
        Me.TinLabel.AutoSize = True
        Me.TinLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TinLabel.ForeColor = System.Drawing.Color.Black
        Me.TinLabel.Location = New System.Drawing.Point(357, 92)
        Me.TinLabel.Name = "lbl_tin"
        Me.TinLabel.Size = New System.Drawing.Size(79, 13)
        Me.TinLabel.TabIndex = 27
        Me.TinLabel.Text = "AADDF1145F"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(260, 92)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(28, 13)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "TIN:"
        '
        'PanLabel
        '
        Me.PanLabel.AutoSize = True
        Me.PanLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanLabel.ForeColor = System.Drawing.Color.Black
        Me.PanLabel.Location = New System.Drawing.Point(175, 92)
        Me.PanLabel.Name = "lbl_pan"
        Me.PanLabel.Size = New System.Drawing.Size(79, 13)
        Me.PanLabel.TabIndex = 25
        Me.PanLabel.Text = "AADDF1145F"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(131, 92)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "PA NO.:"
        '
        'LBL_BROKER
        '
        Me.LBL_BROKER.AutoSize = True
        Me.LBL_BROKER.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_BROKER.ForeColor = System.Drawing.Color.Black
        Me.LBL_BROKER.Location = New System.Drawing.Point(74, 110)
        Me.LBL_BROKER.Name = "LBL_BROKER"
        Me.LBL_BROKER.Size = New System.Drawing.Size(88, 13)
        Me.LBL_BROKER.TabIndex = 23
        Me.LBL_BROKER.Text = "Account Name"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(4, 110)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 13)
        Me.Label15.TabIndex = 22
        Me.Label15.Text = "Broker:"
        '
        'LBL_CODE
        '
        Me.LBL_CODE.AutoSize = True
        Me.LBL_CODE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_CODE.ForeColor = System.Drawing.Color.Black
        Me.LBL_CODE.Location = New System.Drawing.Point(74, 92)
        Me.LBL_CODE.Name = "LBL_CODE"
        Me.LBL_CODE.Size = New System.Drawing.Size(51, 13)
        Me.LBL_CODE.TabIndex = 21
        Me.LBL_CODE.Text = "DA0001"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(4, 92)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(36, 13)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Code:"
        '
        'LBL_ADDRESS
        '
        Me.LBL_ADDRESS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ADDRESS.ForeColor = System.Drawing.Color.Black
        Me.LBL_ADDRESS.Location = New System.Drawing.Point(59, 24)
        Me.LBL_ADDRESS.Name = "LBL_ADDRESS"
        Me.LBL_ADDRESS.Size = New System.Drawing.Size(469, 61)
        Me.LBL_ADDRESS.TabIndex = 19
        Me.LBL_ADDRESS.Text = "Account Name"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(4, 25)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(50, 13)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Address:"
        '
        'LBL_PARTY_INFO
        '
        Me.LBL_PARTY_INFO.AutoSize = True
        Me.LBL_PARTY_INFO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PARTY_INFO.ForeColor = System.Drawing.Color.Black
        Me.LBL_PARTY_INFO.Location = New System.Drawing.Point(59, 4)
        Me.LBL_PARTY_INFO.Name = "LBL_PARTY_INFO"
        Me.LBL_PARTY_INFO.Size = New System.Drawing.Size(88, 13)
        Me.LBL_PARTY_INFO.TabIndex = 17
        Me.LBL_PARTY_INFO.Text = "Account Name"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(4, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(50, 13)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Account:"
        '
        'gp_cheque
        '
        Me.gp_cheque.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.UseWindowsStyle
        Me.gp_cheque.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.gp_cheque.Controls.Add(Me.AmountLabel)
        Me.gp_cheque.Controls.Add(Me.Label10)
        Me.gp_cheque.Controls.Add(Me.lbl_vher)
        Me.gp_cheque.Controls.Add(Me.Label9)
        Me.gp_cheque.Controls.Add(Me.lbl_party)
        Me.gp_cheque.Controls.Add(Me.Label8)
        Me.gp_cheque.Controls.Add(Me.CompanyLabel)
        Me.gp_cheque.Controls.Add(Me.Label6)
        Me.gp_cheque.Controls.Add(Me.ll_cancel)
        Me.gp_cheque.Controls.Add(Me.ll_regent)
        Me.gp_cheque.Controls.Add(Me.ll_open)
        Me.gp_cheque.Controls.Add(Me.lbl_chq_msg)
        Me.gp_cheque.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance1.FontData.BoldAsString = "True"
        Me.gp_cheque.HeaderAppearance = Appearance1
        Me.gp_cheque.Location = New System.Drawing.Point(219, 131)
        Me.gp_cheque.Name = "gp_cheque"
        Me.gp_cheque.Size = New System.Drawing.Size(518, 206)
        Me.gp_cheque.TabIndex = 60
        Me.gp_cheque.Text = "Cheque"
        Me.gp_cheque.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'AmountLabel
        '
        Me.AmountLabel.AutoSize = True
        Me.AmountLabel.BackColor = System.Drawing.Color.Transparent
        Me.AmountLabel.Location = New System.Drawing.Point(76, 144)
        Me.AmountLabel.Name = "lbl_amt"
        Me.AmountLabel.Size = New System.Drawing.Size(16, 14)
        Me.AmountLabel.TabIndex = 12
        Me.AmountLabel.Text = "#"
        Me.AmountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(9, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 14)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Amount:"
        '
        'lbl_vher
        '
        Me.lbl_vher.AutoSize = True
        Me.lbl_vher.BackColor = System.Drawing.Color.Transparent
        Me.lbl_vher.Location = New System.Drawing.Point(76, 122)
        Me.lbl_vher.Name = "lbl_vher"
        Me.lbl_vher.Size = New System.Drawing.Size(16, 14)
        Me.lbl_vher.TabIndex = 10
        Me.lbl_vher.Text = "#"
        Me.lbl_vher.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(9, 122)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 14)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Voucher:"
        '
        'lbl_party
        '
        Me.lbl_party.AutoSize = True
        Me.lbl_party.BackColor = System.Drawing.Color.Transparent
        Me.lbl_party.Location = New System.Drawing.Point(76, 100)
        Me.lbl_party.Name = "lbl_party"
        Me.lbl_party.Size = New System.Drawing.Size(16, 14)
        Me.lbl_party.TabIndex = 8
        Me.lbl_party.Text = "#"
        Me.lbl_party.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(9, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 14)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Party:"
        '
        'CompanyLabel
        '
        Me.CompanyLabel.AutoSize = True
        Me.CompanyLabel.BackColor = System.Drawing.Color.Transparent
        Me.CompanyLabel.Location = New System.Drawing.Point(76, 80)
        Me.CompanyLabel.Name = "lbl_com"
        Me.CompanyLabel.Size = New System.Drawing.Size(16, 14)
        Me.CompanyLabel.TabIndex = 6
        Me.CompanyLabel.Text = "#"
        Me.CompanyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(9, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 14)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Company:"
        '
        'll_cancel
        '
        Me.ll_cancel.AutoSize = True
        Me.ll_cancel.BackColor = System.Drawing.Color.Transparent
        Me.ll_cancel.Location = New System.Drawing.Point(437, 181)
        Me.ll_cancel.Name = "ll_cancel"
        Me.ll_cancel.Size = New System.Drawing.Size(74, 14)
        Me.ll_cancel.TabIndex = 0
        Me.ll_cancel.TabStop = True
        Me.ll_cancel.Text = "Cancel [Esc]"
        '
        'll_regent
        '
        Me.ll_regent.AutoSize = True
        Me.ll_regent.BackColor = System.Drawing.Color.Transparent
        Me.ll_regent.Location = New System.Drawing.Point(296, 181)
        Me.ll_regent.Name = "ll_regent"
        Me.ll_regent.Size = New System.Drawing.Size(135, 14)
        Me.ll_regent.TabIndex = 2
        Me.ll_regent.TabStop = True
        Me.ll_regent.Text = "Generate New [Ctrl+G]"
        '
        'll_open
        '
        Me.ll_open.AutoSize = True
        Me.ll_open.BackColor = System.Drawing.Color.Transparent
        Me.ll_open.Location = New System.Drawing.Point(204, 181)
        Me.ll_open.Name = "ll_open"
        Me.ll_open.Size = New System.Drawing.Size(86, 14)
        Me.ll_open.TabIndex = 3
        Me.ll_open.TabStop = True
        Me.ll_open.Text = "Open [Ctrl+O]"
        '
        'lbl_chq_msg
        '
        Me.lbl_chq_msg.AutoSize = True
        Me.lbl_chq_msg.BackColor = System.Drawing.Color.Transparent
        Me.lbl_chq_msg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_chq_msg.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl_chq_msg.Location = New System.Drawing.Point(9, 32)
        Me.lbl_chq_msg.Name = "lbl_chq_msg"
        Me.lbl_chq_msg.Size = New System.Drawing.Size(16, 14)
        Me.lbl_chq_msg.TabIndex = 0
        Me.lbl_chq_msg.Text = "#"
        '
        'ReceiptShortForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(957, 469)
        Me.Controls.Add(Me.pnl_acinfo)
        Me.Controls.Add(Me.gp_cheque)
        Me.Controls.Add(Me.MoveVouchersRadio)
        Me.Controls.Add(Me.rb_movslips)
        Me.Controls.Add(Me.chk_movparty)
        Me.Controls.Add(Me.btn_prev)
        Me.Controls.Add(Me.btn_next)
        Me.Controls.Add(Me.lbl_lstbillal)
        Me.Controls.Add(Me.flx_pre_addless)
        Me.Controls.Add(Me.flx_billdata)
        Me.Controls.Add(Me.pnl_chbill)
        Me.Controls.Add(Me.lbl_receips)
        Me.Controls.Add(Me.lbl_previous)
        Me.Controls.Add(Me.lbl_bills)
        Me.Controls.Add(Me.flx_rec_entry)
        Me.Controls.Add(Me.flx_old_recipts)
        Me.Controls.Add(Me.msk_dt)
        Me.Controls.Add(Me.flx_bills_entries)
        Me.Controls.Add(Me.btn_Print)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.flx_main)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "recshrtfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "recshrtfrm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.flx_main, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_bills_entries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_old_recipts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_rec_entry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_chbill.ResumeLayout(False)
        Me.pnl_chbill.PerformLayout()
        CType(Me.flx_billdata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_pre_addless, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_acinfo.ResumeLayout(False)
        Me.pnl_acinfo.PerformLayout()
        CType(Me.gp_cheque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_cheque.ResumeLayout(False)
        Me.gp_cheque.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
