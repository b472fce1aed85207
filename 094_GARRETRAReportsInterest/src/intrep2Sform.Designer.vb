Partial Class intrep2Sform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(intrep2Sform))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.gp_main = New Infragistics.Win.Misc.UltraGroupBox
        Me.btnJournal = New System.Windows.Forms.Button
        Me.lbl_pro_msg = New System.Windows.Forms.Label
        Me.pbar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.btn_print = New System.Windows.Forms.Button
        Me.btn_close = New System.Windows.Forms.Button
        Me.gp_intrep = New Infragistics.Win.Misc.UltraGroupBox
        Me.flx_net_tot = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx_gnd_tot = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.gp_filters = New Infragistics.Win.Misc.UltraGroupBox
        Me.CHK_CLRNG_DT = New System.Windows.Forms.CheckBox
        Me.CHK_ADD_EXDYSWSIDEDYS = New System.Windows.Forms.CheckBox
        Me.CHK_SHOW_PRODUCT = New System.Windows.Forms.CheckBox
        Me.CHK_SHOW_REFACRMK = New System.Windows.Forms.CheckBox
        Me.CHK_LESS_SDAYS = New System.Windows.Forms.CheckBox
        Me.txt_extradays = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTDSLimit = New System.Windows.Forms.TextBox
        Me.lbl_TDSLimit = New System.Windows.Forms.Label
        Me.txtTDS_perc = New System.Windows.Forms.TextBox
        Me.lbl_TDS_perc = New System.Windows.Forms.Label
        Me.txtTDSAC = New System.Windows.Forms.TextBox
        Me.lbl_txtTDSAC = New System.Windows.Forms.Label
        Me.txtIntAcc = New System.Windows.Forms.TextBox
        Me.lbl_IntAcc = New System.Windows.Forms.Label
        Me.txt_days = New System.Windows.Forms.TextBox
        Me.txt_Rate = New System.Windows.Forms.TextBox
        Me.txt_sdays = New System.Windows.Forms.TextBox
        Me.txt_account = New System.Windows.Forms.TextBox
        Me.lbl_sdays = New System.Windows.Forms.Label
        Me.lbl_days = New System.Windows.Forms.Label
        Me.lbl_Rate = New System.Windows.Forms.Label
        Me.chk_sday_fm_bill = New System.Windows.Forms.CheckBox
        Me.cmb_type = New System.Windows.Forms.ComboBox
        Me.lbl_type = New System.Windows.Forms.Label
        Me.txt_to_dt = New System.Windows.Forms.MaskedTextBox
        Me.lbl_to_dt = New System.Windows.Forms.Label
        Me.txt_frm_dt = New System.Windows.Forms.MaskedTextBox
        Me.lbl_frm_dt = New System.Windows.Forms.Label
        Me.cmb_comp = New System.Windows.Forms.ComboBox
        Me.lbl_comp = New System.Windows.Forms.Label
        Me.lbl_account = New System.Windows.Forms.Label
        Me.btn_show = New System.Windows.Forms.Button
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_main.SuspendLayout()
        CType(Me.gp_intrep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_intrep.SuspendLayout()
        CType(Me.flx_net_tot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_gnd_tot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_filters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_filters.SuspendLayout()
        Me.SuspendLayout()
        '
        'gp_main
        '
        Me.gp_main.Controls.Add(Me.btnJournal)
        Me.gp_main.Controls.Add(Me.lbl_pro_msg)
        Me.gp_main.Controls.Add(Me.pbar)
        Me.gp_main.Controls.Add(Me.btn_print)
        Me.gp_main.Controls.Add(Me.btn_close)
        Me.gp_main.Controls.Add(Me.gp_intrep)
        Me.gp_main.Controls.Add(Me.gp_filters)
        Me.gp_main.Controls.Add(Me.btn_show)
        Me.gp_main.Location = New System.Drawing.Point(3, 12)
        Me.gp_main.Name = "gp_main"
        Me.gp_main.Size = New System.Drawing.Size(1185, 431)
        Me.gp_main.TabIndex = 0
        Me.gp_main.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'btnJournal
        '
        Me.btnJournal.Location = New System.Drawing.Point(682, 397)
        Me.btnJournal.Name = "btnJournal"
        Me.btnJournal.Size = New System.Drawing.Size(137, 28)
        Me.btnJournal.TabIndex = 3
        Me.btnJournal.Text = "Post in Accounts [F8]"
        Me.btnJournal.UseVisualStyleBackColor = True
        '
        'lbl_pro_msg
        '
        Me.lbl_pro_msg.AutoSize = True
        Me.lbl_pro_msg.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pro_msg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pro_msg.ForeColor = System.Drawing.Color.Red
        Me.lbl_pro_msg.Location = New System.Drawing.Point(28, 392)
        Me.lbl_pro_msg.Name = "lbl_pro_msg"
        Me.lbl_pro_msg.Size = New System.Drawing.Size(48, 14)
        Me.lbl_pro_msg.TabIndex = 5
        Me.lbl_pro_msg.Text = "Process"
        '
        'pbar
        '
        Me.pbar.Location = New System.Drawing.Point(25, 408)
        Me.pbar.Name = "pbar"
        Me.pbar.Size = New System.Drawing.Size(244, 16)
        Me.pbar.TabIndex = 4
        Me.pbar.Text = "[Formatted]"
        '
        'btn_print
        '
        Me.btn_print.Location = New System.Drawing.Point(825, 397)
        Me.btn_print.Name = "btn_print"
        Me.btn_print.Size = New System.Drawing.Size(104, 28)
        Me.btn_print.TabIndex = 4
        Me.btn_print.Text = "Print [Ctrl+P]"
        Me.btn_print.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(935, 397)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(104, 28)
        Me.btn_close.TabIndex = 5
        Me.btn_close.Text = "Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'gp_intrep
        '
        Appearance34.BackColor = System.Drawing.Color.Transparent
        Me.gp_intrep.Appearance = Appearance34
        Me.gp_intrep.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Appearance35.BackColor = System.Drawing.Color.Transparent
        Appearance35.BackColor2 = System.Drawing.Color.Transparent
        Appearance35.BorderColor = System.Drawing.Color.DodgerBlue
        Me.gp_intrep.ContentAreaAppearance = Appearance35
        Me.gp_intrep.Controls.Add(Me.flx_net_tot)
        Me.gp_intrep.Controls.Add(Me.flx_gnd_tot)
        Me.gp_intrep.Controls.Add(Me.flx)
        Appearance36.BackColor = System.Drawing.Color.RoyalBlue
        Appearance36.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance36.BorderColor = System.Drawing.Color.DodgerBlue
        Appearance36.FontData.BoldAsString = "True"
        Appearance36.ForeColor = System.Drawing.Color.White
        Me.gp_intrep.HeaderAppearance = Appearance36
        Me.gp_intrep.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.gp_intrep.Location = New System.Drawing.Point(25, 159)
        Me.gp_intrep.Name = "gp_intrep"
        Me.gp_intrep.Size = New System.Drawing.Size(763, 230)
        Me.gp_intrep.TabIndex = 1
        Me.gp_intrep.Text = "Interest Estimate"
        Me.gp_intrep.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'flx_net_tot
        '
        Me.flx_net_tot.AllowEditing = False
        Me.flx_net_tot.BackColor = System.Drawing.Color.White
        Me.flx_net_tot.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_net_tot.ColumnInfo = "0,0,0,0,0,95,Columns:"
        Me.flx_net_tot.Enabled = False
        Me.flx_net_tot.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.flx_net_tot.ForeColor = System.Drawing.Color.White
        Me.flx_net_tot.Location = New System.Drawing.Point(6, 225)
        Me.flx_net_tot.Name = "flx_net_tot"
        Me.flx_net_tot.Rows.DefaultSize = 19
        Me.flx_net_tot.ShowCellLabels = True
        Me.flx_net_tot.ShowCursor = True
        Me.flx_net_tot.Size = New System.Drawing.Size(520, 24)
        Me.flx_net_tot.StyleInfo = resources.GetString("flx_net_tot.StyleInfo")
        Me.flx_net_tot.TabIndex = 18
        '
        'flx_gnd_tot
        '
        Me.flx_gnd_tot.AllowEditing = False
        Me.flx_gnd_tot.BackColor = System.Drawing.Color.White
        Me.flx_gnd_tot.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_gnd_tot.ColumnInfo = "0,0,0,0,0,95,Columns:"
        Me.flx_gnd_tot.Enabled = False
        Me.flx_gnd_tot.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_gnd_tot.ForeColor = System.Drawing.Color.White
        Me.flx_gnd_tot.Location = New System.Drawing.Point(6, 195)
        Me.flx_gnd_tot.Name = "flx_gnd_tot"
        Me.flx_gnd_tot.Rows.DefaultSize = 19
        Me.flx_gnd_tot.ShowCellLabels = True
        Me.flx_gnd_tot.ShowCursor = True
        Me.flx_gnd_tot.Size = New System.Drawing.Size(520, 24)
        Me.flx_gnd_tot.StyleInfo = resources.GetString("flx_gnd_tot.StyleInfo")
        Me.flx_gnd_tot.TabIndex = 16
        '
        'flx
        '
        Me.flx.AllowEditing = False
        Me.flx.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        Me.flx.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flx.AutoSearchDelay = 2
        Me.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx.ColumnInfo = "10,1,0,0,0,115,Columns:"
        Me.flx.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.flx.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx.Location = New System.Drawing.Point(6, 41)
        Me.flx.Name = "flx"
        Me.flx.Rows.DefaultSize = 23
        Me.flx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx.ShowCellLabels = True
        Me.flx.ShowCursor = True
        Me.flx.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx.Size = New System.Drawing.Size(520, 148)
        Me.flx.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.flx.TabIndex = 17
        '
        'gp_filters
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.gp_filters.Appearance = Appearance1
        Me.gp_filters.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.BackColor2 = System.Drawing.Color.Transparent
        Appearance2.BorderColor = System.Drawing.Color.DodgerBlue
        Me.gp_filters.ContentAreaAppearance = Appearance2
        Me.gp_filters.Controls.Add(Me.CHK_CLRNG_DT)
        Me.gp_filters.Controls.Add(Me.CHK_ADD_EXDYSWSIDEDYS)
        Me.gp_filters.Controls.Add(Me.CHK_SHOW_PRODUCT)
        Me.gp_filters.Controls.Add(Me.CHK_SHOW_REFACRMK)
        Me.gp_filters.Controls.Add(Me.CHK_LESS_SDAYS)
        Me.gp_filters.Controls.Add(Me.txt_extradays)
        Me.gp_filters.Controls.Add(Me.Label1)
        Me.gp_filters.Controls.Add(Me.txtTDSLimit)
        Me.gp_filters.Controls.Add(Me.lbl_TDSLimit)
        Me.gp_filters.Controls.Add(Me.txtTDS_perc)
        Me.gp_filters.Controls.Add(Me.lbl_TDS_perc)
        Me.gp_filters.Controls.Add(Me.txtTDSAC)
        Me.gp_filters.Controls.Add(Me.lbl_txtTDSAC)
        Me.gp_filters.Controls.Add(Me.txtIntAcc)
        Me.gp_filters.Controls.Add(Me.lbl_IntAcc)
        Me.gp_filters.Controls.Add(Me.txt_days)
        Me.gp_filters.Controls.Add(Me.txt_Rate)
        Me.gp_filters.Controls.Add(Me.txt_sdays)
        Me.gp_filters.Controls.Add(Me.txt_account)
        Me.gp_filters.Controls.Add(Me.lbl_sdays)
        Me.gp_filters.Controls.Add(Me.lbl_days)
        Me.gp_filters.Controls.Add(Me.lbl_Rate)
        Me.gp_filters.Controls.Add(Me.chk_sday_fm_bill)
        Me.gp_filters.Controls.Add(Me.cmb_type)
        Me.gp_filters.Controls.Add(Me.lbl_type)
        Me.gp_filters.Controls.Add(Me.txt_to_dt)
        Me.gp_filters.Controls.Add(Me.lbl_to_dt)
        Me.gp_filters.Controls.Add(Me.txt_frm_dt)
        Me.gp_filters.Controls.Add(Me.lbl_frm_dt)
        Me.gp_filters.Controls.Add(Me.cmb_comp)
        Me.gp_filters.Controls.Add(Me.lbl_comp)
        Me.gp_filters.Controls.Add(Me.lbl_account)
        Appearance3.BackColor = System.Drawing.Color.RoyalBlue
        Appearance3.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.Color.DodgerBlue
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.ForeColor = System.Drawing.Color.White
        Me.gp_filters.HeaderAppearance = Appearance3
        Me.gp_filters.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.gp_filters.Location = New System.Drawing.Point(4, 4)
        Me.gp_filters.Name = "gp_filters"
        Me.gp_filters.Size = New System.Drawing.Size(1175, 134)
        Me.gp_filters.TabIndex = 0
        Me.gp_filters.Text = "Filters"
        Me.gp_filters.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'CHK_CLRNG_DT
        '
        Me.CHK_CLRNG_DT.AutoSize = True
        Me.CHK_CLRNG_DT.Location = New System.Drawing.Point(931, 97)
        Me.CHK_CLRNG_DT.Name = "CHK_CLRNG_DT"
        Me.CHK_CLRNG_DT.Size = New System.Drawing.Size(98, 18)
        Me.CHK_CLRNG_DT.TabIndex = 30
        Me.CHK_CLRNG_DT.Text = "Clearing Date"
        Me.CHK_CLRNG_DT.UseVisualStyleBackColor = True
        '
        'CHK_ADD_EXDYSWSIDEDYS
        '
        Me.CHK_ADD_EXDYSWSIDEDYS.AutoSize = True
        Me.CHK_ADD_EXDYSWSIDEDYS.Checked = True
        Me.CHK_ADD_EXDYSWSIDEDYS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ADD_EXDYSWSIDEDYS.Location = New System.Drawing.Point(492, 116)
        Me.CHK_ADD_EXDYSWSIDEDYS.Name = "CHK_ADD_EXDYSWSIDEDYS"
        Me.CHK_ADD_EXDYSWSIDEDYS.Size = New System.Drawing.Size(193, 18)
        Me.CHK_ADD_EXDYSWSIDEDYS.TabIndex = 29
        Me.CHK_ADD_EXDYSWSIDEDYS.Text = "Add Extra Days with Side Days"
        Me.CHK_ADD_EXDYSWSIDEDYS.UseVisualStyleBackColor = True
        '
        'CHK_SHOW_PRODUCT
        '
        Me.CHK_SHOW_PRODUCT.AutoSize = True
        Me.CHK_SHOW_PRODUCT.Location = New System.Drawing.Point(726, 116)
        Me.CHK_SHOW_PRODUCT.Name = "CHK_SHOW_PRODUCT"
        Me.CHK_SHOW_PRODUCT.Size = New System.Drawing.Size(104, 18)
        Me.CHK_SHOW_PRODUCT.TabIndex = 28
        Me.CHK_SHOW_PRODUCT.Text = "Show Product"
        Me.CHK_SHOW_PRODUCT.UseVisualStyleBackColor = True
        '
        'CHK_SHOW_REFACRMK
        '
        Me.CHK_SHOW_REFACRMK.AutoSize = True
        Me.CHK_SHOW_REFACRMK.Location = New System.Drawing.Point(726, 99)
        Me.CHK_SHOW_REFACRMK.Name = "CHK_SHOW_REFACRMK"
        Me.CHK_SHOW_REFACRMK.Size = New System.Drawing.Size(201, 18)
        Me.CHK_SHOW_REFACRMK.TabIndex = 27
        Me.CHK_SHOW_REFACRMK.Text = "Show Ref. Account and Remark"
        Me.CHK_SHOW_REFACRMK.UseVisualStyleBackColor = True
        '
        'CHK_LESS_SDAYS
        '
        Me.CHK_LESS_SDAYS.AutoSize = True
        Me.CHK_LESS_SDAYS.Checked = True
        Me.CHK_LESS_SDAYS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_LESS_SDAYS.Location = New System.Drawing.Point(492, 97)
        Me.CHK_LESS_SDAYS.Name = "CHK_LESS_SDAYS"
        Me.CHK_LESS_SDAYS.Size = New System.Drawing.Size(195, 18)
        Me.CHK_LESS_SDAYS.TabIndex = 26
        Me.CHK_LESS_SDAYS.Text = "Less Side Days from Total Days"
        Me.CHK_LESS_SDAYS.UseVisualStyleBackColor = True
        '
        'txt_extradays
        '
        Me.txt_extradays.Location = New System.Drawing.Point(389, 95)
        Me.txt_extradays.Name = "txt_extradays"
        Me.txt_extradays.Size = New System.Drawing.Size(93, 22)
        Me.txt_extradays.TabIndex = 24
        Me.txt_extradays.Text = "0"
        Me.txt_extradays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(317, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 14)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Extra Days:"
        '
        'txtTDSLimit
        '
        Me.txtTDSLimit.Location = New System.Drawing.Point(939, 78)
        Me.txtTDSLimit.Name = "txtTDSLimit"
        Me.txtTDSLimit.Size = New System.Drawing.Size(78, 22)
        Me.txtTDSLimit.TabIndex = 12
        Me.txtTDSLimit.Text = "0.00"
        Me.txtTDSLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_TDSLimit
        '
        Me.lbl_TDSLimit.AutoSize = True
        Me.lbl_TDSLimit.Location = New System.Drawing.Point(870, 81)
        Me.lbl_TDSLimit.Name = "lbl_TDSLimit"
        Me.lbl_TDSLimit.Size = New System.Drawing.Size(63, 14)
        Me.lbl_TDSLimit.TabIndex = 23
        Me.lbl_TDSLimit.Text = "TDS Limit:"
        '
        'txtTDS_perc
        '
        Me.txtTDS_perc.Location = New System.Drawing.Point(786, 76)
        Me.txtTDS_perc.Name = "txtTDS_perc"
        Me.txtTDS_perc.Size = New System.Drawing.Size(78, 22)
        Me.txtTDS_perc.TabIndex = 11
        Me.txtTDS_perc.Text = "0.00"
        Me.txtTDS_perc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_TDS_perc
        '
        Me.lbl_TDS_perc.AutoSize = True
        Me.lbl_TDS_perc.Location = New System.Drawing.Point(726, 80)
        Me.lbl_TDS_perc.Name = "lbl_TDS_perc"
        Me.lbl_TDS_perc.Size = New System.Drawing.Size(50, 14)
        Me.lbl_TDS_perc.TabIndex = 21
        Me.lbl_TDS_perc.Text = "TDS %:"
        '
        'txtTDSAC
        '
        Me.txtTDSAC.Location = New System.Drawing.Point(787, 57)
        Me.txtTDSAC.Name = "txtTDSAC"
        Me.txtTDSAC.Size = New System.Drawing.Size(230, 22)
        Me.txtTDSAC.TabIndex = 10
        '
        'lbl_txtTDSAC
        '
        Me.lbl_txtTDSAC.AutoSize = True
        Me.lbl_txtTDSAC.Location = New System.Drawing.Point(726, 60)
        Me.lbl_txtTDSAC.Name = "lbl_txtTDSAC"
        Me.lbl_txtTDSAC.Size = New System.Drawing.Size(58, 14)
        Me.lbl_txtTDSAC.TabIndex = 18
        Me.lbl_txtTDSAC.Text = "TDS A/C:"
        '
        'txtIntAcc
        '
        Me.txtIntAcc.Location = New System.Drawing.Point(787, 29)
        Me.txtIntAcc.Name = "txtIntAcc"
        Me.txtIntAcc.Size = New System.Drawing.Size(230, 22)
        Me.txtIntAcc.TabIndex = 9
        '
        'lbl_IntAcc
        '
        Me.lbl_IntAcc.AutoSize = True
        Me.lbl_IntAcc.Location = New System.Drawing.Point(726, 32)
        Me.lbl_IntAcc.Name = "lbl_IntAcc"
        Me.lbl_IntAcc.Size = New System.Drawing.Size(55, 14)
        Me.lbl_IntAcc.TabIndex = 16
        Me.lbl_IntAcc.Text = "Int. A/C:"
        '
        'txt_days
        '
        Me.txt_days.Location = New System.Drawing.Point(642, 78)
        Me.txt_days.Name = "txt_days"
        Me.txt_days.Size = New System.Drawing.Size(78, 22)
        Me.txt_days.TabIndex = 8
        Me.txt_days.Text = "360"
        Me.txt_days.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Rate
        '
        Me.txt_Rate.Location = New System.Drawing.Point(642, 53)
        Me.txt_Rate.Name = "txt_Rate"
        Me.txt_Rate.Size = New System.Drawing.Size(78, 22)
        Me.txt_Rate.TabIndex = 7
        Me.txt_Rate.Text = "12"
        Me.txt_Rate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_sdays
        '
        Me.txt_sdays.Location = New System.Drawing.Point(642, 29)
        Me.txt_sdays.Name = "txt_sdays"
        Me.txt_sdays.Size = New System.Drawing.Size(78, 22)
        Me.txt_sdays.TabIndex = 6
        Me.txt_sdays.Text = "15"
        Me.txt_sdays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_account
        '
        Me.txt_account.Location = New System.Drawing.Point(70, 29)
        Me.txt_account.Name = "txt_account"
        Me.txt_account.Size = New System.Drawing.Size(311, 22)
        Me.txt_account.TabIndex = 0
        '
        'lbl_sdays
        '
        Me.lbl_sdays.AutoSize = True
        Me.lbl_sdays.Location = New System.Drawing.Point(559, 32)
        Me.lbl_sdays.Name = "lbl_sdays"
        Me.lbl_sdays.Size = New System.Drawing.Size(63, 14)
        Me.lbl_sdays.TabIndex = 15
        Me.lbl_sdays.Text = "Side Days:"
        '
        'lbl_days
        '
        Me.lbl_days.AutoSize = True
        Me.lbl_days.Location = New System.Drawing.Point(559, 81)
        Me.lbl_days.Name = "lbl_days"
        Me.lbl_days.Size = New System.Drawing.Size(74, 14)
        Me.lbl_days.TabIndex = 13
        Me.lbl_days.Text = "No. of Days:"
        '
        'lbl_Rate
        '
        Me.lbl_Rate.AutoSize = True
        Me.lbl_Rate.Location = New System.Drawing.Point(559, 56)
        Me.lbl_Rate.Name = "lbl_Rate"
        Me.lbl_Rate.Size = New System.Drawing.Size(84, 14)
        Me.lbl_Rate.TabIndex = 11
        Me.lbl_Rate.Text = "Interest Rate:"
        '
        'chk_sday_fm_bill
        '
        Me.chk_sday_fm_bill.AutoSize = True
        Me.chk_sday_fm_bill.Location = New System.Drawing.Point(390, 80)
        Me.chk_sday_fm_bill.Name = "chk_sday_fm_bill"
        Me.chk_sday_fm_bill.Size = New System.Drawing.Size(155, 18)
        Me.chk_sday_fm_bill.TabIndex = 5
        Me.chk_sday_fm_bill.Text = "Take &Side Days from Bill"
        Me.chk_sday_fm_bill.UseVisualStyleBackColor = True
        '
        'cmb_type
        '
        Me.cmb_type.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cmb_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_type.FormattingEnabled = True
        Me.cmb_type.Items.AddRange(New Object() {"Whole", "Tallied", "Pending"})
        Me.cmb_type.Location = New System.Drawing.Point(70, 78)
        Me.cmb_type.Name = "cmb_type"
        Me.cmb_type.Size = New System.Drawing.Size(311, 22)
        Me.cmb_type.TabIndex = 2
        '
        'lbl_type
        '
        Me.lbl_type.AutoSize = True
        Me.lbl_type.Location = New System.Drawing.Point(6, 81)
        Me.lbl_type.Name = "lbl_type"
        Me.lbl_type.Size = New System.Drawing.Size(39, 14)
        Me.lbl_type.TabIndex = 8
        Me.lbl_type.Text = "Type:"
        '
        'txt_to_dt
        '
        Me.txt_to_dt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_to_dt.Location = New System.Drawing.Point(459, 53)
        Me.txt_to_dt.Mask = "00/00/0000"
        Me.txt_to_dt.Name = "txt_to_dt"
        Me.txt_to_dt.Size = New System.Drawing.Size(93, 22)
        Me.txt_to_dt.TabIndex = 4
        Me.txt_to_dt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_to_dt.ValidatingType = GetType(Date)
        '
        'lbl_to_dt
        '
        Me.lbl_to_dt.AutoSize = True
        Me.lbl_to_dt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_to_dt.Location = New System.Drawing.Point(387, 56)
        Me.lbl_to_dt.Name = "lbl_to_dt"
        Me.lbl_to_dt.Size = New System.Drawing.Size(56, 14)
        Me.lbl_to_dt.TabIndex = 7
        Me.lbl_to_dt.Text = "To Date:"
        '
        'txt_frm_dt
        '
        Me.txt_frm_dt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_frm_dt.Location = New System.Drawing.Point(459, 29)
        Me.txt_frm_dt.Mask = "00/00/0000"
        Me.txt_frm_dt.Name = "txt_frm_dt"
        Me.txt_frm_dt.Size = New System.Drawing.Size(93, 22)
        Me.txt_frm_dt.TabIndex = 3
        Me.txt_frm_dt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_frm_dt.ValidatingType = GetType(Date)
        '
        'lbl_frm_dt
        '
        Me.lbl_frm_dt.AutoSize = True
        Me.lbl_frm_dt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_frm_dt.Location = New System.Drawing.Point(387, 32)
        Me.lbl_frm_dt.Name = "lbl_frm_dt"
        Me.lbl_frm_dt.Size = New System.Drawing.Size(68, 14)
        Me.lbl_frm_dt.TabIndex = 4
        Me.lbl_frm_dt.Text = "From Date:"
        '
        'cmb_comp
        '
        Me.cmb_comp.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cmb_comp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_comp.FormattingEnabled = True
        Me.cmb_comp.Location = New System.Drawing.Point(70, 53)
        Me.cmb_comp.Name = "cmb_comp"
        Me.cmb_comp.Size = New System.Drawing.Size(311, 22)
        Me.cmb_comp.TabIndex = 1
        '
        'lbl_comp
        '
        Me.lbl_comp.AutoSize = True
        Me.lbl_comp.Location = New System.Drawing.Point(6, 56)
        Me.lbl_comp.Name = "lbl_comp"
        Me.lbl_comp.Size = New System.Drawing.Size(61, 14)
        Me.lbl_comp.TabIndex = 2
        Me.lbl_comp.Text = "Company:"
        '
        'lbl_account
        '
        Me.lbl_account.AutoSize = True
        Me.lbl_account.Location = New System.Drawing.Point(6, 32)
        Me.lbl_account.Name = "lbl_account"
        Me.lbl_account.Size = New System.Drawing.Size(57, 14)
        Me.lbl_account.TabIndex = 1
        Me.lbl_account.Text = "Account:"
        '
        'btn_show
        '
        Me.btn_show.Location = New System.Drawing.Point(572, 395)
        Me.btn_show.Name = "btn_show"
        Me.btn_show.Size = New System.Drawing.Size(104, 28)
        Me.btn_show.TabIndex = 2
        Me.btn_show.Text = "Show [F5]"
        Me.btn_show.UseVisualStyleBackColor = True
        '
        'intrep2Sform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(1191, 455)
        Me.Controls.Add(Me.gp_main)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "intrep2Sform"
        Me.ShowInTaskbar = False
        Me.Text = "intrep2Sform"
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_main.ResumeLayout(False)
        Me.gp_main.PerformLayout()
        CType(Me.gp_intrep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_intrep.ResumeLayout(False)
        CType(Me.flx_net_tot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_gnd_tot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_filters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_filters.ResumeLayout(False)
        Me.gp_filters.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
