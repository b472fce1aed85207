Partial Class ReceiptAdvFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReceiptAdvFrm))
        Me.pnl_MainProcess = New System.Windows.Forms.Panel()
        Me.lbl_ProText = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.gpBox_1 = New System.Windows.Forms.GroupBox()
        Me.lbl_txt_Prty_Bal = New System.Windows.Forms.Label()
        Me.lbl_txt_C_Bal = New System.Windows.Forms.Label()
        Me.lbl_PatyBal = New System.Windows.Forms.Label()
        Me.lbl_CustBal = New System.Windows.Forms.Label()
        Me.txtmsk_Date = New System.Windows.Forms.MaskedTextBox()
        Me.txt_Slip = New System.Windows.Forms.TextBox()
        Me.lbl_Date = New System.Windows.Forms.Label()
        Me.txt_Voucher = New System.Windows.Forms.TextBox()
        Me.lbl_Slip = New System.Windows.Forms.Label()
        Me.lbl_Voucher = New System.Windows.Forms.Label()
        Me.txt_Source = New System.Windows.Forms.TextBox()
        Me.lbl_Source = New System.Windows.Forms.Label()
        Me.txt_Destination = New System.Windows.Forms.TextBox()
        Me.lbl_Dest = New System.Windows.Forms.Label()
        Me.MCalendar = New System.Windows.Forms.MonthCalendar()
        Me.gpBox_2 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.flx_Entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_ETotals = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gpBox_3 = New System.Windows.Forms.GroupBox()
        Me.flx_BillDetails = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.tolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlpProvdr = New System.Windows.Forms.HelpProvider()
        Me.txtMsk_GrdDate = New System.Windows.Forms.MaskedTextBox()
        Me.flx_BillList = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_AccList = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_OldBills = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmb_grd_EtryType = New System.Windows.Forms.ComboBox()
        Me.pnl_BillList = New System.Windows.Forms.Panel()
        Me.btn_Refresh = New System.Windows.Forms.Button()
        Me.pnl_AccList = New System.Windows.Forms.Panel()
        Me.InsertRowAtLastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertRowAthereToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveCurrentRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cntxtMnuSrp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pnl_MainProcess.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpBox_1.SuspendLayout()
        Me.gpBox_2.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpBox_3.SuspendLayout()
        CType(Me.flx_BillDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_BillList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_AccList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_OldBills, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_BillList.SuspendLayout()
        Me.pnl_AccList.SuspendLayout()
        Me.cntxtMnuSrp.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_MainProcess
        '
        Me.pnl_MainProcess.Controls.Add(Me.lbl_ProText)
        Me.pnl_MainProcess.Controls.Add(Me.PictureBox2)
        Me.pnl_MainProcess.Location = New System.Drawing.Point(512, 492)
        Me.pnl_MainProcess.Name = "pnl_MainProcess"
        Me.pnl_MainProcess.Size = New System.Drawing.Size(234, 43)
        Me.pnl_MainProcess.TabIndex = 32
        '
        'lbl_ProText
        '
        Me.lbl_ProText.AutoSize = True
        Me.lbl_ProText.Location = New System.Drawing.Point(41, 15)
        Me.lbl_ProText.Name = "lbl_ProText"
        Me.lbl_ProText.Size = New System.Drawing.Size(38, 13)
        Me.lbl_ProText.TabIndex = 1
        Me.lbl_ProText.Text = "Label8"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.i_animated_loading_32_2
        Me.PictureBox2.Location = New System.Drawing.Point(3, 5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'gpBox_1
        '
        Me.gpBox_1.Controls.Add(Me.lbl_txt_Prty_Bal)
        Me.gpBox_1.Controls.Add(Me.lbl_txt_C_Bal)
        Me.gpBox_1.Controls.Add(Me.lbl_PatyBal)
        Me.gpBox_1.Controls.Add(Me.lbl_CustBal)
        Me.gpBox_1.Controls.Add(Me.txtmsk_Date)
        Me.gpBox_1.Controls.Add(Me.txt_Slip)
        Me.gpBox_1.Controls.Add(Me.lbl_Date)
        Me.gpBox_1.Controls.Add(Me.txt_Voucher)
        Me.gpBox_1.Controls.Add(Me.lbl_Slip)
        Me.gpBox_1.Controls.Add(Me.lbl_Voucher)
        Me.gpBox_1.Controls.Add(Me.txt_Source)
        Me.gpBox_1.Controls.Add(Me.lbl_Source)
        Me.gpBox_1.Controls.Add(Me.txt_Destination)
        Me.gpBox_1.Controls.Add(Me.lbl_Dest)
        Me.gpBox_1.Location = New System.Drawing.Point(12, 12)
        Me.gpBox_1.Name = "gpBox_1"
        Me.gpBox_1.Size = New System.Drawing.Size(910, 88)
        Me.gpBox_1.TabIndex = 0
        Me.gpBox_1.TabStop = False
        Me.gpBox_1.Text = "Account and Slip"
        '
        'lbl_txt_Prty_Bal
        '
        Me.lbl_txt_Prty_Bal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_Prty_Bal.ForeColor = System.Drawing.Color.Crimson
        Me.lbl_txt_Prty_Bal.Location = New System.Drawing.Point(757, 56)
        Me.lbl_txt_Prty_Bal.Name = "lbl_txt_Prty_Bal"
        Me.lbl_txt_Prty_Bal.Size = New System.Drawing.Size(84, 13)
        Me.lbl_txt_Prty_Bal.TabIndex = 20
        Me.lbl_txt_Prty_Bal.Text = "0.00"
        Me.lbl_txt_Prty_Bal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_txt_C_Bal
        '
        Me.lbl_txt_C_Bal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_C_Bal.ForeColor = System.Drawing.Color.Crimson
        Me.lbl_txt_C_Bal.Location = New System.Drawing.Point(757, 29)
        Me.lbl_txt_C_Bal.Name = "lbl_txt_C_Bal"
        Me.lbl_txt_C_Bal.Size = New System.Drawing.Size(84, 13)
        Me.lbl_txt_C_Bal.TabIndex = 19
        Me.lbl_txt_C_Bal.Text = "0.00"
        Me.lbl_txt_C_Bal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_PatyBal
        '
        Me.lbl_PatyBal.AutoSize = True
        Me.lbl_PatyBal.Location = New System.Drawing.Point(703, 56)
        Me.lbl_PatyBal.Name = "lbl_PatyBal"
        Me.lbl_PatyBal.Size = New System.Drawing.Size(48, 13)
        Me.lbl_PatyBal.TabIndex = 18
        Me.lbl_PatyBal.Text = "Balance:"
        Me.lbl_PatyBal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_CustBal
        '
        Me.lbl_CustBal.AutoSize = True
        Me.lbl_CustBal.Location = New System.Drawing.Point(703, 29)
        Me.lbl_CustBal.Name = "lbl_CustBal"
        Me.lbl_CustBal.Size = New System.Drawing.Size(48, 13)
        Me.lbl_CustBal.TabIndex = 17
        Me.lbl_CustBal.Text = "Balance:"
        Me.lbl_CustBal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtmsk_Date
        '
        Me.txtmsk_Date.BeepOnError = True
        Me.hlpProvdr.SetHelpNavigator(Me.txtmsk_Date, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txtmsk_Date, "Press Ctrl+Enter to view Calander")
        Me.txtmsk_Date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_Date.Location = New System.Drawing.Point(626, 26)
        Me.txtmsk_Date.Mask = "00/00/0000"
        Me.txtmsk_Date.Name = "txtmsk_Date"
        Me.txtmsk_Date.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.hlpProvdr.SetShowHelp(Me.txtmsk_Date, True)
        Me.txtmsk_Date.Size = New System.Drawing.Size(71, 21)
        Me.txtmsk_Date.TabIndex = 4
        Me.txtmsk_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_Date.ValidatingType = GetType(Date)
        '
        'txt_Slip
        '
        Me.txt_Slip.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_Slip, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_Slip, "Enter alphanumeric value with maximum 15 Characters length.")
        Me.txt_Slip.Location = New System.Drawing.Point(475, 53)
        Me.txt_Slip.MaxLength = 15
        Me.txt_Slip.Name = "txt_Slip"
        Me.hlpProvdr.SetShowHelp(Me.txt_Slip, True)
        Me.txt_Slip.Size = New System.Drawing.Size(100, 21)
        Me.txt_Slip.TabIndex = 3
        '
        'lbl_Date
        '
        Me.lbl_Date.AutoSize = True
        Me.lbl_Date.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Date.ForeColor = System.Drawing.Color.Black
        Me.lbl_Date.Location = New System.Drawing.Point(586, 29)
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Date.TabIndex = 16
        Me.lbl_Date.Text = "Date:"
        Me.lbl_Date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Voucher
        '
        Me.txt_Voucher.BackColor = System.Drawing.Color.White
        Me.txt_Voucher.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Voucher.ForeColor = System.Drawing.Color.Red
        Me.txt_Voucher.Location = New System.Drawing.Point(475, 26)
        Me.txt_Voucher.Name = "txt_Voucher"
        Me.txt_Voucher.ReadOnly = True
        Me.txt_Voucher.Size = New System.Drawing.Size(100, 21)
        Me.txt_Voucher.TabIndex = 2
        Me.txt_Voucher.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Slip
        '
        Me.lbl_Slip.AutoSize = True
        Me.lbl_Slip.Location = New System.Drawing.Point(419, 56)
        Me.lbl_Slip.Name = "lbl_Slip"
        Me.lbl_Slip.Size = New System.Drawing.Size(27, 13)
        Me.lbl_Slip.TabIndex = 5
        Me.lbl_Slip.Text = "Slip:"
        Me.lbl_Slip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Voucher
        '
        Me.lbl_Voucher.AutoSize = True
        Me.lbl_Voucher.Location = New System.Drawing.Point(419, 29)
        Me.lbl_Voucher.Name = "lbl_Voucher"
        Me.lbl_Voucher.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Voucher.TabIndex = 4
        Me.lbl_Voucher.Text = "Voucher:"
        Me.lbl_Voucher.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Source
        '
        Me.txt_Source.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_Source, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_Source, "Press Enter Key to Browse Accounts.  Press Ctrl+Enter to Search Account of a Bill" &
        ". Press Esc to default state (ReadOnly)")
        Me.txt_Source.Location = New System.Drawing.Point(124, 53)
        Me.txt_Source.Name = "txt_Source"
        Me.hlpProvdr.SetShowHelp(Me.txt_Source, True)
        Me.txt_Source.Size = New System.Drawing.Size(289, 21)
        Me.txt_Source.TabIndex = 1
        '
        'lbl_Source
        '
        Me.lbl_Source.AutoSize = True
        Me.lbl_Source.Location = New System.Drawing.Point(6, 56)
        Me.lbl_Source.Name = "lbl_Source"
        Me.lbl_Source.Size = New System.Drawing.Size(101, 13)
        Me.lbl_Source.TabIndex = 2
        Me.lbl_Source.Text = "Party Account / Bill:"
        Me.lbl_Source.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Destination
        '
        Me.txt_Destination.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Destination.Location = New System.Drawing.Point(124, 26)
        Me.txt_Destination.Name = "txt_Destination"
        Me.txt_Destination.Size = New System.Drawing.Size(289, 21)
        Me.txt_Destination.TabIndex = 0
        '
        'lbl_Dest
        '
        Me.lbl_Dest.AutoSize = True
        Me.lbl_Dest.Location = New System.Drawing.Point(6, 29)
        Me.lbl_Dest.Name = "lbl_Dest"
        Me.lbl_Dest.Size = New System.Drawing.Size(112, 13)
        Me.lbl_Dest.TabIndex = 0
        Me.lbl_Dest.Text = "Cash/Bank/Customer:"
        Me.lbl_Dest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MCalendar
        '
        Me.MCalendar.BackColor = System.Drawing.Color.NavajoWhite
        Me.MCalendar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MCalendar.Location = New System.Drawing.Point(638, 12)
        Me.MCalendar.Name = "MCalendar"
        Me.MCalendar.TabIndex = 5
        Me.MCalendar.TabStop = False
        Me.MCalendar.TitleBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'gpBox_2
        '
        Me.gpBox_2.Controls.Add(Me.SplitContainer1)
        Me.gpBox_2.Location = New System.Drawing.Point(12, 106)
        Me.gpBox_2.Name = "gpBox_2"
        Me.gpBox_2.Size = New System.Drawing.Size(910, 176)
        Me.gpBox_2.TabIndex = 1
        Me.gpBox_2.TabStop = False
        Me.gpBox_2.Text = "Receipt Entry"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 17)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.flx_Entry)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.flx_ETotals)
        Me.SplitContainer1.Panel2MinSize = 7
        Me.SplitContainer1.Size = New System.Drawing.Size(904, 156)
        Me.SplitContainer1.SplitterDistance = 145
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 1
        Me.SplitContainer1.TabStop = False
        '
        'flx_Entry
        '
        Me.flx_Entry.AllowEditing = False
        Me.flx_Entry.BackColor = System.Drawing.Color.White
        Me.flx_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Entry.ColumnInfo = "10,1,0,0,0,90,Columns:3{Caption:""`"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.flx_Entry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_Entry.ForeColor = System.Drawing.Color.Black
        Me.flx_Entry.Location = New System.Drawing.Point(0, 0)
        Me.flx_Entry.Name = "flx_Entry"
        Me.flx_Entry.Rows.DefaultSize = 18
        Me.flx_Entry.Size = New System.Drawing.Size(904, 145)
        Me.flx_Entry.StyleInfo = resources.GetString("flx_Entry.StyleInfo")
        Me.flx_Entry.TabIndex = 0
        Me.flx_Entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flx_ETotals
        '
        Me.flx_ETotals.AllowEditing = False
        Me.flx_ETotals.BackColor = System.Drawing.Color.White
        Me.flx_ETotals.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_ETotals.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx_ETotals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_ETotals.ForeColor = System.Drawing.Color.Black
        Me.flx_ETotals.Location = New System.Drawing.Point(0, 0)
        Me.flx_ETotals.Name = "flx_ETotals"
        Me.flx_ETotals.Rows.DefaultSize = 18
        Me.flx_ETotals.Size = New System.Drawing.Size(904, 10)
        Me.flx_ETotals.StyleInfo = resources.GetString("flx_ETotals.StyleInfo")
        Me.flx_ETotals.TabIndex = 2
        Me.flx_ETotals.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'gpBox_3
        '
        Me.gpBox_3.Controls.Add(Me.flx_BillDetails)
        Me.gpBox_3.Location = New System.Drawing.Point(9, 288)
        Me.gpBox_3.Name = "gpBox_3"
        Me.gpBox_3.Size = New System.Drawing.Size(910, 112)
        Me.gpBox_3.TabIndex = 2
        Me.gpBox_3.TabStop = False
        Me.gpBox_3.Text = "Bill Details"
        '
        'flx_BillDetails
        '
        Me.flx_BillDetails.AllowEditing = False
        Me.flx_BillDetails.BackColor = System.Drawing.Color.White
        Me.flx_BillDetails.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_BillDetails.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx_BillDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_BillDetails.ForeColor = System.Drawing.Color.Black
        Me.flx_BillDetails.Location = New System.Drawing.Point(3, 17)
        Me.flx_BillDetails.Name = "flx_BillDetails"
        Me.flx_BillDetails.Rows.DefaultSize = 18
        Me.flx_BillDetails.Size = New System.Drawing.Size(904, 92)
        Me.flx_BillDetails.StyleInfo = resources.GetString("flx_BillDetails.StyleInfo")
        Me.flx_BillDetails.TabIndex = 0
        Me.flx_BillDetails.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'btn_Close
        '
        Me.btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Close.Location = New System.Drawing.Point(840, 482)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(82, 28)
        Me.btn_Close.TabIndex = 5
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.hlpProvdr.SetHelpNavigator(Me.btn_Save, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.btn_Save, "Press Ctrl+UpArrow to move to Last Row of Entry Pad")
        Me.btn_Save.Location = New System.Drawing.Point(752, 482)
        Me.btn_Save.Name = "btn_Save"
        Me.hlpProvdr.SetShowHelp(Me.btn_Save, True)
        Me.btn_Save.Size = New System.Drawing.Size(82, 28)
        Me.btn_Save.TabIndex = 3
        Me.btn_Save.Text = "&Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Print
        '
        Me.btn_Print.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Print.Location = New System.Drawing.Point(664, 482)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(82, 28)
        Me.btn_Print.TabIndex = 4
        Me.btn_Print.Text = "&Print"
        Me.btn_Print.UseVisualStyleBackColor = True
        '
        'tolTips
        '
        Me.tolTips.AutoPopDelay = 5000
        Me.tolTips.BackColor = System.Drawing.Color.PeachPuff
        Me.tolTips.InitialDelay = 1000
        Me.tolTips.IsBalloon = True
        Me.tolTips.ReshowDelay = 100
        Me.tolTips.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.tolTips.ToolTipTitle = "Help & Support"
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        '
        'txtMsk_GrdDate
        '
        Me.txtMsk_GrdDate.BeepOnError = True
        Me.txtMsk_GrdDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMsk_GrdDate.ForeColor = System.Drawing.Color.Red
        Me.hlpProvdr.SetHelpNavigator(Me.txtMsk_GrdDate, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtMsk_GrdDate.Location = New System.Drawing.Point(840, 440)
        Me.txtMsk_GrdDate.Mask = "00/00/0000"
        Me.txtMsk_GrdDate.Name = "txtMsk_GrdDate"
        Me.txtMsk_GrdDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.hlpProvdr.SetShowHelp(Me.txtMsk_GrdDate, True)
        Me.txtMsk_GrdDate.Size = New System.Drawing.Size(71, 21)
        Me.txtMsk_GrdDate.TabIndex = 34
        Me.txtMsk_GrdDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMsk_GrdDate.ValidatingType = GetType(Date)
        '
        'flx_BillList
        '
        Me.flx_BillList.AllowEditing = False
        Me.flx_BillList.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.flx_BillList.BackColor = System.Drawing.Color.White
        Me.flx_BillList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_BillList.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx_BillList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_BillList.ForeColor = System.Drawing.Color.Black
        Me.hlpProvdr.SetHelpNavigator(Me.flx_BillList, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.flx_BillList, "Press Ctrl+Q to Close")
        Me.flx_BillList.Location = New System.Drawing.Point(0, 0)
        Me.flx_BillList.Name = "flx_BillList"
        Me.flx_BillList.Rows.DefaultSize = 18
        Me.hlpProvdr.SetShowHelp(Me.flx_BillList, True)
        Me.flx_BillList.Size = New System.Drawing.Size(436, 70)
        Me.flx_BillList.StyleInfo = resources.GetString("flx_BillList.StyleInfo")
        Me.flx_BillList.TabIndex = 0
        Me.flx_BillList.TabStop = False
        Me.flx_BillList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'flx_AccList
        '
        Me.flx_AccList.AllowEditing = False
        Me.flx_AccList.AutoResize = False
        Me.flx_AccList.BackColor = System.Drawing.Color.White
        Me.flx_AccList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_AccList.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx_AccList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_AccList.Enabled = False
        Me.flx_AccList.ForeColor = System.Drawing.Color.Black
        Me.hlpProvdr.SetHelpNavigator(Me.flx_AccList, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.flx_AccList, "Press F3 to go Filter Row. Press Enter in Filter Row to Filter Data with Filter St" &
        "ring. Press Enter in a Data Row to select that Account. Press Esc to cancel.")
        Me.flx_AccList.Location = New System.Drawing.Point(0, 0)
        Me.flx_AccList.Name = "flx_AccList"
        Me.flx_AccList.Rows.DefaultSize = 18
        Me.hlpProvdr.SetShowHelp(Me.flx_AccList, True)
        Me.flx_AccList.Size = New System.Drawing.Size(480, 112)
        Me.flx_AccList.StyleInfo = resources.GetString("flx_AccList.StyleInfo")
        Me.flx_AccList.TabIndex = 0
        Me.flx_AccList.TabStop = False
        Me.flx_AccList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System
        '
        'flx_OldBills
        '
        Me.flx_OldBills.AllowEditing = False
        Me.flx_OldBills.AutoResize = False
        Me.flx_OldBills.BackColor = System.Drawing.Color.White
        Me.flx_OldBills.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_OldBills.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx_OldBills.Enabled = False
        Me.flx_OldBills.ForeColor = System.Drawing.Color.Black
        Me.hlpProvdr.SetHelpNavigator(Me.flx_OldBills, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.flx_OldBills, "Press F3 to go Filter Row. Press Enter in Filter Row to Filter Data with Filter St" &
        "ring. Press Enter in a Data Row to select that Account. Press Esc to cancel.")
        Me.flx_OldBills.Location = New System.Drawing.Point(663, 2)
        Me.flx_OldBills.Name = "flx_OldBills"
        Me.flx_OldBills.Rows.DefaultSize = 18
        Me.hlpProvdr.SetShowHelp(Me.flx_OldBills, True)
        Me.flx_OldBills.Size = New System.Drawing.Size(248, 52)
        Me.flx_OldBills.StyleInfo = resources.GetString("flx_OldBills.StyleInfo")
        Me.flx_OldBills.TabIndex = 43
        Me.flx_OldBills.TabStop = False
        Me.flx_OldBills.Visible = False
        Me.flx_OldBills.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System
        '
        'cmb_grd_EtryType
        '
        Me.cmb_grd_EtryType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_grd_EtryType.FormattingEnabled = True
        Me.cmb_grd_EtryType.Location = New System.Drawing.Point(693, 438)
        Me.cmb_grd_EtryType.Name = "cmb_grd_EtryType"
        Me.cmb_grd_EtryType.Size = New System.Drawing.Size(141, 21)
        Me.cmb_grd_EtryType.TabIndex = 35
        '
        'pnl_BillList
        '
        Me.pnl_BillList.Controls.Add(Me.flx_BillList)
        Me.pnl_BillList.Location = New System.Drawing.Point(487, 406)
        Me.pnl_BillList.Name = "pnl_BillList"
        Me.pnl_BillList.Size = New System.Drawing.Size(436, 70)
        Me.pnl_BillList.TabIndex = 36
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Location = New System.Drawing.Point(576, 482)
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(82, 28)
        Me.btn_Refresh.TabIndex = 6
        Me.btn_Refresh.Text = "&Refresh"
        Me.btn_Refresh.UseVisualStyleBackColor = True
        '
        'pnl_AccList
        '
        Me.pnl_AccList.Controls.Add(Me.flx_AccList)
        Me.pnl_AccList.Location = New System.Drawing.Point(9, 406)
        Me.pnl_AccList.Name = "pnl_AccList"
        Me.pnl_AccList.Size = New System.Drawing.Size(480, 112)
        Me.pnl_AccList.TabIndex = 42
        Me.pnl_AccList.TabStop = True
        '
        'InsertRowAtLastToolStripMenuItem
        '
        Me.InsertRowAtLastToolStripMenuItem.Image = My.Resources.Resources.table_align_columns_16x16
        Me.InsertRowAtLastToolStripMenuItem.Name = "InsertRowAtLastToolStripMenuItem"
        Me.InsertRowAtLastToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.InsertRowAtLastToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.InsertRowAtLastToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.InsertRowAtLastToolStripMenuItem.Text = "Insert Row at &Last"
        Me.InsertRowAtLastToolStripMenuItem.ToolTipText = "Inserts a new Row as last row"
        '
        'InsertRowAthereToolStripMenuItem
        '
        Me.InsertRowAthereToolStripMenuItem.Image = My.Resources.Resources.table_align_rows_16x16
        Me.InsertRowAthereToolStripMenuItem.Name = "InsertRowAthereToolStripMenuItem"
        Me.InsertRowAthereToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.InsertRowAthereToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.InsertRowAthereToolStripMenuItem.Text = "Insert Row at &here"
        Me.InsertRowAthereToolStripMenuItem.ToolTipText = "Inserts a new Row at Current Position"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(255, 6)
        '
        'RemoveCurrentRowToolStripMenuItem
        '
        Me.RemoveCurrentRowToolStripMenuItem.Image = My.Resources.Resources.delete_16x16
        Me.RemoveCurrentRowToolStripMenuItem.Name = "RemoveCurrentRowToolStripMenuItem"
        Me.RemoveCurrentRowToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.RemoveCurrentRowToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.RemoveCurrentRowToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.RemoveCurrentRowToolStripMenuItem.Text = "&Remove selected Row(s)"
        Me.RemoveCurrentRowToolStripMenuItem.ToolTipText = "Removes selected Row(s)"
        '
        'cntxtMnuSrp
        '
        Me.cntxtMnuSrp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertRowAtLastToolStripMenuItem, Me.InsertRowAthereToolStripMenuItem, Me.ToolStripMenuItem1, Me.RemoveCurrentRowToolStripMenuItem})
        Me.cntxtMnuSrp.Name = "cntxtMnuSrp"
        Me.cntxtMnuSrp.Size = New System.Drawing.Size(259, 76)
        '
        'ReceiptAdvFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(928, 532)
        Me.Controls.Add(Me.flx_OldBills)
        Me.Controls.Add(Me.pnl_AccList)
        Me.Controls.Add(Me.btn_Print)
        Me.Controls.Add(Me.btn_Refresh)
        Me.Controls.Add(Me.cmb_grd_EtryType)
        Me.Controls.Add(Me.pnl_MainProcess)
        Me.Controls.Add(Me.pnl_BillList)
        Me.Controls.Add(Me.txtMsk_GrdDate)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.gpBox_3)
        Me.Controls.Add(Me.gpBox_2)
        Me.Controls.Add(Me.gpBox_1)
        Me.Controls.Add(Me.MCalendar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReceiptAdvFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ReceiptAdvFrm"
        Me.pnl_MainProcess.ResumeLayout(False)
        Me.pnl_MainProcess.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpBox_1.ResumeLayout(False)
        Me.gpBox_1.PerformLayout()
        Me.gpBox_2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpBox_3.ResumeLayout(False)
        CType(Me.flx_BillDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_BillList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_AccList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_OldBills, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_BillList.ResumeLayout(False)
        Me.pnl_AccList.ResumeLayout(False)
        Me.cntxtMnuSrp.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
