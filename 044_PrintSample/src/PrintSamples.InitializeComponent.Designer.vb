Partial Class PrintSamples
    Inherits MIVOTOR.ParamDlg

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.chkCompany = New System.Windows.Forms.CheckBox()
        Me.chkCompAddr = New System.Windows.Forms.CheckBox()
        Me.chkDoublePrint = New System.Windows.Forms.CheckBox()
        Me.cmbPrint = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpPrintBox = New System.Windows.Forms.GroupBox()
        Me.txtTransId = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.chkPrintDocument = New System.Windows.Forms.CheckBox()
        Me.txtSize = New System.Windows.Forms.TextBox()
        Me.chkLandspace = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtPageEject = New System.Windows.Forms.TextBox()
        Me.chkPrintAddLess0 = New System.Windows.Forms.CheckBox()
        Me.btnClearImage = New System.Windows.Forms.Button()
        Me.btnViewImage = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnExplore = New System.Windows.Forms.Button()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.cmbName = New System.Windows.Forms.ComboBox()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.rtHeader = New System.Windows.Forms.RichTextBox()
        Me.cmPrintType = New System.Windows.Forms.ContextMenuStrip()
        Me.tsm_PrintType = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRN_BOLD_START = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRN_BOLD_END = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRN_ENLARGE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRN_NORMAL_E = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRN_CONDENSE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRN_NORMAL_C = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRN_ELITE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRN_NORMAL_EL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRN_DBL_HT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRN_NORMAL_DBL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CenterPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tms_Space = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Padr = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_padl = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Replicate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RupeesToWord = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_iif = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BACKSPACE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Line = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AddLess = New System.Windows.Forms.ToolStripMenuItem()
        Me.TranscationInvetoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Masters = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_detls = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Transcation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Inventory = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SubDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SubOutwardDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SubInwardDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_salespursumm = New System.Windows.Forms.ToolStripMenuItem()
        Me.JournalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_JournalMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_JournalDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReceiptPaymentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RecipetMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ReceiptPaymentDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ProductionMst = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AccountMst = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.rtDistinctDetails = New System.Windows.Forms.RichTextBox()
        Me.chkTrim = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtItemPrintHoriz = New MIVOTOR.txts()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.rtItemTotal = New System.Windows.Forms.RichTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.rtDetails = New System.Windows.Forms.RichTextBox()
        Me.rtDetMaster = New System.Windows.Forms.RichTextBox()
        Me.txtItemPrint = New MIVOTOR.txts()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkLeaveItemDetailsSpace = New System.Windows.Forms.CheckBox()
        Me.txtSubItemPrintVert = New MIVOTOR.txts()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.rtSubItemFooter = New System.Windows.Forms.RichTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.rtSubItemDet = New System.Windows.Forms.RichTextBox()
        Me.rtSubItemHeader = New System.Windows.Forms.RichTextBox()
        Me.txtSubItemPrintHorz = New MIVOTOR.txts()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.chkBillDet = New System.Windows.Forms.CheckBox()
        Me.rbUnChecked = New System.Windows.Forms.RadioButton()
        Me.rbchecked = New System.Windows.Forms.RadioButton()
        Me.rbAll = New System.Windows.Forms.RadioButton()
        Me.chkLeaveItemSpace = New System.Windows.Forms.CheckBox()
        Me.chkSumAfterEachAddLess = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.rtAddLess = New System.Windows.Forms.RichTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.rtFooter = New System.Windows.Forms.RichTextBox()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.rtTermsCond = New System.Windows.Forms.RichTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.grpPrintBox.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.cmPrintType.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkCompany
        '
        Me.chkCompany.AutoSize = True
        Me.chkCompany.Checked = True
        Me.chkCompany.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCompany.Location = New System.Drawing.Point(818, 17)
        Me.chkCompany.Name = "chkCompany"
        Me.chkCompany.Size = New System.Drawing.Size(113, 17)
        Me.chkCompany.TabIndex = 5
        Me.chkCompany.Text = "Company Heading"
        Me.chkCompany.UseVisualStyleBackColor = True
        Me.chkCompany.Visible = False
        '
        'chkCompAddr
        '
        Me.chkCompAddr.AutoSize = True
        Me.chkCompAddr.Checked = True
        Me.chkCompAddr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCompAddr.Location = New System.Drawing.Point(818, 42)
        Me.chkCompAddr.Name = "chkCompAddr"
        Me.chkCompAddr.Size = New System.Drawing.Size(111, 17)
        Me.chkCompAddr.TabIndex = 6
        Me.chkCompAddr.Text = "Company Address"
        Me.chkCompAddr.UseVisualStyleBackColor = True
        Me.chkCompAddr.Visible = False
        '
        'chkDoublePrint
        '
        Me.chkDoublePrint.AutoSize = True
        Me.chkDoublePrint.Location = New System.Drawing.Point(818, 68)
        Me.chkDoublePrint.Name = "chkDoublePrint"
        Me.chkDoublePrint.Size = New System.Drawing.Size(84, 17)
        Me.chkDoublePrint.TabIndex = 8
        Me.chkDoublePrint.Text = "Double Print"
        Me.chkDoublePrint.UseVisualStyleBackColor = True
        '
        'cmbPrint
        '
        Me.cmbPrint.FormattingEnabled = True
        Me.cmbPrint.Location = New System.Drawing.Point(74, 20)
        Me.cmbPrint.Name = "cmbPrint"
        Me.cmbPrint.Size = New System.Drawing.Size(167, 21)
        Me.cmbPrint.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Print"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Name"
        '
        'grpPrintBox
        '
        Me.grpPrintBox.BackColor = System.Drawing.SystemColors.Control
        Me.grpPrintBox.Controls.Add(Me.txtTransId)
        Me.grpPrintBox.Controls.Add(Me.Label27)
        Me.grpPrintBox.Controls.Add(Me.chkPrintDocument)
        Me.grpPrintBox.Controls.Add(Me.txtSize)
        Me.grpPrintBox.Controls.Add(Me.chkLandspace)
        Me.grpPrintBox.Controls.Add(Me.Label23)
        Me.grpPrintBox.Controls.Add(Me.txtPageEject)
        Me.grpPrintBox.Controls.Add(Me.chkPrintAddLess0)
        Me.grpPrintBox.Controls.Add(Me.btnClearImage)
        Me.grpPrintBox.Controls.Add(Me.btnViewImage)
        Me.grpPrintBox.Controls.Add(Me.Label20)
        Me.grpPrintBox.Controls.Add(Me.Label19)
        Me.grpPrintBox.Controls.Add(Me.btnExplore)
        Me.grpPrintBox.Controls.Add(Me.txtPath)
        Me.grpPrintBox.Controls.Add(Me.cmbName)
        Me.grpPrintBox.Controls.Add(Me.btnLoad)
        Me.grpPrintBox.Controls.Add(Me.Label3)
        Me.grpPrintBox.Controls.Add(Me.Label2)
        Me.grpPrintBox.Controls.Add(Me.Label1)
        Me.grpPrintBox.Controls.Add(Me.cmbPrint)
        Me.grpPrintBox.Controls.Add(Me.chkDoublePrint)
        Me.grpPrintBox.Controls.Add(Me.chkCompAddr)
        Me.grpPrintBox.Controls.Add(Me.chkCompany)
        Me.grpPrintBox.Location = New System.Drawing.Point(1, 5)
        Me.grpPrintBox.Name = "grpPrintBox"
        Me.grpPrintBox.Size = New System.Drawing.Size(939, 95)
        Me.grpPrintBox.TabIndex = 0
        Me.grpPrintBox.TabStop = False
        Me.grpPrintBox.Text = "Print Box"
        '
        'txtTransId
        '
        Me.txtTransId.Location = New System.Drawing.Point(385, 47)
        Me.txtTransId.Name = "txtTransId"
        Me.txtTransId.Size = New System.Drawing.Size(30, 20)
        Me.txtTransId.TabIndex = 20
        Me.txtTransId.TabStop = False
        Me.txtTransId.Text = "1"
        Me.txtTransId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(336, 50)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(43, 13)
        Me.Label27.TabIndex = 21
        Me.Label27.Text = "TransId"
        '
        'chkPrintDocument
        '
        Me.chkPrintDocument.AutoSize = True
        Me.chkPrintDocument.Location = New System.Drawing.Point(493, 68)
        Me.chkPrintDocument.Name = "chkPrintDocument"
        Me.chkPrintDocument.Size = New System.Drawing.Size(99, 17)
        Me.chkPrintDocument.TabIndex = 19
        Me.chkPrintDocument.Text = "Print Document"
        Me.chkPrintDocument.UseVisualStyleBackColor = True
        '
        'txtSize
        '
        Me.txtSize.Location = New System.Drawing.Point(74, 69)
        Me.txtSize.Name = "txtSize"
        Me.txtSize.Size = New System.Drawing.Size(30, 20)
        Me.txtSize.TabIndex = 4
        Me.txtSize.Text = "12"
        Me.txtSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkLandspace
        '
        Me.chkLandspace.AutoSize = True
        Me.chkLandspace.Location = New System.Drawing.Point(604, 68)
        Me.chkLandspace.Name = "chkLandspace"
        Me.chkLandspace.Size = New System.Drawing.Size(79, 17)
        Me.chkLandspace.TabIndex = 18
        Me.chkLandspace.Text = "Landscape"
        Me.chkLandspace.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(146, 74)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(59, 13)
        Me.Label23.TabIndex = 17
        Me.Label23.Text = "Page Eject"
        '
        'txtPageEject
        '
        Me.txtPageEject.Location = New System.Drawing.Point(211, 70)
        Me.txtPageEject.Name = "txtPageEject"
        Me.txtPageEject.Size = New System.Drawing.Size(30, 20)
        Me.txtPageEject.TabIndex = 16
        Me.txtPageEject.Text = "-1"
        Me.txtPageEject.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkPrintAddLess0
        '
        Me.chkPrintAddLess0.AutoSize = True
        Me.chkPrintAddLess0.Location = New System.Drawing.Point(696, 68)
        Me.chkPrintAddLess0.Name = "chkPrintAddLess0"
        Me.chkPrintAddLess0.Size = New System.Drawing.Size(115, 17)
        Me.chkPrintAddLess0.TabIndex = 15
        Me.chkPrintAddLess0.Text = "Print AddLess  = 0 "
        Me.chkPrintAddLess0.UseVisualStyleBackColor = True
        '
        'btnClearImage
        '
        Me.btnClearImage.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearImage.ForeColor = System.Drawing.Color.DarkRed
        Me.btnClearImage.Location = New System.Drawing.Point(711, 22)
        Me.btnClearImage.Name = "btnClearImage"
        Me.btnClearImage.Size = New System.Drawing.Size(24, 22)
        Me.btnClearImage.TabIndex = 14
        Me.btnClearImage.Tag = "Clear The Image"
        Me.btnClearImage.Text = "X"
        Me.btnClearImage.UseVisualStyleBackColor = True
        '
        'btnViewImage
        '
        Me.btnViewImage.Location = New System.Drawing.Point(737, 22)
        Me.btnViewImage.Name = "btnViewImage"
        Me.btnViewImage.Size = New System.Drawing.Size(74, 23)
        Me.btnViewImage.TabIndex = 13
        Me.btnViewImage.Text = "&View Image"
        Me.btnViewImage.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(338, 26)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(98, 13)
        Me.Label20.TabIndex = 12
        Me.Label20.Text = "Widows Printing"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(247, 25)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 11
        Me.Label19.Text = "Image Path for "
        '
        'btnExplore
        '
        Me.btnExplore.Location = New System.Drawing.Point(686, 22)
        Me.btnExplore.Name = "btnExplore"
        Me.btnExplore.Size = New System.Drawing.Size(24, 22)
        Me.btnExplore.TabIndex = 10
        Me.btnExplore.Text = "..."
        Me.btnExplore.UseVisualStyleBackColor = True
        '
        'txtPath
        '
        Me.txtPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPath.Enabled = False
        Me.txtPath.Location = New System.Drawing.Point(441, 23)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(245, 20)
        Me.txtPath.TabIndex = 9
        '
        'cmbName
        '
        Me.cmbName.FormattingEnabled = True
        Me.cmbName.Location = New System.Drawing.Point(74, 45)
        Me.cmbName.Name = "cmbName"
        Me.cmbName.Size = New System.Drawing.Size(167, 21)
        Me.cmbName.TabIndex = 2
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(247, 45)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(74, 23)
        Me.btnLoad.TabIndex = 3
        Me.btnLoad.Text = "&Load"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Size"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Controls.Add(Me.TabPage1)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage8)
        Me.TabControl2.Location = New System.Drawing.Point(2, 106)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(938, 339)
        Me.TabControl2.TabIndex = 8
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label9)
        Me.TabPage5.Controls.Add(Me.rtHeader)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(930, 313)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "Header"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DarkRed
        Me.Label9.Location = New System.Drawing.Point(6, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(147, 24)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Header Details"
        '
        'rtHeader
        '
        Me.rtHeader.BackColor = System.Drawing.Color.AliceBlue
        Me.rtHeader.ContextMenuStrip = Me.cmPrintType
        Me.rtHeader.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtHeader.Location = New System.Drawing.Point(3, 34)
        Me.rtHeader.Name = "rtHeader"
        Me.rtHeader.Size = New System.Drawing.Size(921, 263)
        Me.rtHeader.TabIndex = 1
        Me.rtHeader.Text = ""
        '
        'cmPrintType
        '
        Me.cmPrintType.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PrintType, Me.ToolStripMenuItem1, Me.tsm_AddLess, Me.TranscationInvetoryToolStripMenuItem, Me.JournalToolStripMenuItem, Me.ReceiptPaymentToolStripMenuItem, Me.tsm_ProductionMst, Me.tsm_AccountMst})
        Me.cmPrintType.Name = "ContextMenuStrip1"
        Me.cmPrintType.Size = New System.Drawing.Size(190, 164)
        '
        'tsm_PrintType
        '
        Me.tsm_PrintType.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PRN_BOLD_START, Me.tsm_PRN_BOLD_END, Me.tsm_PRN_ENLARGE, Me.tsm_PRN_NORMAL_E, Me.tsm_PRN_CONDENSE, Me.tsm_PRN_NORMAL_C, Me.tsm_PRN_ELITE, Me.tsm_PRN_NORMAL_EL, Me.tsm_PRN_DBL_HT, Me.tsm_PRN_NORMAL_DBL, Me.tsm_CenterPrint, Me.tms_Space, Me.tsm_Padr, Me.tsm_padl, Me.tsm_Replicate, Me.tsm_RupeesToWord, Me.tsm_iif, Me.tsm_BACKSPACE, Me.tsm_Line})
        Me.tsm_PrintType.Name = "tsm_PrintType"
        Me.tsm_PrintType.Size = New System.Drawing.Size(189, 22)
        Me.tsm_PrintType.Text = "Print Type"
        '
        'tsm_PRN_BOLD_START
        '
        Me.tsm_PRN_BOLD_START.Name = "tsm_PRN_BOLD_START"
        Me.tsm_PRN_BOLD_START.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PRN_BOLD_START.Tag = "PRN_BOLD_START"
        Me.tsm_PRN_BOLD_START.Text = "PRN_BOLD_START"
        Me.tsm_PRN_BOLD_START.ToolTipText = "Setting Bold Printing ON in DOS Mode"
        '
        'tsm_PRN_BOLD_END
        '
        Me.tsm_PRN_BOLD_END.Name = "tsm_PRN_BOLD_END"
        Me.tsm_PRN_BOLD_END.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PRN_BOLD_END.Tag = "PRN_BOLD_END"
        Me.tsm_PRN_BOLD_END.Text = "PRN_BOLD_END"
        Me.tsm_PRN_BOLD_END.ToolTipText = "Setting Bold Printing OFF in DOS Mode"
        '
        'tsm_PRN_ENLARGE
        '
        Me.tsm_PRN_ENLARGE.Name = "tsm_PRN_ENLARGE"
        Me.tsm_PRN_ENLARGE.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PRN_ENLARGE.Tag = "PRN_ENLARGE"
        Me.tsm_PRN_ENLARGE.Text = "PRN_ENLARGE"
        Me.tsm_PRN_ENLARGE.ToolTipText = "Setting Enlarge Printing in DOS Mode"
        '
        'tsm_PRN_NORMAL_E
        '
        Me.tsm_PRN_NORMAL_E.Name = "tsm_PRN_NORMAL_E"
        Me.tsm_PRN_NORMAL_E.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PRN_NORMAL_E.Tag = "PRN_NORMAL_E"
        Me.tsm_PRN_NORMAL_E.Text = "PRN_NORMAL_E"
        Me.tsm_PRN_NORMAL_E.ToolTipText = "Setting Normal Printing from Enlarge Printing in DOS Mode"
        '
        'tsm_PRN_CONDENSE
        '
        Me.tsm_PRN_CONDENSE.Name = "tsm_PRN_CONDENSE"
        Me.tsm_PRN_CONDENSE.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PRN_CONDENSE.Tag = "PRN_CONDENSE"
        Me.tsm_PRN_CONDENSE.Text = "PRN_CONDENSE"
        Me.tsm_PRN_CONDENSE.ToolTipText = "Setting Condense Printing in DOS Mode"
        '
        'tsm_PRN_NORMAL_C
        '
        Me.tsm_PRN_NORMAL_C.Name = "tsm_PRN_NORMAL_C"
        Me.tsm_PRN_NORMAL_C.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PRN_NORMAL_C.Tag = "PRN_NORMAL_C"
        Me.tsm_PRN_NORMAL_C.Text = "PRN_NORMAL_C"
        Me.tsm_PRN_NORMAL_C.ToolTipText = "Setting Normal Printing from Condense Printing in DOS Mode"
        '
        'tsm_PRN_ELITE
        '
        Me.tsm_PRN_ELITE.Name = "tsm_PRN_ELITE"
        Me.tsm_PRN_ELITE.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PRN_ELITE.Tag = "PRN_ELITE"
        Me.tsm_PRN_ELITE.Text = "PRN_ELITE"
        Me.tsm_PRN_ELITE.ToolTipText = "Setting Elite Printing in DOS Mode (12 cpi)"
        '
        'tsm_PRN_NORMAL_EL
        '
        Me.tsm_PRN_NORMAL_EL.Name = "tsm_PRN_NORMAL_EL"
        Me.tsm_PRN_NORMAL_EL.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PRN_NORMAL_EL.Tag = "PRN_NORMAL_EL"
        Me.tsm_PRN_NORMAL_EL.Text = "PRN_NORMAL_EL"
        Me.tsm_PRN_NORMAL_EL.ToolTipText = "Setting Normal Printing from Elite Printing in DOS Mode"
        '
        'tsm_PRN_DBL_HT
        '
        Me.tsm_PRN_DBL_HT.Name = "tsm_PRN_DBL_HT"
        Me.tsm_PRN_DBL_HT.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PRN_DBL_HT.Tag = "PRN_DBL_HT"
        Me.tsm_PRN_DBL_HT.Text = "PRN_DBL_HT"
        Me.tsm_PRN_DBL_HT.ToolTipText = "Setting Double Height Printing in DOS Mode"
        '
        'tsm_PRN_NORMAL_DBL
        '
        Me.tsm_PRN_NORMAL_DBL.Name = "tsm_PRN_NORMAL_DBL"
        Me.tsm_PRN_NORMAL_DBL.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PRN_NORMAL_DBL.Tag = "PRN_NORMAL_DBL"
        Me.tsm_PRN_NORMAL_DBL.Text = "PRN_NORMAL_DBL"
        Me.tsm_PRN_NORMAL_DBL.ToolTipText = "Setting Normal Height from Double Height Printing in DOS Mode"
        '
        'tsm_CenterPrint
        '
        Me.tsm_CenterPrint.Name = "tsm_CenterPrint"
        Me.tsm_CenterPrint.Size = New System.Drawing.Size(178, 22)
        Me.tsm_CenterPrint.Tag = "CENTER_PRINT"
        Me.tsm_CenterPrint.Text = "CENTER_PRINT"
        '
        'tms_Space
        '
        Me.tms_Space.Name = "tms_Space"
        Me.tms_Space.Size = New System.Drawing.Size(178, 22)
        Me.tms_Space.Tag = "space(1)"
        Me.tms_Space.Text = "Space()"
        '
        'tsm_Padr
        '
        Me.tsm_Padr.Name = "tsm_Padr"
        Me.tsm_Padr.Size = New System.Drawing.Size(178, 22)
        Me.tsm_Padr.Tag = "Padr("""",6)"
        Me.tsm_Padr.Text = "Padr()"
        Me.tsm_Padr.ToolTipText = "To Pad towards Right"
        '
        'tsm_padl
        '
        Me.tsm_padl.Name = "tsm_padl"
        Me.tsm_padl.Size = New System.Drawing.Size(178, 22)
        Me.tsm_padl.Tag = "Padl("""",6)"
        Me.tsm_padl.Text = "Padl()"
        Me.tsm_padl.ToolTipText = "To Pad towards Left"
        '
        'tsm_Replicate
        '
        Me.tsm_Replicate.Name = "tsm_Replicate"
        Me.tsm_Replicate.Size = New System.Drawing.Size(178, 22)
        Me.tsm_Replicate.Tag = "Replicate(""-"",80)"
        Me.tsm_Replicate.Text = "Replicate()"
        Me.tsm_Replicate.ToolTipText = "Replicated Anything You Select in """" will Print how much time you write "
        '
        'tsm_RupeesToWord
        '
        Me.tsm_RupeesToWord.Name = "tsm_RupeesToWord"
        Me.tsm_RupeesToWord.Size = New System.Drawing.Size(178, 22)
        Me.tsm_RupeesToWord.Tag = "RupeesToWord(0, """", """")"
        Me.tsm_RupeesToWord.Text = "RupeesToWord()"
        '
        'tsm_iif
        '
        Me.tsm_iif.Name = "tsm_iif"
        Me.tsm_iif.Size = New System.Drawing.Size(178, 22)
        Me.tsm_iif.Tag = "iif{[""True""],[""True""],[""Fasle""]}"
        Me.tsm_iif.Text = "iif()"
        '
        'tsm_BACKSPACE
        '
        Me.tsm_BACKSPACE.Name = "tsm_BACKSPACE"
        Me.tsm_BACKSPACE.Size = New System.Drawing.Size(178, 22)
        Me.tsm_BACKSPACE.Tag = "BACKSPACE"
        Me.tsm_BACKSPACE.Text = "BACKSPACE"
        '
        'tsm_Line
        '
        Me.tsm_Line.Name = "tsm_Line"
        Me.tsm_Line.Size = New System.Drawing.Size(178, 22)
        Me.tsm_Line.Tag = "Line(0,10,0,80)"
        Me.tsm_Line.Text = "Line"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(186, 6)
        '
        'tsm_AddLess
        '
        Me.tsm_AddLess.Name = "tsm_AddLess"
        Me.tsm_AddLess.Size = New System.Drawing.Size(189, 22)
        Me.tsm_AddLess.Text = "Add Less"
        '
        'TranscationInvetoryToolStripMenuItem
        '
        Me.TranscationInvetoryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_Masters, Me.tsm_detls, Me.tsm_SubDetails, Me.tsm_SubOutwardDetails, Me.tsm_SubInwardDetails, Me.tsm_salespursumm})
        Me.TranscationInvetoryToolStripMenuItem.Name = "TranscationInvetoryToolStripMenuItem"
        Me.TranscationInvetoryToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.TranscationInvetoryToolStripMenuItem.Text = "Transcation / Invetory"
        '
        'tsm_Masters
        '
        Me.tsm_Masters.Name = "tsm_Masters"
        Me.tsm_Masters.Size = New System.Drawing.Size(184, 22)
        Me.tsm_Masters.Text = "&Masters"
        '
        'tsm_detls
        '
        Me.tsm_detls.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_Transcation, Me.tsm_Inventory})
        Me.tsm_detls.Name = "tsm_detls"
        Me.tsm_detls.Size = New System.Drawing.Size(184, 22)
        Me.tsm_detls.Text = "&Details"
        '
        'tsm_Transcation
        '
        Me.tsm_Transcation.Name = "tsm_Transcation"
        Me.tsm_Transcation.Size = New System.Drawing.Size(135, 22)
        Me.tsm_Transcation.Text = "Transcation"
        '
        'tsm_Inventory
        '
        Me.tsm_Inventory.Name = "tsm_Inventory"
        Me.tsm_Inventory.Size = New System.Drawing.Size(135, 22)
        Me.tsm_Inventory.Text = "Inventory"
        '
        'tsm_SubDetails
        '
        Me.tsm_SubDetails.Name = "tsm_SubDetails"
        Me.tsm_SubDetails.Size = New System.Drawing.Size(184, 22)
        Me.tsm_SubDetails.Text = "Sub Purchase Details"
        '
        'tsm_SubOutwardDetails
        '
        Me.tsm_SubOutwardDetails.Name = "tsm_SubOutwardDetails"
        Me.tsm_SubOutwardDetails.Size = New System.Drawing.Size(184, 22)
        Me.tsm_SubOutwardDetails.Text = "Sub Outward Details"
        '
        'tsm_SubInwardDetails
        '
        Me.tsm_SubInwardDetails.Name = "tsm_SubInwardDetails"
        Me.tsm_SubInwardDetails.Size = New System.Drawing.Size(184, 22)
        Me.tsm_SubInwardDetails.Text = "Sub Inward Details"
        '
        'tsm_salespursumm
        '
        Me.tsm_salespursumm.Name = "tsm_salespursumm"
        Me.tsm_salespursumm.Size = New System.Drawing.Size(184, 22)
        Me.tsm_salespursumm.Text = "Sale Purchase Summ"
        '
        'JournalToolStripMenuItem
        '
        Me.JournalToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_JournalMaster, Me.tsm_JournalDetails})
        Me.JournalToolStripMenuItem.Name = "JournalToolStripMenuItem"
        Me.JournalToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.JournalToolStripMenuItem.Text = "Journal "
        '
        'tsm_JournalMaster
        '
        Me.tsm_JournalMaster.Name = "tsm_JournalMaster"
        Me.tsm_JournalMaster.Size = New System.Drawing.Size(151, 22)
        Me.tsm_JournalMaster.Text = "Journal Master"
        '
        'tsm_JournalDetails
        '
        Me.tsm_JournalDetails.Name = "tsm_JournalDetails"
        Me.tsm_JournalDetails.Size = New System.Drawing.Size(151, 22)
        Me.tsm_JournalDetails.Text = "Journal Details"
        '
        'ReceiptPaymentToolStripMenuItem
        '
        Me.ReceiptPaymentToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_RecipetMaster, Me.tsm_ReceiptPaymentDetails})
        Me.ReceiptPaymentToolStripMenuItem.Name = "ReceiptPaymentToolStripMenuItem"
        Me.ReceiptPaymentToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ReceiptPaymentToolStripMenuItem.Text = "Receipt / Payment"
        '
        'tsm_RecipetMaster
        '
        Me.tsm_RecipetMaster.Name = "tsm_RecipetMaster"
        Me.tsm_RecipetMaster.Size = New System.Drawing.Size(210, 22)
        Me.tsm_RecipetMaster.Text = "Receipt / Payment Master"
        '
        'tsm_ReceiptPaymentDetails
        '
        Me.tsm_ReceiptPaymentDetails.Name = "tsm_ReceiptPaymentDetails"
        Me.tsm_ReceiptPaymentDetails.Size = New System.Drawing.Size(210, 22)
        Me.tsm_ReceiptPaymentDetails.Text = "Receipt / Payment Details"
        '
        'tsm_ProductionMst
        '
        Me.tsm_ProductionMst.Name = "tsm_ProductionMst"
        Me.tsm_ProductionMst.Size = New System.Drawing.Size(189, 22)
        Me.tsm_ProductionMst.Text = "Production"
        '
        'tsm_AccountMst
        '
        Me.tsm_AccountMst.Name = "tsm_AccountMst"
        Me.tsm_AccountMst.Size = New System.Drawing.Size(189, 22)
        Me.tsm_AccountMst.Text = "Account"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label26)
        Me.TabPage6.Controls.Add(Me.Label25)
        Me.TabPage6.Controls.Add(Me.rtDistinctDetails)
        Me.TabPage6.Controls.Add(Me.chkTrim)
        Me.TabPage6.Controls.Add(Me.Label24)
        Me.TabPage6.Controls.Add(Me.txtItemPrintHoriz)
        Me.TabPage6.Controls.Add(Me.Label22)
        Me.TabPage6.Controls.Add(Me.rtItemTotal)
        Me.TabPage6.Controls.Add(Me.Label5)
        Me.TabPage6.Controls.Add(Me.Label10)
        Me.TabPage6.Controls.Add(Me.Label11)
        Me.TabPage6.Controls.Add(Me.rtDetails)
        Me.TabPage6.Controls.Add(Me.rtDetMaster)
        Me.TabPage6.Controls.Add(Me.txtItemPrint)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(930, 313)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "Item Details"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.PaleVioletRed
        Me.Label26.Location = New System.Drawing.Point(4, 87)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(93, 13)
        Me.Label26.TabIndex = 22
        Me.Label26.Text = "Distinct Details"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.PaleVioletRed
        Me.Label25.Location = New System.Drawing.Point(4, 127)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, 13)
        Me.Label25.TabIndex = 21
        Me.Label25.Text = "Details"
        '
        'rtDistinctDetails
        '
        Me.rtDistinctDetails.BackColor = System.Drawing.Color.AliceBlue
        Me.rtDistinctDetails.ContextMenuStrip = Me.cmPrintType
        Me.rtDistinctDetails.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtDistinctDetails.Location = New System.Drawing.Point(7, 99)
        Me.rtDistinctDetails.Name = "rtDistinctDetails"
        Me.rtDistinctDetails.Size = New System.Drawing.Size(913, 26)
        Me.rtDistinctDetails.TabIndex = 20
        Me.rtDistinctDetails.Text = ""
        '
        'chkTrim
        '
        Me.chkTrim.AutoSize = True
        Me.chkTrim.ForeColor = System.Drawing.Color.RoyalBlue
        Me.chkTrim.Location = New System.Drawing.Point(247, 72)
        Me.chkTrim.Name = "chkTrim"
        Me.chkTrim.Size = New System.Drawing.Size(92, 17)
        Me.chkTrim.TabIndex = 19
        Me.chkTrim.Text = "2nd Row Trim"
        Me.chkTrim.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label24.Location = New System.Drawing.Point(348, 71)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(246, 15)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "Number of Item to be Print Horizontal"
        '
        'txtItemPrintHoriz
        '
        Me.txtItemPrintHoriz.BackColor = System.Drawing.Color.White
        Me.txtItemPrintHoriz.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtItemPrintHoriz.Database = MIVOTOR.txts.DataBases.None
        Me.txtItemPrintHoriz.Dates = False
        Me.txtItemPrintHoriz.Decimals = 0
        Me.txtItemPrintHoriz.FieldName = ""
        Me.txtItemPrintHoriz.Location = New System.Drawing.Point(598, 69)
        Me.txtItemPrintHoriz.Name = "txtItemPrintHoriz"
        Me.txtItemPrintHoriz.SetMask = Nothing
        Me.txtItemPrintHoriz.SetValue = "0"
        Me.txtItemPrintHoriz.Size = New System.Drawing.Size(42, 20)
        Me.txtItemPrintHoriz.TabIndex = 15
        Me.txtItemPrintHoriz.Text = "0"
        Me.txtItemPrintHoriz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtItemPrintHoriz.TextAs = MIVOTOR.txts.TxtAs.Strict
        Me.txtItemPrintHoriz.TextCase = MIVOTOR.txts.TxtCasing.None
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.DarkRed
        Me.Label22.Location = New System.Drawing.Point(3, 219)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(83, 18)
        Me.Label22.TabIndex = 9
        Me.Label22.Text = "Item Total"
        '
        'rtItemTotal
        '
        Me.rtItemTotal.BackColor = System.Drawing.Color.AliceBlue
        Me.rtItemTotal.ContextMenuStrip = Me.cmPrintType
        Me.rtItemTotal.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtItemTotal.Location = New System.Drawing.Point(6, 242)
        Me.rtItemTotal.Name = "rtItemTotal"
        Me.rtItemTotal.Size = New System.Drawing.Size(916, 65)
        Me.rtItemTotal.TabIndex = 8
        Me.rtItemTotal.Text = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label5.Location = New System.Drawing.Point(687, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(176, 15)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Number of Item to be Print"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkRed
        Me.Label10.Location = New System.Drawing.Point(3, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 18)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Item Header"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkRed
        Me.Label11.Location = New System.Drawing.Point(3, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(97, 18)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Item Details"
        '
        'rtDetails
        '
        Me.rtDetails.BackColor = System.Drawing.Color.AliceBlue
        Me.rtDetails.ContextMenuStrip = Me.cmPrintType
        Me.rtDetails.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtDetails.Location = New System.Drawing.Point(6, 140)
        Me.rtDetails.Name = "rtDetails"
        Me.rtDetails.Size = New System.Drawing.Size(916, 73)
        Me.rtDetails.TabIndex = 2
        Me.rtDetails.Text = ""
        '
        'rtDetMaster
        '
        Me.rtDetMaster.BackColor = System.Drawing.Color.AliceBlue
        Me.rtDetMaster.ContextMenuStrip = Me.cmPrintType
        Me.rtDetMaster.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtDetMaster.Location = New System.Drawing.Point(3, 25)
        Me.rtDetMaster.Name = "rtDetMaster"
        Me.rtDetMaster.Size = New System.Drawing.Size(921, 42)
        Me.rtDetMaster.TabIndex = 3
        Me.rtDetMaster.Text = ""
        '
        'txtItemPrint
        '
        Me.txtItemPrint.BackColor = System.Drawing.Color.White
        Me.txtItemPrint.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtItemPrint.Database = MIVOTOR.txts.DataBases.None
        Me.txtItemPrint.Dates = False
        Me.txtItemPrint.Decimals = 0
        Me.txtItemPrint.FieldName = ""
        Me.txtItemPrint.Location = New System.Drawing.Point(879, 68)
        Me.txtItemPrint.Name = "txtItemPrint"
        Me.txtItemPrint.SetMask = Nothing
        Me.txtItemPrint.SetValue = "0"
        Me.txtItemPrint.Size = New System.Drawing.Size(42, 20)
        Me.txtItemPrint.TabIndex = 7
        Me.txtItemPrint.Text = "0"
        Me.txtItemPrint.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtItemPrint.TextAs = MIVOTOR.txts.TxtAs.Strict
        Me.txtItemPrint.TextCase = MIVOTOR.txts.TxtCasing.None
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chkLeaveItemDetailsSpace)
        Me.TabPage1.Controls.Add(Me.txtSubItemPrintVert)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.rtSubItemFooter)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.rtSubItemDet)
        Me.TabPage1.Controls.Add(Me.rtSubItemHeader)
        Me.TabPage1.Controls.Add(Me.txtSubItemPrintHorz)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(930, 313)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Text = "Item Sub Detail"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'chkLeaveItemDetailsSpace
        '
        Me.chkLeaveItemDetailsSpace.AutoSize = True
        Me.chkLeaveItemDetailsSpace.Location = New System.Drawing.Point(775, 6)
        Me.chkLeaveItemDetailsSpace.Name = "chkLeaveItemDetailsSpace"
        Me.chkLeaveItemDetailsSpace.Size = New System.Drawing.Size(148, 17)
        Me.chkLeaveItemDetailsSpace.TabIndex = 18
        Me.chkLeaveItemDetailsSpace.Text = "Leave Item Details Space"
        Me.chkLeaveItemDetailsSpace.UseVisualStyleBackColor = True
        '
        'txtSubItemPrintVert
        '
        Me.txtSubItemPrintVert.BackColor = System.Drawing.Color.White
        Me.txtSubItemPrintVert.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSubItemPrintVert.Database = MIVOTOR.txts.DataBases.None
        Me.txtSubItemPrintVert.Dates = False
        Me.txtSubItemPrintVert.Decimals = 0
        Me.txtSubItemPrintVert.FieldName = ""
        Me.txtSubItemPrintVert.Location = New System.Drawing.Point(529, 92)
        Me.txtSubItemPrintVert.Name = "txtSubItemPrintVert"
        Me.txtSubItemPrintVert.SetMask = Nothing
        Me.txtSubItemPrintVert.SetValue = "0"
        Me.txtSubItemPrintVert.Size = New System.Drawing.Size(42, 20)
        Me.txtSubItemPrintVert.TabIndex = 17
        Me.txtSubItemPrintVert.Text = "0"
        Me.txtSubItemPrintVert.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSubItemPrintVert.TextAs = MIVOTOR.txts.TxtAs.Strict
        Me.txtSubItemPrintVert.TextCase = MIVOTOR.txts.TxtCasing.None
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label18.Location = New System.Drawing.Point(266, 93)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(257, 15)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "Number of Sub Item to be Print Vertical"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.DarkRed
        Me.Label17.Location = New System.Drawing.Point(0, 209)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(159, 24)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Item Sub Footer"
        '
        'rtSubItemFooter
        '
        Me.rtSubItemFooter.BackColor = System.Drawing.Color.AliceBlue
        Me.rtSubItemFooter.ContextMenuStrip = Me.cmPrintType
        Me.rtSubItemFooter.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtSubItemFooter.Location = New System.Drawing.Point(5, 234)
        Me.rtSubItemFooter.Name = "rtSubItemFooter"
        Me.rtSubItemFooter.Size = New System.Drawing.Size(916, 66)
        Me.rtSubItemFooter.TabIndex = 14
        Me.rtSubItemFooter.Text = ""
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label14.Location = New System.Drawing.Point(600, 94)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(275, 15)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Number of Sub Item to be Print Horizontal"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.DarkRed
        Me.Label15.Location = New System.Drawing.Point(5, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(167, 24)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "Item Sub Header"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.DarkRed
        Me.Label16.Location = New System.Drawing.Point(5, 90)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(160, 24)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Item Sub Details"
        '
        'rtSubItemDet
        '
        Me.rtSubItemDet.BackColor = System.Drawing.Color.AliceBlue
        Me.rtSubItemDet.ContextMenuStrip = Me.cmPrintType
        Me.rtSubItemDet.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtSubItemDet.Location = New System.Drawing.Point(8, 116)
        Me.rtSubItemDet.Name = "rtSubItemDet"
        Me.rtSubItemDet.Size = New System.Drawing.Size(916, 88)
        Me.rtSubItemDet.TabIndex = 8
        Me.rtSubItemDet.Text = ""
        '
        'rtSubItemHeader
        '
        Me.rtSubItemHeader.BackColor = System.Drawing.Color.AliceBlue
        Me.rtSubItemHeader.ContextMenuStrip = Me.cmPrintType
        Me.rtSubItemHeader.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtSubItemHeader.Location = New System.Drawing.Point(5, 27)
        Me.rtSubItemHeader.Name = "rtSubItemHeader"
        Me.rtSubItemHeader.Size = New System.Drawing.Size(921, 60)
        Me.rtSubItemHeader.TabIndex = 9
        Me.rtSubItemHeader.Text = ""
        '
        'txtSubItemPrintHorz
        '
        Me.txtSubItemPrintHorz.BackColor = System.Drawing.Color.White
        Me.txtSubItemPrintHorz.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSubItemPrintHorz.Database = MIVOTOR.txts.DataBases.None
        Me.txtSubItemPrintHorz.Dates = False
        Me.txtSubItemPrintHorz.Decimals = 0
        Me.txtSubItemPrintHorz.FieldName = ""
        Me.txtSubItemPrintHorz.Location = New System.Drawing.Point(881, 92)
        Me.txtSubItemPrintHorz.Name = "txtSubItemPrintHorz"
        Me.txtSubItemPrintHorz.SetMask = Nothing
        Me.txtSubItemPrintHorz.SetValue = "0"
        Me.txtSubItemPrintHorz.Size = New System.Drawing.Size(42, 20)
        Me.txtSubItemPrintHorz.TabIndex = 13
        Me.txtSubItemPrintHorz.Text = "0"
        Me.txtSubItemPrintHorz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSubItemPrintHorz.TextAs = MIVOTOR.txts.TxtAs.Strict
        Me.txtSubItemPrintHorz.TextCase = MIVOTOR.txts.TxtCasing.None
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.chkBillDet)
        Me.TabPage7.Controls.Add(Me.rbUnChecked)
        Me.TabPage7.Controls.Add(Me.rbchecked)
        Me.TabPage7.Controls.Add(Me.rbAll)
        Me.TabPage7.Controls.Add(Me.chkLeaveItemSpace)
        Me.TabPage7.Controls.Add(Me.chkSumAfterEachAddLess)
        Me.TabPage7.Controls.Add(Me.Label21)
        Me.TabPage7.Controls.Add(Me.rtAddLess)
        Me.TabPage7.Controls.Add(Me.Label12)
        Me.TabPage7.Controls.Add(Me.rtFooter)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(930, 313)
        Me.TabPage7.TabIndex = 2
        Me.TabPage7.Text = "Footer"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'chkBillDet
        '
        Me.chkBillDet.AutoSize = True
        Me.chkBillDet.Location = New System.Drawing.Point(236, 9)
        Me.chkBillDet.Name = "chkBillDet"
        Me.chkBillDet.Size = New System.Drawing.Size(150, 17)
        Me.chkBillDet.TabIndex = 21
        Me.chkBillDet.Text = "Print Item-wise Tax Details"
        Me.chkBillDet.UseVisualStyleBackColor = True
        '
        'rbUnChecked
        '
        Me.rbUnChecked.AutoSize = True
        Me.rbUnChecked.Location = New System.Drawing.Point(399, 9)
        Me.rbUnChecked.Name = "rbUnChecked"
        Me.rbUnChecked.Size = New System.Drawing.Size(85, 17)
        Me.rbUnChecked.TabIndex = 20
        Me.rbUnChecked.Text = "Un Checked"
        Me.rbUnChecked.UseVisualStyleBackColor = True
        '
        'rbchecked
        '
        Me.rbchecked.AutoSize = True
        Me.rbchecked.Location = New System.Drawing.Point(490, 9)
        Me.rbchecked.Name = "rbchecked"
        Me.rbchecked.Size = New System.Drawing.Size(68, 17)
        Me.rbchecked.TabIndex = 19
        Me.rbchecked.Text = "Checked"
        Me.rbchecked.UseVisualStyleBackColor = True
        '
        'rbAll
        '
        Me.rbAll.AutoSize = True
        Me.rbAll.Checked = True
        Me.rbAll.Location = New System.Drawing.Point(571, 8)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(36, 17)
        Me.rbAll.TabIndex = 18
        Me.rbAll.TabStop = True
        Me.rbAll.Text = "All"
        Me.rbAll.UseVisualStyleBackColor = True
        '
        'chkLeaveItemSpace
        '
        Me.chkLeaveItemSpace.AutoSize = True
        Me.chkLeaveItemSpace.Location = New System.Drawing.Point(636, 9)
        Me.chkLeaveItemSpace.Name = "chkLeaveItemSpace"
        Me.chkLeaveItemSpace.Size = New System.Drawing.Size(113, 17)
        Me.chkLeaveItemSpace.TabIndex = 17
        Me.chkLeaveItemSpace.Text = "Leave Item Space"
        Me.chkLeaveItemSpace.UseVisualStyleBackColor = True
        '
        'chkSumAfterEachAddLess
        '
        Me.chkSumAfterEachAddLess.AutoSize = True
        Me.chkSumAfterEachAddLess.Location = New System.Drawing.Point(758, 9)
        Me.chkSumAfterEachAddLess.Name = "chkSumAfterEachAddLess"
        Me.chkSumAfterEachAddLess.Size = New System.Drawing.Size(144, 17)
        Me.chkSumAfterEachAddLess.TabIndex = 16
        Me.chkSumAfterEachAddLess.Text = "Sum After Each AddLess"
        Me.chkSumAfterEachAddLess.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.DarkRed
        Me.Label21.Location = New System.Drawing.Point(6, 7)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(153, 24)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Addless Details"
        '
        'rtAddLess
        '
        Me.rtAddLess.BackColor = System.Drawing.Color.AliceBlue
        Me.rtAddLess.ContextMenuStrip = Me.cmPrintType
        Me.rtAddLess.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtAddLess.Location = New System.Drawing.Point(6, 34)
        Me.rtAddLess.Name = "rtAddLess"
        Me.rtAddLess.Size = New System.Drawing.Size(920, 51)
        Me.rtAddLess.TabIndex = 6
        Me.rtAddLess.Text = ""
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DarkRed
        Me.Label12.Location = New System.Drawing.Point(4, 93)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(139, 24)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Footer Details"
        '
        'rtFooter
        '
        Me.rtFooter.BackColor = System.Drawing.Color.AliceBlue
        Me.rtFooter.ContextMenuStrip = Me.cmPrintType
        Me.rtFooter.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtFooter.Location = New System.Drawing.Point(4, 120)
        Me.rtFooter.Name = "rtFooter"
        Me.rtFooter.Size = New System.Drawing.Size(920, 179)
        Me.rtFooter.TabIndex = 2
        Me.rtFooter.Text = ""
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Label13)
        Me.TabPage8.Controls.Add(Me.rtTermsCond)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(930, 313)
        Me.TabPage8.TabIndex = 3
        Me.TabPage8.Text = "Terms and Condition"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkRed
        Me.Label13.Location = New System.Drawing.Point(8, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(195, 24)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Term and Condition"
        '
        'rtTermsCond
        '
        Me.rtTermsCond.BackColor = System.Drawing.Color.AliceBlue
        Me.rtTermsCond.ContextMenuStrip = Me.cmPrintType
        Me.rtTermsCond.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtTermsCond.Location = New System.Drawing.Point(8, 36)
        Me.rtTermsCond.Name = "rtTermsCond"
        Me.rtTermsCond.Size = New System.Drawing.Size(916, 259)
        Me.rtTermsCond.TabIndex = 2
        Me.rtTermsCond.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label4.Location = New System.Drawing.Point(160, 459)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 1005
        Me.Label4.Text = "Cols"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label8.Location = New System.Drawing.Point(25, 459)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 1004
        Me.Label8.Text = "Lines"
        '
        'Label7
        '
        Me.Label7.AllowDrop = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Green
        Me.Label7.Location = New System.Drawing.Point(201, 459)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 1003
        Me.Label7.Text = "1"
        '
        'Label6
        '
        Me.Label6.AllowDrop = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Green
        Me.Label6.Location = New System.Drawing.Point(68, 459)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 1002
        Me.Label6.Text = "1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(855, 447)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 34)
        Me.Button1.TabIndex = 1006
        Me.Button1.Text = " Dos    Based"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(762, 447)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 34)
        Me.Button2.TabIndex = 1007
        Me.Button2.Text = "Window Based"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(662, 448)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(74, 31)
        Me.btnDelete.TabIndex = 20
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'PrintSamples
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(943, 517)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.grpPrintBox)
        Me.Name = "PrintSamples"
        Me.ShowInTaskbar = False
        Me.Text = "Print Samples"
        Me.Controls.SetChildIndex(Me.grpPrintBox, 0)
        Me.Controls.SetChildIndex(Me.TabControl2, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.Button2, 0)
        Me.Controls.SetChildIndex(Me.btnDelete, 0)
        Me.grpPrintBox.ResumeLayout(False)
        Me.grpPrintBox.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.cmPrintType.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
