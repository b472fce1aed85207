Partial Class pReturnTaka
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pReturnTaka))
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.pnl_ALGrd = New System.Windows.Forms.Panel()
        Me.flx_AddLess = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cntxtAddLessmnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mitm_InsertLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.mitm_Inserthere = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mitm_Removerow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecalculateWithDefaultvaluesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefreshALDescriptionListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl_ALTotl = New System.Windows.Forms.Panel()
        Me.flx_AlTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.flx_Entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cntxtMnuSrp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InsertRowAtLastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertRowAthereToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveCurrentRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefreshItemQualityListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl_flxTotal = New System.Windows.Forms.Panel()
        Me.flx_ETotals = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gpBx_Head_1 = New System.Windows.Forms.GroupBox()
        Me.txt_sbill = New System.Windows.Forms.TextBox()
        Me.txt_remarks = New System.Windows.Forms.TextBox()
        Me.lbl_Remarks = New System.Windows.Forms.Label()
        Me.txt_REFAC = New System.Windows.Forms.TextBox()
        Me.lbl_purcVhrs = New System.Windows.Forms.Label()
        Me.lbl_CustBal = New System.Windows.Forms.Label()
        Me.txt_MainAc = New System.Windows.Forms.TextBox()
        Me.lbl_PurcseAc = New System.Windows.Forms.Label()
        Me.txt_VucherNo = New System.Windows.Forms.TextBox()
        Me.txtmsk_Date = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_ChDate = New System.Windows.Forms.Label()
        Me.txt_Bill = New System.Windows.Forms.TextBox()
        Me.txt_LotNo = New System.Windows.Forms.TextBox()
        Me.txt_Account = New System.Windows.Forms.TextBox()
        Me.lbl_Voucher = New System.Windows.Forms.Label()
        Me.lbl_Challan = New System.Windows.Forms.Label()
        Me.lbl_lotNo = New System.Windows.Forms.Label()
        Me.lbl_PartyAc = New System.Windows.Forms.Label()
        Me.btn_Refresh = New System.Windows.Forms.Button()
        Me.pnl_MainProcess = New System.Windows.Forms.Panel()
        Me.lbl_ProText = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlpProvdr = New System.Windows.Forms.HelpProvider()
        Me.flx_ItemList = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_Misc_Defalt = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_Misc = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_taka_Entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_taka_total = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_p_vhers = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.txt_search_vh = New System.Windows.Forms.TextBox()
        Me.flx_dout_tot = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_dout_takas = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MCalendar = New System.Windows.Forms.MonthCalendar()
        Me.pnl_ItemList = New System.Windows.Forms.Panel()
        Me.txt_GrdEditor = New System.Windows.Forms.TextBox()
        Me.btn_Previous = New System.Windows.Forms.Button()
        Me.btn_Next = New System.Windows.Forms.Button()
        Me.gpBx_Entry = New System.Windows.Forms.Panel()
        Me.gpBx_AddLess = New System.Windows.Forms.Panel()
        Me.lbl_NetAmount = New System.Windows.Forms.Label()
        Me.gbBx_Misc = New System.Windows.Forms.Panel()
        Me.pnl_flxMic = New System.Windows.Forms.Panel()
        Me.txt_delivery = New System.Windows.Forms.TextBox()
        Me.pnl_acinfo = New System.Windows.Forms.Panel()
        Me.lbl_phone = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbl_trans = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_tin = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_pan = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LBL_BROKER = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LBL_CODE = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LBL_ADDRESS = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_party = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnl_title = New System.Windows.Forms.Panel()
        Me.lbl_taka = New System.Windows.Forms.Label()
        Me.btn_o_close = New System.Windows.Forms.Button()
        Me.btn_o_ok = New System.Windows.Forms.Button()
        Me.lbl_totltaks = New System.Windows.Forms.Label()
        Me.pnl_odr_lst = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnl_dout_taka = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.pnl_ALGrd.SuspendLayout()
        CType(Me.flx_AddLess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntxtAddLessmnu.SuspendLayout()
        Me.pnl_ALTotl.SuspendLayout()
        CType(Me.flx_AlTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntxtMnuSrp.SuspendLayout()
        Me.pnl_flxTotal.SuspendLayout()
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpBx_Head_1.SuspendLayout()
        Me.pnl_MainProcess.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_Misc_Defalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_Misc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_taka_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_taka_total, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_p_vhers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_dout_tot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_dout_takas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_ItemList.SuspendLayout()
        Me.gpBx_Entry.SuspendLayout()
        Me.gpBx_AddLess.SuspendLayout()
        Me.gbBx_Misc.SuspendLayout()
        Me.pnl_flxMic.SuspendLayout()
        Me.pnl_acinfo.SuspendLayout()
        Me.pnl_title.SuspendLayout()
        Me.pnl_odr_lst.SuspendLayout()
        Me.pnl_dout_taka.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Print
        '
        Me.btn_Print.Enabled = False
        Me.btn_Print.Location = New System.Drawing.Point(550, 499)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(88, 28)
        Me.btn_Print.TabIndex = 6
        Me.btn_Print.Text = "&Print [Ctrl+P]"
        Me.btn_Print.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(664, 499)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(103, 28)
        Me.btn_Save.TabIndex = 5
        Me.btn_Save.Text = "&Save [Ctrl+S]"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.hlpProvdr.SetHelpNavigator(Me.btn_Close, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.btn_Close, "Press Ctrl+Q to Close")
        Me.btn_Close.Location = New System.Drawing.Point(798, 498)
        Me.btn_Close.Name = "btn_Close"
        Me.hlpProvdr.SetShowHelp(Me.btn_Close, True)
        Me.btn_Close.Size = New System.Drawing.Size(88, 28)
        Me.btn_Close.TabIndex = 10
        Me.btn_Close.Text = "&Close [F9]"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'pnl_ALGrd
        '
        Me.pnl_ALGrd.Controls.Add(Me.flx_AddLess)
        Me.pnl_ALGrd.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_ALGrd.Location = New System.Drawing.Point(0, 0)
        Me.pnl_ALGrd.Name = "pnl_ALGrd"
        Me.pnl_ALGrd.Size = New System.Drawing.Size(200, 73)
        Me.pnl_ALGrd.TabIndex = 16
        '
        'flx_AddLess
        '
        Me.flx_AddLess.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_AddLess.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_AddLess.ContextMenuStrip = Me.cntxtAddLessmnu
        Me.flx_AddLess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hlpProvdr.SetHelpNavigator(Me.flx_AddLess, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_AddLess.Location = New System.Drawing.Point(0, 0)
        Me.flx_AddLess.Name = "flx_AddLess"
        Me.flx_AddLess.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_AddLess, True)
        Me.flx_AddLess.Size = New System.Drawing.Size(200, 73)
        Me.flx_AddLess.StyleInfo = resources.GetString("flx_AddLess.StyleInfo")
        Me.flx_AddLess.TabIndex = 0
        '
        'cntxtAddLessmnu
        '
        Me.cntxtAddLessmnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mitm_InsertLast, Me.mitm_Inserthere, Me.ToolStripSeparator1, Me.mitm_Removerow, Me.ToolStripMenuItem3, Me.RecalculateWithDefaultvaluesToolStripMenuItem, Me.ToolStripMenuItem4, Me.RefreshALDescriptionListToolStripMenuItem})
        Me.cntxtAddLessmnu.Name = "cntxtMnuSrp"
        Me.cntxtAddLessmnu.Size = New System.Drawing.Size(259, 132)
        '
        'mitm_InsertLast
        '
        Me.mitm_InsertLast.Name = "mitm_InsertLast"
        Me.mitm_InsertLast.ShortcutKeyDisplayString = ""
        Me.mitm_InsertLast.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.mitm_InsertLast.Size = New System.Drawing.Size(258, 22)
        Me.mitm_InsertLast.Text = "Insert Row at &Last"
        Me.mitm_InsertLast.ToolTipText = "Inserts a new Row as last row"
        '
        'mitm_Inserthere
        '
        Me.mitm_Inserthere.Name = "mitm_Inserthere"
        Me.mitm_Inserthere.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.mitm_Inserthere.Size = New System.Drawing.Size(258, 22)
        Me.mitm_Inserthere.Text = "Insert Row at &here"
        Me.mitm_Inserthere.ToolTipText = "Inserts a new Row at Current Position"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(255, 6)
        '
        'mitm_Removerow
        '
        Me.mitm_Removerow.Name = "mitm_Removerow"
        Me.mitm_Removerow.ShortcutKeyDisplayString = ""
        Me.mitm_Removerow.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mitm_Removerow.Size = New System.Drawing.Size(258, 22)
        Me.mitm_Removerow.Text = "&Remove selected Row(s)"
        Me.mitm_Removerow.ToolTipText = "Removes selected Row(s)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(255, 6)
        '
        'RecalculateWithDefaultvaluesToolStripMenuItem
        '
        Me.RecalculateWithDefaultvaluesToolStripMenuItem.Name = "RecalculateWithDefaultvaluesToolStripMenuItem"
        Me.RecalculateWithDefaultvaluesToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.RecalculateWithDefaultvaluesToolStripMenuItem.Text = "Re-calculate with default &values"
        Me.RecalculateWithDefaultvaluesToolStripMenuItem.ToolTipText = "Recalculate Add/Less values with default"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(255, 6)
        '
        'RefreshALDescriptionListToolStripMenuItem
        '
        Me.RefreshALDescriptionListToolStripMenuItem.Name = "RefreshALDescriptionListToolStripMenuItem"
        Me.RefreshALDescriptionListToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RefreshALDescriptionListToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.RefreshALDescriptionListToolStripMenuItem.Text = "Re&fresh AL Description List"
        Me.RefreshALDescriptionListToolStripMenuItem.ToolTipText = "Refreshes Add/Less Description Lister"
        '
        'pnl_ALTotl
        '
        Me.pnl_ALTotl.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_ALTotl.Controls.Add(Me.flx_AlTotal)
        Me.pnl_ALTotl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_ALTotl.Location = New System.Drawing.Point(0, 79)
        Me.pnl_ALTotl.Name = "pnl_ALTotl"
        Me.pnl_ALTotl.Size = New System.Drawing.Size(200, 21)
        Me.pnl_ALTotl.TabIndex = 1
        '
        'flx_AlTotal
        '
        Me.flx_AlTotal.ColumnInfo = "10,1,0,0,0,100,Columns:7{Width:134;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.flx_AlTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_AlTotal.Enabled = False
        Me.hlpProvdr.SetHelpString(Me.flx_AlTotal, "")
        Me.flx_AlTotal.Location = New System.Drawing.Point(0, 0)
        Me.flx_AlTotal.Name = "flx_AlTotal"
        Me.flx_AlTotal.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_AlTotal, True)
        Me.flx_AlTotal.Size = New System.Drawing.Size(200, 21)
        Me.flx_AlTotal.StyleInfo = resources.GetString("flx_AlTotal.StyleInfo")
        Me.flx_AlTotal.TabIndex = 1
        Me.flx_AlTotal.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.flx_Entry)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(842, 115)
        Me.Panel2.TabIndex = 6
        '
        'flx_Entry
        '
        Me.flx_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Entry.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_Entry.ContextMenuStrip = Me.cntxtMnuSrp
        Me.flx_Entry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hlpProvdr.SetHelpNavigator(Me.flx_Entry, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_Entry.Location = New System.Drawing.Point(0, 0)
        Me.flx_Entry.Name = "flx_Entry"
        Me.flx_Entry.Rows.DefaultSize = 20
        Me.flx_Entry.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.hlpProvdr.SetShowHelp(Me.flx_Entry, True)
        Me.flx_Entry.Size = New System.Drawing.Size(842, 115)
        Me.flx_Entry.StyleInfo = resources.GetString("flx_Entry.StyleInfo")
        Me.flx_Entry.TabIndex = 0
        '
        'cntxtMnuSrp
        '
        Me.cntxtMnuSrp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertRowAtLastToolStripMenuItem, Me.InsertRowAthereToolStripMenuItem, Me.ToolStripMenuItem1, Me.RemoveCurrentRowToolStripMenuItem, Me.ToolStripMenuItem5, Me.RefreshItemQualityListToolStripMenuItem})
        Me.cntxtMnuSrp.Name = "cntxtMnuSrp"
        Me.cntxtMnuSrp.Size = New System.Drawing.Size(259, 104)
        '
        'InsertRowAtLastToolStripMenuItem
        '
        Me.InsertRowAtLastToolStripMenuItem.Name = "InsertRowAtLastToolStripMenuItem"
        Me.InsertRowAtLastToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.InsertRowAtLastToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.InsertRowAtLastToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.InsertRowAtLastToolStripMenuItem.Text = "Insert Row at &Last"
        Me.InsertRowAtLastToolStripMenuItem.ToolTipText = "Inserts a new Row as last row"
        '
        'InsertRowAthereToolStripMenuItem
        '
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
        Me.RemoveCurrentRowToolStripMenuItem.Name = "RemoveCurrentRowToolStripMenuItem"
        Me.RemoveCurrentRowToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.RemoveCurrentRowToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.RemoveCurrentRowToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.RemoveCurrentRowToolStripMenuItem.Text = "&Remove selected Row(s)"
        Me.RemoveCurrentRowToolStripMenuItem.ToolTipText = "Removes selected Row(s)"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(255, 6)
        '
        'RefreshItemQualityListToolStripMenuItem
        '
        Me.RefreshItemQualityListToolStripMenuItem.Name = "RefreshItemQualityListToolStripMenuItem"
        Me.RefreshItemQualityListToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RefreshItemQualityListToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.RefreshItemQualityListToolStripMenuItem.Text = "Re&fresh Item/Quality List"
        Me.RefreshItemQualityListToolStripMenuItem.ToolTipText = "Refreshes Item/Quality Lister"
        '
        'pnl_flxTotal
        '
        Me.pnl_flxTotal.Controls.Add(Me.flx_ETotals)
        Me.pnl_flxTotal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_flxTotal.Location = New System.Drawing.Point(0, 129)
        Me.pnl_flxTotal.Name = "pnl_flxTotal"
        Me.pnl_flxTotal.Size = New System.Drawing.Size(842, 20)
        Me.pnl_flxTotal.TabIndex = 4
        '
        'flx_ETotals
        '
        Me.flx_ETotals.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_ETotals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_ETotals.Enabled = False
        Me.flx_ETotals.Location = New System.Drawing.Point(0, 0)
        Me.flx_ETotals.Name = "flx_ETotals"
        Me.flx_ETotals.Rows.DefaultSize = 20
        Me.flx_ETotals.Size = New System.Drawing.Size(842, 20)
        Me.flx_ETotals.StyleInfo = resources.GetString("flx_ETotals.StyleInfo")
        Me.flx_ETotals.TabIndex = 1
        Me.flx_ETotals.TabStop = False
        '
        'gpBx_Head_1
        '
        Me.gpBx_Head_1.Controls.Add(Me.txt_sbill)
        Me.gpBx_Head_1.Controls.Add(Me.txt_remarks)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_Remarks)
        Me.gpBx_Head_1.Controls.Add(Me.txt_REFAC)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_purcVhrs)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_CustBal)
        Me.gpBx_Head_1.Controls.Add(Me.txt_MainAc)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_PurcseAc)
        Me.gpBx_Head_1.Controls.Add(Me.txt_VucherNo)
        Me.gpBx_Head_1.Controls.Add(Me.txtmsk_Date)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_ChDate)
        Me.gpBx_Head_1.Controls.Add(Me.txt_Bill)
        Me.gpBx_Head_1.Controls.Add(Me.txt_LotNo)
        Me.gpBx_Head_1.Controls.Add(Me.txt_Account)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_Voucher)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_Challan)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_lotNo)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_PartyAc)
        Me.gpBx_Head_1.Location = New System.Drawing.Point(12, 12)
        Me.gpBx_Head_1.Name = "gpBx_Head_1"
        Me.gpBx_Head_1.Size = New System.Drawing.Size(876, 100)
        Me.gpBx_Head_1.TabIndex = 0
        Me.gpBx_Head_1.TabStop = False
        Me.gpBx_Head_1.Text = "Bill Info"
        '
        'txt_sbill
        '
        Me.txt_sbill.BackColor = System.Drawing.Color.White
        Me.txt_sbill.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_sbill.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_sbill.Location = New System.Drawing.Point(764, 20)
        Me.txt_sbill.MaxLength = 15
        Me.txt_sbill.Name = "txt_sbill"
        Me.txt_sbill.Size = New System.Drawing.Size(106, 21)
        Me.txt_sbill.TabIndex = 7
        '
        'txt_remarks
        '
        Me.txt_remarks.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_remarks, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_remarks, "Press F5 to refresh Account List")
        Me.txt_remarks.Location = New System.Drawing.Point(427, 70)
        Me.txt_remarks.MaxLength = 100
        Me.txt_remarks.Name = "txt_remarks"
        Me.hlpProvdr.SetShowHelp(Me.txt_remarks, True)
        Me.txt_remarks.Size = New System.Drawing.Size(410, 21)
        Me.txt_remarks.TabIndex = 8
        '
        'lbl_Remarks
        '
        Me.lbl_Remarks.AutoSize = True
        Me.lbl_Remarks.Location = New System.Drawing.Point(351, 73)
        Me.lbl_Remarks.Name = "lbl_Remarks"
        Me.lbl_Remarks.Size = New System.Drawing.Size(52, 13)
        Me.lbl_Remarks.TabIndex = 28
        Me.lbl_Remarks.Text = "Remarks:"
        Me.lbl_Remarks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_REFAC
        '
        Me.txt_REFAC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_REFAC, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_REFAC, "Existed Purchase Voucher Numbers")
        Me.txt_REFAC.Location = New System.Drawing.Point(107, 70)
        Me.txt_REFAC.MaxLength = 40
        Me.txt_REFAC.Name = "txt_REFAC"
        Me.hlpProvdr.SetShowHelp(Me.txt_REFAC, True)
        Me.txt_REFAC.Size = New System.Drawing.Size(226, 21)
        Me.txt_REFAC.TabIndex = 2
        '
        'lbl_purcVhrs
        '
        Me.lbl_purcVhrs.AutoSize = True
        Me.lbl_purcVhrs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_purcVhrs.ForeColor = System.Drawing.Color.Black
        Me.lbl_purcVhrs.Location = New System.Drawing.Point(8, 73)
        Me.lbl_purcVhrs.Name = "lbl_purcVhrs"
        Me.lbl_purcVhrs.Size = New System.Drawing.Size(61, 13)
        Me.lbl_purcVhrs.TabIndex = 26
        Me.lbl_purcVhrs.Text = "Reference:"
        '
        'lbl_CustBal
        '
        Me.lbl_CustBal.AutoSize = True
        Me.lbl_CustBal.Location = New System.Drawing.Point(695, 23)
        Me.lbl_CustBal.Name = "lbl_CustBal"
        Me.lbl_CustBal.Size = New System.Drawing.Size(64, 13)
        Me.lbl_CustBal.TabIndex = 21
        Me.lbl_CustBal.Text = "Org. Bill No:"
        Me.lbl_CustBal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_MainAc
        '
        Me.txt_MainAc.BackColor = System.Drawing.Color.White
        Me.txt_MainAc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_MainAc, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_MainAc, "Use , (comma) to search by code")
        Me.txt_MainAc.Location = New System.Drawing.Point(107, 20)
        Me.txt_MainAc.MaxLength = 40
        Me.txt_MainAc.Name = "txt_MainAc"
        Me.txt_MainAc.ReadOnly = True
        Me.hlpProvdr.SetShowHelp(Me.txt_MainAc, True)
        Me.txt_MainAc.Size = New System.Drawing.Size(226, 21)
        Me.txt_MainAc.TabIndex = 0
        '
        'lbl_PurcseAc
        '
        Me.lbl_PurcseAc.AutoSize = True
        Me.lbl_PurcseAc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PurcseAc.ForeColor = System.Drawing.Color.Black
        Me.lbl_PurcseAc.Location = New System.Drawing.Point(8, 23)
        Me.lbl_PurcseAc.Name = "lbl_PurcseAc"
        Me.lbl_PurcseAc.Size = New System.Drawing.Size(50, 13)
        Me.lbl_PurcseAc.TabIndex = 10
        Me.lbl_PurcseAc.Text = "Account:"
        '
        'txt_VucherNo
        '
        Me.txt_VucherNo.BackColor = System.Drawing.Color.White
        Me.txt_VucherNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VucherNo.ForeColor = System.Drawing.Color.Red
        Me.txt_VucherNo.Location = New System.Drawing.Point(427, 20)
        Me.txt_VucherNo.MaxLength = 8
        Me.txt_VucherNo.Name = "txt_VucherNo"
        Me.txt_VucherNo.Size = New System.Drawing.Size(82, 21)
        Me.txt_VucherNo.TabIndex = 3
        Me.txt_VucherNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtmsk_Date
        '
        Me.txtmsk_Date.BeepOnError = True
        Me.hlpProvdr.SetHelpNavigator(Me.txtmsk_Date, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txtmsk_Date, "Press Ctrl+Enter to View Calendar")
        Me.ErrProvdr.SetIconPadding(Me.txtmsk_Date, 4)
        Me.txtmsk_Date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_Date.Location = New System.Drawing.Point(595, 43)
        Me.txtmsk_Date.Mask = "00/00/0000"
        Me.txtmsk_Date.Name = "txtmsk_Date"
        Me.txtmsk_Date.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.hlpProvdr.SetShowHelp(Me.txtmsk_Date, True)
        Me.txtmsk_Date.Size = New System.Drawing.Size(82, 21)
        Me.txtmsk_Date.TabIndex = 6
        Me.txtmsk_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_Date.ValidatingType = GetType(Date)
        '
        'lbl_ChDate
        '
        Me.lbl_ChDate.AutoSize = True
        Me.lbl_ChDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ChDate.ForeColor = System.Drawing.Color.Black
        Me.lbl_ChDate.Location = New System.Drawing.Point(515, 46)
        Me.lbl_ChDate.Name = "lbl_ChDate"
        Me.lbl_ChDate.Size = New System.Drawing.Size(54, 13)
        Me.lbl_ChDate.TabIndex = 8
        Me.lbl_ChDate.Text = "Ch. Date:"
        '
        'txt_Bill
        '
        Me.txt_Bill.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Bill.Location = New System.Drawing.Point(427, 43)
        Me.txt_Bill.MaxLength = 20
        Me.txt_Bill.Name = "txt_Bill"
        Me.txt_Bill.Size = New System.Drawing.Size(82, 21)
        Me.txt_Bill.TabIndex = 5
        '
        'txt_LotNo
        '
        Me.txt_LotNo.BackColor = System.Drawing.Color.White
        Me.txt_LotNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_LotNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LotNo.Location = New System.Drawing.Point(595, 16)
        Me.txt_LotNo.MaxLength = 15
        Me.txt_LotNo.Name = "txt_LotNo"
        Me.txt_LotNo.Size = New System.Drawing.Size(82, 21)
        Me.txt_LotNo.TabIndex = 4
        Me.txt_LotNo.TabStop = False
        '
        'txt_Account
        '
        Me.txt_Account.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_Account, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_Account, "01. Press F5 to refresh Account List.  02. Use , (comma) to search by code")
        Me.txt_Account.Location = New System.Drawing.Point(107, 43)
        Me.txt_Account.MaxLength = 40
        Me.txt_Account.Name = "txt_Account"
        Me.hlpProvdr.SetShowHelp(Me.txt_Account, True)
        Me.txt_Account.Size = New System.Drawing.Size(226, 21)
        Me.txt_Account.TabIndex = 1
        '
        'lbl_Voucher
        '
        Me.lbl_Voucher.AutoSize = True
        Me.lbl_Voucher.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Voucher.ForeColor = System.Drawing.Color.Black
        Me.lbl_Voucher.Location = New System.Drawing.Point(351, 23)
        Me.lbl_Voucher.Name = "lbl_Voucher"
        Me.lbl_Voucher.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Voucher.TabIndex = 2
        Me.lbl_Voucher.Text = "Voucher No.:"
        '
        'lbl_Challan
        '
        Me.lbl_Challan.AutoSize = True
        Me.lbl_Challan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Challan.ForeColor = System.Drawing.Color.Black
        Me.lbl_Challan.Location = New System.Drawing.Point(358, 46)
        Me.lbl_Challan.Name = "lbl_Challan"
        Me.lbl_Challan.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Challan.TabIndex = 4
        Me.lbl_Challan.Text = "Challan:"
        '
        'lbl_lotNo
        '
        Me.lbl_lotNo.AutoSize = True
        Me.lbl_lotNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_lotNo.ForeColor = System.Drawing.Color.Black
        Me.lbl_lotNo.Location = New System.Drawing.Point(546, 19)
        Me.lbl_lotNo.Name = "lbl_lotNo"
        Me.lbl_lotNo.Size = New System.Drawing.Size(50, 13)
        Me.lbl_lotNo.TabIndex = 6
        Me.lbl_lotNo.Text = "LOT No.:"
        '
        'lbl_PartyAc
        '
        Me.lbl_PartyAc.AutoSize = True
        Me.lbl_PartyAc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PartyAc.ForeColor = System.Drawing.Color.Black
        Me.lbl_PartyAc.Location = New System.Drawing.Point(8, 46)
        Me.lbl_PartyAc.Name = "lbl_PartyAc"
        Me.lbl_PartyAc.Size = New System.Drawing.Size(55, 13)
        Me.lbl_PartyAc.TabIndex = 0
        Me.lbl_PartyAc.Text = "Party/Mill:"
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Location = New System.Drawing.Point(462, 499)
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(88, 28)
        Me.btn_Refresh.TabIndex = 7
        Me.btn_Refresh.TabStop = False
        Me.btn_Refresh.Text = "Re&fresh [F5]"
        Me.btn_Refresh.UseVisualStyleBackColor = True
        '
        'pnl_MainProcess
        '
        Me.pnl_MainProcess.Controls.Add(Me.lbl_ProText)
        Me.pnl_MainProcess.Controls.Add(Me.PictureBox2)
        Me.pnl_MainProcess.Location = New System.Drawing.Point(2, 498)
        Me.pnl_MainProcess.Name = "pnl_MainProcess"
        Me.pnl_MainProcess.Size = New System.Drawing.Size(246, 34)
        Me.pnl_MainProcess.TabIndex = 40
        '
        'lbl_ProText
        '
        Me.lbl_ProText.AutoSize = True
        Me.lbl_ProText.Location = New System.Drawing.Point(41, 11)
        Me.lbl_ProText.Name = "lbl_ProText"
        Me.lbl_ProText.Size = New System.Drawing.Size(38, 13)
        Me.lbl_ProText.TabIndex = 1
        Me.lbl_ProText.Text = "Label8"
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(1, 1)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        Me.ErrProvdr.RightToLeft = True
        '
        'flx_ItemList
        '
        Me.flx_ItemList.AllowEditing = False
        Me.flx_ItemList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_ItemList.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_ItemList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_ItemList.Enabled = False
        Me.hlpProvdr.SetHelpNavigator(Me.flx_ItemList, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.flx_ItemList, "Press F3 to go Filter Row. Press Enter in Filter Row to Filter Data with Filter St" & _
                "ring. Press Enter in a Data Row to select that Account. Press Esc to cancel.")
        Me.flx_ItemList.Location = New System.Drawing.Point(0, 0)
        Me.flx_ItemList.Name = "flx_ItemList"
        Me.flx_ItemList.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_ItemList, True)
        Me.flx_ItemList.Size = New System.Drawing.Size(480, 112)
        Me.flx_ItemList.StyleInfo = resources.GetString("flx_ItemList.StyleInfo")
        Me.flx_ItemList.TabIndex = 0
        Me.flx_ItemList.TabStop = False
        Me.flx_ItemList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System
        '
        'flx_Misc_Defalt
        '
        Me.flx_Misc_Defalt.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Misc_Defalt.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_Misc_Defalt.ContextMenuStrip = Me.cntxtAddLessmnu
        Me.flx_Misc_Defalt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hlpProvdr.SetHelpNavigator(Me.flx_Misc_Defalt, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_Misc_Defalt.Location = New System.Drawing.Point(0, 0)
        Me.flx_Misc_Defalt.Name = "flx_Misc_Defalt"
        Me.flx_Misc_Defalt.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_Misc_Defalt, True)
        Me.flx_Misc_Defalt.Size = New System.Drawing.Size(200, 100)
        Me.flx_Misc_Defalt.StyleInfo = resources.GetString("flx_Misc_Defalt.StyleInfo")
        Me.flx_Misc_Defalt.TabIndex = 0
        '
        'flx_Misc
        '
        Me.flx_Misc.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Misc.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_Misc.ContextMenuStrip = Me.cntxtAddLessmnu
        Me.flx_Misc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hlpProvdr.SetHelpNavigator(Me.flx_Misc, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_Misc.Location = New System.Drawing.Point(0, 0)
        Me.flx_Misc.Name = "flx_Misc"
        Me.flx_Misc.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_Misc, True)
        Me.flx_Misc.Size = New System.Drawing.Size(200, 100)
        Me.flx_Misc.StyleInfo = resources.GetString("flx_Misc.StyleInfo")
        Me.flx_Misc.TabIndex = 0
        '
        'flx_taka_Entry
        '
        Me.flx_taka_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_taka_Entry.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_taka_Entry.ForeColor = System.Drawing.Color.Black
        Me.hlpProvdr.SetHelpNavigator(Me.flx_taka_Entry, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_taka_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_taka_Entry.Location = New System.Drawing.Point(0, 157)
        Me.flx_taka_Entry.Name = "flx_taka_Entry"
        Me.flx_taka_Entry.Rows.Count = 0
        Me.flx_taka_Entry.Rows.DefaultSize = 20
        Me.flx_taka_Entry.Rows.Fixed = 0
        Me.flx_taka_Entry.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.flx_taka_Entry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_taka_Entry.ShowCellLabels = True
        Me.flx_taka_Entry.ShowCursor = True
        Me.hlpProvdr.SetShowHelp(Me.flx_taka_Entry, False)
        Me.flx_taka_Entry.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_taka_Entry.Size = New System.Drawing.Size(271, 223)
        Me.flx_taka_Entry.StyleInfo = resources.GetString("flx_taka_Entry.StyleInfo")
        Me.flx_taka_Entry.TabIndex = 2
        Me.flx_taka_Entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_taka_total
        '
        Me.flx_taka_total.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_taka_total.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_taka_total.ContextMenuStrip = Me.cntxtMnuSrp
        Me.hlpProvdr.SetHelpNavigator(Me.flx_taka_total, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_taka_total.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_taka_total.Location = New System.Drawing.Point(0, 382)
        Me.flx_taka_total.Name = "flx_taka_total"
        Me.flx_taka_total.Rows.Count = 0
        Me.flx_taka_total.Rows.DefaultSize = 20
        Me.flx_taka_total.Rows.Fixed = 0
        Me.flx_taka_total.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.flx_taka_total.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.hlpProvdr.SetShowHelp(Me.flx_taka_total, True)
        Me.flx_taka_total.Size = New System.Drawing.Size(271, 22)
        Me.flx_taka_total.StyleInfo = resources.GetString("flx_taka_total.StyleInfo")
        Me.flx_taka_total.TabIndex = 4
        Me.flx_taka_total.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_p_vhers
        '
        Me.flx_p_vhers.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_p_vhers.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_p_vhers.ForeColor = System.Drawing.Color.Black
        Me.hlpProvdr.SetHelpNavigator(Me.flx_p_vhers, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_p_vhers.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_p_vhers.Location = New System.Drawing.Point(-1, 49)
        Me.flx_p_vhers.Name = "flx_p_vhers"
        Me.flx_p_vhers.Rows.Count = 0
        Me.flx_p_vhers.Rows.DefaultSize = 20
        Me.flx_p_vhers.Rows.Fixed = 0
        Me.flx_p_vhers.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.flx_p_vhers.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_p_vhers.ShowCellLabels = True
        Me.flx_p_vhers.ShowCursor = True
        Me.hlpProvdr.SetShowHelp(Me.flx_p_vhers, False)
        Me.flx_p_vhers.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_p_vhers.Size = New System.Drawing.Size(272, 106)
        Me.flx_p_vhers.StyleInfo = resources.GetString("flx_p_vhers.StyleInfo")
        Me.flx_p_vhers.TabIndex = 1
        Me.flx_p_vhers.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'txt_search_vh
        '
        Me.txt_search_vh.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_search_vh, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_search_vh, "Press F5 to refresh Account List")
        Me.txt_search_vh.Location = New System.Drawing.Point(89, 25)
        Me.txt_search_vh.MaxLength = 30
        Me.txt_search_vh.Name = "txt_search_vh"
        Me.hlpProvdr.SetShowHelp(Me.txt_search_vh, True)
        Me.txt_search_vh.Size = New System.Drawing.Size(119, 21)
        Me.txt_search_vh.TabIndex = 0
        '
        'flx_dout_tot
        '
        Me.flx_dout_tot.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_dout_tot.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_dout_tot.ContextMenuStrip = Me.cntxtMnuSrp
        Me.hlpProvdr.SetHelpNavigator(Me.flx_dout_tot, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_dout_tot.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_dout_tot.Location = New System.Drawing.Point(0, 261)
        Me.flx_dout_tot.Name = "flx_dout_tot"
        Me.flx_dout_tot.Rows.Count = 0
        Me.flx_dout_tot.Rows.DefaultSize = 20
        Me.flx_dout_tot.Rows.Fixed = 0
        Me.flx_dout_tot.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.flx_dout_tot.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.hlpProvdr.SetShowHelp(Me.flx_dout_tot, True)
        Me.flx_dout_tot.Size = New System.Drawing.Size(271, 22)
        Me.flx_dout_tot.StyleInfo = resources.GetString("flx_dout_tot.StyleInfo")
        Me.flx_dout_tot.TabIndex = 4
        Me.flx_dout_tot.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'flx_dout_takas
        '
        Me.flx_dout_takas.AllowDelete = True
        Me.flx_dout_takas.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_dout_takas.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_dout_takas.ForeColor = System.Drawing.Color.Black
        Me.hlpProvdr.SetHelpNavigator(Me.flx_dout_takas, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_dout_takas.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_dout_takas.Location = New System.Drawing.Point(0, 22)
        Me.flx_dout_takas.Name = "flx_dout_takas"
        Me.flx_dout_takas.Rows.Count = 0
        Me.flx_dout_takas.Rows.DefaultSize = 20
        Me.flx_dout_takas.Rows.Fixed = 0
        Me.flx_dout_takas.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.flx_dout_takas.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_dout_takas.ShowCellLabels = True
        Me.flx_dout_takas.ShowCursor = True
        Me.hlpProvdr.SetShowHelp(Me.flx_dout_takas, False)
        Me.flx_dout_takas.Size = New System.Drawing.Size(271, 238)
        Me.flx_dout_takas.StyleInfo = resources.GetString("flx_dout_takas.StyleInfo")
        Me.flx_dout_takas.TabIndex = 1
        Me.flx_dout_takas.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'MCalendar
        '
        Me.MCalendar.BackColor = System.Drawing.Color.NavajoWhite
        Me.MCalendar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MCalendar.Location = New System.Drawing.Point(373, 187)
        Me.MCalendar.Name = "MCalendar"
        Me.MCalendar.TabIndex = 8
        Me.MCalendar.TabStop = False
        Me.MCalendar.TitleBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'pnl_ItemList
        '
        Me.pnl_ItemList.Controls.Add(Me.flx_ItemList)
        Me.pnl_ItemList.Location = New System.Drawing.Point(510, 354)
        Me.pnl_ItemList.Name = "pnl_ItemList"
        Me.pnl_ItemList.Size = New System.Drawing.Size(480, 112)
        Me.pnl_ItemList.TabIndex = 42
        Me.pnl_ItemList.TabStop = True
        '
        'txt_GrdEditor
        '
        Me.txt_GrdEditor.Location = New System.Drawing.Point(655, 471)
        Me.txt_GrdEditor.Name = "txt_GrdEditor"
        Me.txt_GrdEditor.Size = New System.Drawing.Size(100, 21)
        Me.txt_GrdEditor.TabIndex = 43
        Me.txt_GrdEditor.Visible = False
        '
        'btn_Previous
        '
        Me.btn_Previous.Location = New System.Drawing.Point(254, 499)
        Me.btn_Previous.Name = "btn_Previous"
        Me.btn_Previous.Size = New System.Drawing.Size(121, 28)
        Me.btn_Previous.TabIndex = 9
        Me.btn_Previous.Text = "&Previous [Ctrl+PgDn]"
        Me.btn_Previous.UseVisualStyleBackColor = True
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(366, 498)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(121, 28)
        Me.btn_Next.TabIndex = 8
        Me.btn_Next.Text = "&Next [Ctrl+PgUp]"
        Me.btn_Next.UseVisualStyleBackColor = True
        '
        'gpBx_Entry
        '
        Me.gpBx_Entry.Controls.Add(Me.pnl_flxTotal)
        Me.gpBx_Entry.Controls.Add(Me.Panel2)
        Me.gpBx_Entry.Location = New System.Drawing.Point(12, 118)
        Me.gpBx_Entry.Name = "gpBx_Entry"
        Me.gpBx_Entry.Size = New System.Drawing.Size(842, 149)
        Me.gpBx_Entry.TabIndex = 1
        '
        'gpBx_AddLess
        '
        Me.gpBx_AddLess.Controls.Add(Me.pnl_ALGrd)
        Me.gpBx_AddLess.Controls.Add(Me.pnl_ALTotl)
        Me.gpBx_AddLess.Location = New System.Drawing.Point(12, 273)
        Me.gpBx_AddLess.Name = "gpBx_AddLess"
        Me.gpBx_AddLess.Size = New System.Drawing.Size(200, 100)
        Me.gpBx_AddLess.TabIndex = 2
        '
        'lbl_NetAmount
        '
        Me.lbl_NetAmount.AutoSize = True
        Me.lbl_NetAmount.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NetAmount.ForeColor = System.Drawing.Color.Red
        Me.lbl_NetAmount.Location = New System.Drawing.Point(8, 380)
        Me.lbl_NetAmount.Name = "lbl_NetAmount"
        Me.lbl_NetAmount.Size = New System.Drawing.Size(114, 19)
        Me.lbl_NetAmount.TabIndex = 50
        Me.lbl_NetAmount.Text = "Amount : 0.00"
        '
        'gbBx_Misc
        '
        Me.gbBx_Misc.Controls.Add(Me.flx_Misc_Defalt)
        Me.gbBx_Misc.Location = New System.Drawing.Point(275, 351)
        Me.gbBx_Misc.Name = "gbBx_Misc"
        Me.gbBx_Misc.Size = New System.Drawing.Size(200, 100)
        Me.gbBx_Misc.TabIndex = 3
        '
        'pnl_flxMic
        '
        Me.pnl_flxMic.Controls.Add(Me.flx_Misc)
        Me.pnl_flxMic.Location = New System.Drawing.Point(638, 326)
        Me.pnl_flxMic.Name = "pnl_flxMic"
        Me.pnl_flxMic.Size = New System.Drawing.Size(200, 100)
        Me.pnl_flxMic.TabIndex = 4
        '
        'txt_delivery
        '
        Me.txt_delivery.Location = New System.Drawing.Point(12, 405)
        Me.txt_delivery.Name = "txt_delivery"
        Me.txt_delivery.Size = New System.Drawing.Size(100, 21)
        Me.txt_delivery.TabIndex = 53
        Me.txt_delivery.Visible = False
        '
        'pnl_acinfo
        '
        Me.pnl_acinfo.BackColor = System.Drawing.Color.Ivory
        Me.pnl_acinfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_acinfo.Controls.Add(Me.lbl_phone)
        Me.pnl_acinfo.Controls.Add(Me.Label11)
        Me.pnl_acinfo.Controls.Add(Me.lbl_trans)
        Me.pnl_acinfo.Controls.Add(Me.Label9)
        Me.pnl_acinfo.Controls.Add(Me.lbl_tin)
        Me.pnl_acinfo.Controls.Add(Me.Label6)
        Me.pnl_acinfo.Controls.Add(Me.lbl_pan)
        Me.pnl_acinfo.Controls.Add(Me.Label4)
        Me.pnl_acinfo.Controls.Add(Me.LBL_BROKER)
        Me.pnl_acinfo.Controls.Add(Me.Label7)
        Me.pnl_acinfo.Controls.Add(Me.LBL_CODE)
        Me.pnl_acinfo.Controls.Add(Me.Label5)
        Me.pnl_acinfo.Controls.Add(Me.LBL_ADDRESS)
        Me.pnl_acinfo.Controls.Add(Me.Label3)
        Me.pnl_acinfo.Controls.Add(Me.lbl_party)
        Me.pnl_acinfo.Controls.Add(Me.Label8)
        Me.pnl_acinfo.Location = New System.Drawing.Point(603, 185)
        Me.pnl_acinfo.Name = "pnl_acinfo"
        Me.pnl_acinfo.Size = New System.Drawing.Size(391, 167)
        Me.pnl_acinfo.TabIndex = 59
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
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 127)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Transporter:"
        '
        'lbl_tin
        '
        Me.lbl_tin.AutoSize = True
        Me.lbl_tin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_tin.ForeColor = System.Drawing.Color.Black
        Me.lbl_tin.Location = New System.Drawing.Point(287, 92)
        Me.lbl_tin.Name = "lbl_tin"
        Me.lbl_tin.Size = New System.Drawing.Size(79, 13)
        Me.lbl_tin.TabIndex = 27
        Me.lbl_tin.Text = "AADDF1145F"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(260, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "TIN:"
        '
        'lbl_pan
        '
        Me.lbl_pan.AutoSize = True
        Me.lbl_pan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pan.ForeColor = System.Drawing.Color.Black
        Me.lbl_pan.Location = New System.Drawing.Point(175, 92)
        Me.lbl_pan.Name = "lbl_pan"
        Me.lbl_pan.Size = New System.Drawing.Size(79, 13)
        Me.lbl_pan.TabIndex = 25
        Me.lbl_pan.Text = "AADDF1145F"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(131, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "PA NO.:"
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
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Broker:"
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
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Code:"
        '
        'LBL_ADDRESS
        '
        Me.LBL_ADDRESS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ADDRESS.ForeColor = System.Drawing.Color.Black
        Me.LBL_ADDRESS.Location = New System.Drawing.Point(59, 24)
        Me.LBL_ADDRESS.Name = "LBL_ADDRESS"
        Me.LBL_ADDRESS.Size = New System.Drawing.Size(327, 61)
        Me.LBL_ADDRESS.TabIndex = 19
        Me.LBL_ADDRESS.Text = "Account Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Address:"
        '
        'lbl_party
        '
        Me.lbl_party.AutoSize = True
        Me.lbl_party.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_party.ForeColor = System.Drawing.Color.Black
        Me.lbl_party.Location = New System.Drawing.Point(59, 4)
        Me.lbl_party.Name = "lbl_party"
        Me.lbl_party.Size = New System.Drawing.Size(88, 13)
        Me.lbl_party.TabIndex = 17
        Me.lbl_party.Text = "Account Name"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Account:"
        '
        'pnl_title
        '
        Me.pnl_title.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnl_title.Controls.Add(Me.lbl_taka)
        Me.pnl_title.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_title.Location = New System.Drawing.Point(0, 0)
        Me.pnl_title.Name = "pnl_title"
        Me.pnl_title.Size = New System.Drawing.Size(304, 23)
        Me.pnl_title.TabIndex = 0
        '
        'lbl_taka
        '
        Me.lbl_taka.AutoSize = True
        Me.lbl_taka.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_taka.ForeColor = System.Drawing.Color.White
        Me.lbl_taka.Location = New System.Drawing.Point(3, 5)
        Me.lbl_taka.Name = "lbl_taka"
        Me.lbl_taka.Size = New System.Drawing.Size(89, 13)
        Me.lbl_taka.TabIndex = 0
        Me.lbl_taka.Text = "Outward  Taka"
        '
        'btn_o_close
        '
        Me.btn_o_close.Location = New System.Drawing.Point(198, 407)
        Me.btn_o_close.Name = "btn_o_close"
        Me.btn_o_close.Size = New System.Drawing.Size(75, 23)
        Me.btn_o_close.TabIndex = 4
        Me.btn_o_close.Text = "C&ancel"
        Me.btn_o_close.UseVisualStyleBackColor = True
        '
        'btn_o_ok
        '
        Me.btn_o_ok.Location = New System.Drawing.Point(122, 407)
        Me.btn_o_ok.Name = "btn_o_ok"
        Me.btn_o_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_o_ok.TabIndex = 3
        Me.btn_o_ok.Text = "&OK"
        Me.btn_o_ok.UseVisualStyleBackColor = True
        '
        'lbl_totltaks
        '
        Me.lbl_totltaks.AutoSize = True
        Me.lbl_totltaks.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_totltaks.ForeColor = System.Drawing.Color.Black
        Me.lbl_totltaks.Location = New System.Drawing.Point(6, 411)
        Me.lbl_totltaks.Name = "lbl_totltaks"
        Me.lbl_totltaks.Size = New System.Drawing.Size(67, 13)
        Me.lbl_totltaks.TabIndex = 27
        Me.lbl_totltaks.Text = "Total Taka"
        '
        'pnl_odr_lst
        '
        Me.pnl_odr_lst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_odr_lst.Controls.Add(Me.txt_search_vh)
        Me.pnl_odr_lst.Controls.Add(Me.Label1)
        Me.pnl_odr_lst.Controls.Add(Me.flx_p_vhers)
        Me.pnl_odr_lst.Controls.Add(Me.lbl_totltaks)
        Me.pnl_odr_lst.Controls.Add(Me.flx_taka_total)
        Me.pnl_odr_lst.Controls.Add(Me.flx_taka_Entry)
        Me.pnl_odr_lst.Controls.Add(Me.btn_o_ok)
        Me.pnl_odr_lst.Controls.Add(Me.btn_o_close)
        Me.pnl_odr_lst.Controls.Add(Me.pnl_title)
        Me.pnl_odr_lst.Location = New System.Drawing.Point(915, 90)
        Me.pnl_odr_lst.Name = "pnl_odr_lst"
        Me.pnl_odr_lst.Size = New System.Drawing.Size(306, 435)
        Me.pnl_odr_lst.TabIndex = 56
        Me.pnl_odr_lst.TabStop = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Search Voucher:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_dout_taka
        '
        Me.pnl_dout_taka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_dout_taka.Controls.Add(Me.Panel3)
        Me.pnl_dout_taka.Controls.Add(Me.flx_dout_tot)
        Me.pnl_dout_taka.Controls.Add(Me.flx_dout_takas)
        Me.pnl_dout_taka.Controls.Add(Me.Button1)
        Me.pnl_dout_taka.Controls.Add(Me.Button2)
        Me.pnl_dout_taka.Location = New System.Drawing.Point(162, 112)
        Me.pnl_dout_taka.Name = "pnl_dout_taka"
        Me.pnl_dout_taka.Size = New System.Drawing.Size(273, 314)
        Me.pnl_dout_taka.TabIndex = 62
        Me.pnl_dout_taka.TabStop = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(271, 23)
        Me.Panel3.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(201, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Taka Entry [Press Ins to new Row]"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(119, 286)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "&OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(195, 286)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "C&ancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'pReturnTaka
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1215, 536)
        Me.Controls.Add(Me.pnl_odr_lst)
        Me.Controls.Add(Me.pnl_dout_taka)
        Me.Controls.Add(Me.gpBx_Head_1)
        Me.Controls.Add(Me.pnl_acinfo)
        Me.Controls.Add(Me.txt_delivery)
        Me.Controls.Add(Me.pnl_flxMic)
        Me.Controls.Add(Me.gbBx_Misc)
        Me.Controls.Add(Me.gpBx_AddLess)
        Me.Controls.Add(Me.gpBx_Entry)
        Me.Controls.Add(Me.lbl_NetAmount)
        Me.Controls.Add(Me.txt_GrdEditor)
        Me.Controls.Add(Me.MCalendar)
        Me.Controls.Add(Me.pnl_ItemList)
        Me.Controls.Add(Me.pnl_MainProcess)
        Me.Controls.Add(Me.btn_Next)
        Me.Controls.Add(Me.btn_Refresh)
        Me.Controls.Add(Me.btn_Previous)
        Me.Controls.Add(Me.btn_Print)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "pReturnTaka"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "pretrn_takawise"
        Me.pnl_ALGrd.ResumeLayout(False)
        CType(Me.flx_AddLess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntxtAddLessmnu.ResumeLayout(False)
        Me.pnl_ALTotl.ResumeLayout(False)
        CType(Me.flx_AlTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntxtMnuSrp.ResumeLayout(False)
        Me.pnl_flxTotal.ResumeLayout(False)
        CType(Me.flx_ETotals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpBx_Head_1.ResumeLayout(False)
        Me.gpBx_Head_1.PerformLayout()
        Me.pnl_MainProcess.ResumeLayout(False)
        Me.pnl_MainProcess.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_Misc_Defalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_Misc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_taka_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_taka_total, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_p_vhers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_dout_tot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_dout_takas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_ItemList.ResumeLayout(False)
        Me.gpBx_Entry.ResumeLayout(False)
        Me.gpBx_AddLess.ResumeLayout(False)
        Me.gbBx_Misc.ResumeLayout(False)
        Me.pnl_flxMic.ResumeLayout(False)
        Me.pnl_acinfo.ResumeLayout(False)
        Me.pnl_acinfo.PerformLayout()
        Me.pnl_title.ResumeLayout(False)
        Me.pnl_title.PerformLayout()
        Me.pnl_odr_lst.ResumeLayout(False)
        Me.pnl_odr_lst.PerformLayout()
        Me.pnl_dout_taka.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
