Partial Class saleordercatlog
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(saleordercatlog))
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.pnl_ALGrd = New System.Windows.Forms.Panel()
        Me.flx_AddLess = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cntxtAddLessmnu = New System.Windows.Forms.ContextMenuStrip()
        Me.mitm_InsertLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.mitm_Inserthere = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mitm_Removerow = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl_ALTotl = New System.Windows.Forms.Panel()
        Me.flx_AlTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.flx_Entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cntxtMnuSrp = New System.Windows.Forms.ContextMenuStrip()
        Me.InsertRowAtLastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertRowAthereToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveCurrentRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearCurrentCellDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl_flxTotal = New System.Windows.Forms.Panel()
        Me.flx_ETotals = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gpBx_Head_1 = New System.Windows.Forms.GroupBox()
        Me.TXT_REFAC = New System.Windows.Forms.TextBox()
        Me.LBL_REFAC = New System.Windows.Forms.Label()
        Me.TXT_TARIF = New System.Windows.Forms.TextBox()
        Me.PNL_CATLOG = New System.Windows.Forms.Panel()
        Me.TXT_CATLOG = New System.Windows.Forms.TextBox()
        Me.TXT_BARCODE = New System.Windows.Forms.TextBox()
        Me.lblCat_Type = New System.Windows.Forms.Label()
        Me.TXT_QTY = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TXT_PCS = New System.Windows.Forms.TextBox()
        Me.CMB_RATE_LVL = New System.Windows.Forms.ComboBox()
        Me.TXT_ALIAS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_pslipno = New System.Windows.Forms.TextBox()
        Me.lbl_pckslp = New System.Windows.Forms.Label()
        Me.cmb_co = New System.Windows.Forms.ComboBox()
        Me.lbl_co = New System.Windows.Forms.Label()
        Me.cmb_team = New System.Windows.Forms.ComboBox()
        Me.lbl_team = New System.Windows.Forms.Label()
        Me.lnklbl_msg = New System.Windows.Forms.LinkLabel()
        Me.txt_MainAc = New System.Windows.Forms.TextBox()
        Me.lbl_PurcseAc = New System.Windows.Forms.Label()
        Me.txt_VucherNo = New System.Windows.Forms.TextBox()
        Me.txtmsk_Date = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_Date = New System.Windows.Forms.Label()
        Me.txt_Bill = New System.Windows.Forms.TextBox()
        Me.txt_Account = New System.Windows.Forms.TextBox()
        Me.lbl_Voucher = New System.Windows.Forms.Label()
        Me.lbl_BillNo = New System.Windows.Forms.Label()
        Me.lbl_AcName = New System.Windows.Forms.Label()
        Me.btn_Refresh = New System.Windows.Forms.Button()
        Me.pnl_MainProcess = New System.Windows.Forms.Panel()
        Me.lbl_ProText = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider()
        Me.hlpProvdr = New System.Windows.Forms.HelpProvider()
        Me.flx_ItemList = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_Misc_Defalt = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_Misc = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_purbills = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flx_taka_Entry = New C1.Win.C1FlexGrid.C1FlexGrid()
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
        Me.pnl_odr_lst = New System.Windows.Forms.Panel()
        Me.btn_o_ok = New System.Windows.Forms.Button()
        Me.btn_o_close = New System.Windows.Forms.Button()
        Me.pnl_title = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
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
        Me.BTN_BARCOD = New System.Windows.Forms.Button()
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
        Me.PNL_CATLOG.SuspendLayout()
        Me.pnl_MainProcess.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_Misc_Defalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_Misc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_purbills, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_taka_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_ItemList.SuspendLayout()
        Me.gpBx_Entry.SuspendLayout()
        Me.gpBx_AddLess.SuspendLayout()
        Me.gbBx_Misc.SuspendLayout()
        Me.pnl_flxMic.SuspendLayout()
        Me.pnl_odr_lst.SuspendLayout()
        Me.pnl_title.SuspendLayout()
        Me.pnl_acinfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Print
        '
        Me.btn_Print.Location = New System.Drawing.Point(671, 498)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(88, 28)
        Me.btn_Print.TabIndex = 6
        Me.btn_Print.Text = "&Print [Ctrl+P]"
        Me.btn_Print.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(762, 498)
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
        Me.btn_Close.Location = New System.Drawing.Point(871, 498)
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
        Me.flx_AddLess.Font = New System.Drawing.Font("Tahoma", 8.25!)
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
        Me.cntxtAddLessmnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mitm_InsertLast, Me.mitm_Inserthere, Me.ToolStripSeparator1, Me.mitm_Removerow})
        Me.cntxtAddLessmnu.Name = "cntxtMnuSrp"
        Me.cntxtAddLessmnu.Size = New System.Drawing.Size(259, 76)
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
        Me.flx_AlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!)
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
        Me.Panel2.Size = New System.Drawing.Size(711, 178)
        Me.Panel2.TabIndex = 6
        '
        'flx_Entry
        '
        Me.flx_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Entry.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_Entry.ContextMenuStrip = Me.cntxtMnuSrp
        Me.flx_Entry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_Entry.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_Entry, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_Entry.Location = New System.Drawing.Point(0, 0)
        Me.flx_Entry.Name = "flx_Entry"
        Me.flx_Entry.Rows.DefaultSize = 20
        Me.flx_Entry.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ShowScrollTips
        Me.hlpProvdr.SetShowHelp(Me.flx_Entry, True)
        Me.flx_Entry.Size = New System.Drawing.Size(711, 178)
        Me.flx_Entry.StyleInfo = resources.GetString("flx_Entry.StyleInfo")
        Me.flx_Entry.TabIndex = 0
        '
        'cntxtMnuSrp
        '
        Me.cntxtMnuSrp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertRowAtLastToolStripMenuItem, Me.InsertRowAthereToolStripMenuItem, Me.ToolStripMenuItem1, Me.RemoveCurrentRowToolStripMenuItem, Me.ClearCurrentCellDataToolStripMenuItem, Me.ToolStripMenuItem2, Me.CopyRowToolStripMenuItem, Me.PasteRowToolStripMenuItem})
        Me.cntxtMnuSrp.Name = "cntxtMnuSrp"
        Me.cntxtMnuSrp.Size = New System.Drawing.Size(259, 148)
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
        'ClearCurrentCellDataToolStripMenuItem
        '
        Me.ClearCurrentCellDataToolStripMenuItem.Name = "ClearCurrentCellDataToolStripMenuItem"
        Me.ClearCurrentCellDataToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.ClearCurrentCellDataToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.ClearCurrentCellDataToolStripMenuItem.Text = "Clear Current Cell &Data"
        Me.ClearCurrentCellDataToolStripMenuItem.ToolTipText = "Clears current selected Cell Data"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(255, 6)
        '
        'CopyRowToolStripMenuItem
        '
        Me.CopyRowToolStripMenuItem.Name = "CopyRowToolStripMenuItem"
        Me.CopyRowToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.CopyRowToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.CopyRowToolStripMenuItem.Text = "&Copy Row"
        Me.CopyRowToolStripMenuItem.ToolTipText = "Copies selected Row data"
        '
        'PasteRowToolStripMenuItem
        '
        Me.PasteRowToolStripMenuItem.Name = "PasteRowToolStripMenuItem"
        Me.PasteRowToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteRowToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.PasteRowToolStripMenuItem.Text = "&Paste Row"
        Me.PasteRowToolStripMenuItem.ToolTipText = "Pastes a copied Row data"
        '
        'pnl_flxTotal
        '
        Me.pnl_flxTotal.Controls.Add(Me.flx_ETotals)
        Me.pnl_flxTotal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_flxTotal.Location = New System.Drawing.Point(0, 118)
        Me.pnl_flxTotal.Name = "pnl_flxTotal"
        Me.pnl_flxTotal.Size = New System.Drawing.Size(711, 20)
        Me.pnl_flxTotal.TabIndex = 4
        '
        'flx_ETotals
        '
        Me.flx_ETotals.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_ETotals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_ETotals.Enabled = False
        Me.flx_ETotals.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_ETotals.Location = New System.Drawing.Point(0, 0)
        Me.flx_ETotals.Name = "flx_ETotals"
        Me.flx_ETotals.Rows.DefaultSize = 20
        Me.flx_ETotals.Size = New System.Drawing.Size(711, 20)
        Me.flx_ETotals.StyleInfo = resources.GetString("flx_ETotals.StyleInfo")
        Me.flx_ETotals.TabIndex = 1
        Me.flx_ETotals.TabStop = False
        '
        'gpBx_Head_1
        '
        Me.gpBx_Head_1.Controls.Add(Me.TXT_REFAC)
        Me.gpBx_Head_1.Controls.Add(Me.LBL_REFAC)
        Me.gpBx_Head_1.Controls.Add(Me.TXT_TARIF)
        Me.gpBx_Head_1.Controls.Add(Me.PNL_CATLOG)
        Me.gpBx_Head_1.Controls.Add(Me.CMB_RATE_LVL)
        Me.gpBx_Head_1.Controls.Add(Me.TXT_ALIAS)
        Me.gpBx_Head_1.Controls.Add(Me.Label2)
        Me.gpBx_Head_1.Controls.Add(Me.Label27)
        Me.gpBx_Head_1.Controls.Add(Me.txt_pslipno)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_pckslp)
        Me.gpBx_Head_1.Controls.Add(Me.cmb_co)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_co)
        Me.gpBx_Head_1.Controls.Add(Me.cmb_team)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_team)
        Me.gpBx_Head_1.Controls.Add(Me.lnklbl_msg)
        Me.gpBx_Head_1.Controls.Add(Me.txt_MainAc)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_PurcseAc)
        Me.gpBx_Head_1.Controls.Add(Me.txt_VucherNo)
        Me.gpBx_Head_1.Controls.Add(Me.txtmsk_Date)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_Date)
        Me.gpBx_Head_1.Controls.Add(Me.txt_Bill)
        Me.gpBx_Head_1.Controls.Add(Me.txt_Account)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_Voucher)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_BillNo)
        Me.gpBx_Head_1.Controls.Add(Me.lbl_AcName)
        Me.gpBx_Head_1.Location = New System.Drawing.Point(12, 6)
        Me.gpBx_Head_1.Name = "gpBx_Head_1"
        Me.gpBx_Head_1.Size = New System.Drawing.Size(869, 135)
        Me.gpBx_Head_1.TabIndex = 0
        Me.gpBx_Head_1.TabStop = False
        Me.gpBx_Head_1.Text = "Bill Info"
        '
        'TXT_REFAC
        '
        Me.TXT_REFAC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.TXT_REFAC, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.TXT_REFAC, "Press F5 to refresh Account List")
        Me.TXT_REFAC.Location = New System.Drawing.Point(107, 96)
        Me.TXT_REFAC.MaxLength = 40
        Me.TXT_REFAC.Name = "TXT_REFAC"
        Me.hlpProvdr.SetShowHelp(Me.TXT_REFAC, True)
        Me.TXT_REFAC.Size = New System.Drawing.Size(98, 21)
        Me.TXT_REFAC.TabIndex = 11
        '
        'LBL_REFAC
        '
        Me.LBL_REFAC.AutoSize = True
        Me.LBL_REFAC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_REFAC.ForeColor = System.Drawing.Color.Black
        Me.LBL_REFAC.Location = New System.Drawing.Point(8, 99)
        Me.LBL_REFAC.Name = "LBL_REFAC"
        Me.LBL_REFAC.Size = New System.Drawing.Size(61, 13)
        Me.LBL_REFAC.TabIndex = 55
        Me.LBL_REFAC.Text = "Reference:"
        '
        'TXT_TARIF
        '
        Me.TXT_TARIF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_TARIF.Location = New System.Drawing.Point(747, 69)
        Me.TXT_TARIF.MaxLength = 60
        Me.TXT_TARIF.Name = "TXT_TARIF"
        Me.TXT_TARIF.Size = New System.Drawing.Size(94, 21)
        Me.TXT_TARIF.TabIndex = 10
        '
        'PNL_CATLOG
        '
        Me.PNL_CATLOG.Controls.Add(Me.TXT_CATLOG)
        Me.PNL_CATLOG.Controls.Add(Me.TXT_BARCODE)
        Me.PNL_CATLOG.Controls.Add(Me.lblCat_Type)
        Me.PNL_CATLOG.Controls.Add(Me.TXT_QTY)
        Me.PNL_CATLOG.Controls.Add(Me.Label26)
        Me.PNL_CATLOG.Controls.Add(Me.Label24)
        Me.PNL_CATLOG.Controls.Add(Me.TXT_PCS)
        Me.PNL_CATLOG.Location = New System.Drawing.Point(4, 66)
        Me.PNL_CATLOG.Name = "PNL_CATLOG"
        Me.PNL_CATLOG.Size = New System.Drawing.Size(555, 28)
        Me.PNL_CATLOG.TabIndex = 8
        '
        'TXT_CATLOG
        '
        Me.TXT_CATLOG.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.TXT_CATLOG, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.TXT_CATLOG, "Press F5 to refresh Account List")
        Me.TXT_CATLOG.Location = New System.Drawing.Point(177, 3)
        Me.TXT_CATLOG.MaxLength = 40
        Me.TXT_CATLOG.Name = "TXT_CATLOG"
        Me.TXT_CATLOG.ReadOnly = True
        Me.hlpProvdr.SetShowHelp(Me.TXT_CATLOG, True)
        Me.TXT_CATLOG.Size = New System.Drawing.Size(207, 21)
        Me.TXT_CATLOG.TabIndex = 54
        Me.TXT_CATLOG.TabStop = False
        '
        'TXT_BARCODE
        '
        Me.TXT_BARCODE.BackColor = System.Drawing.Color.White
        Me.TXT_BARCODE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BARCODE.ForeColor = System.Drawing.Color.Red
        Me.TXT_BARCODE.Location = New System.Drawing.Point(55, 3)
        Me.TXT_BARCODE.MaxLength = 8
        Me.TXT_BARCODE.Name = "TXT_BARCODE"
        Me.TXT_BARCODE.Size = New System.Drawing.Size(116, 21)
        Me.TXT_BARCODE.TabIndex = 0
        Me.TXT_BARCODE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCat_Type
        '
        Me.lblCat_Type.AutoSize = True
        Me.lblCat_Type.Location = New System.Drawing.Point(2, 6)
        Me.lblCat_Type.Name = "lblCat_Type"
        Me.lblCat_Type.Size = New System.Drawing.Size(50, 13)
        Me.lblCat_Type.TabIndex = 46
        Me.lblCat_Type.Text = "Barcode:"
        Me.lblCat_Type.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TXT_QTY
        '
        Me.TXT_QTY.BackColor = System.Drawing.Color.White
        Me.TXT_QTY.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_QTY.ForeColor = System.Drawing.Color.Red
        Me.TXT_QTY.Location = New System.Drawing.Point(504, 3)
        Me.TXT_QTY.MaxLength = 10
        Me.TXT_QTY.Name = "TXT_QTY"
        Me.TXT_QTY.Size = New System.Drawing.Size(48, 21)
        Me.TXT_QTY.TabIndex = 3
        Me.TXT_QTY.Text = "0.00"
        Me.TXT_QTY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(476, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(29, 13)
        Me.Label26.TabIndex = 52
        Me.Label26.Text = "Qty:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(390, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(41, 13)
        Me.Label24.TabIndex = 50
        Me.Label24.Text = "Pieces:"
        '
        'TXT_PCS
        '
        Me.TXT_PCS.BackColor = System.Drawing.Color.White
        Me.TXT_PCS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PCS.ForeColor = System.Drawing.Color.Red
        Me.TXT_PCS.Location = New System.Drawing.Point(437, 3)
        Me.TXT_PCS.MaxLength = 10
        Me.TXT_PCS.Name = "TXT_PCS"
        Me.TXT_PCS.Size = New System.Drawing.Size(33, 21)
        Me.TXT_PCS.TabIndex = 2
        Me.TXT_PCS.Text = "0"
        Me.TXT_PCS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CMB_RATE_LVL
        '
        Me.CMB_RATE_LVL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RATE_LVL.FormattingEnabled = True
        Me.CMB_RATE_LVL.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.CMB_RATE_LVL.Location = New System.Drawing.Point(626, 69)
        Me.CMB_RATE_LVL.MaxLength = 20
        Me.CMB_RATE_LVL.Name = "CMB_RATE_LVL"
        Me.CMB_RATE_LVL.Size = New System.Drawing.Size(52, 21)
        Me.CMB_RATE_LVL.TabIndex = 9
        '
        'TXT_ALIAS
        '
        Me.TXT_ALIAS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.TXT_ALIAS, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.TXT_ALIAS, "Press F5 to refresh Account List")
        Me.TXT_ALIAS.Location = New System.Drawing.Point(211, 42)
        Me.TXT_ALIAS.MaxLength = 40
        Me.TXT_ALIAS.Name = "TXT_ALIAS"
        Me.TXT_ALIAS.ReadOnly = True
        Me.hlpProvdr.SetShowHelp(Me.TXT_ALIAS, True)
        Me.TXT_ALIAS.Size = New System.Drawing.Size(98, 21)
        Me.TXT_ALIAS.TabIndex = 18
        Me.TXT_ALIAS.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(684, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Tariff No.:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(565, 72)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(62, 13)
        Me.Label27.TabIndex = 54
        Me.Label27.Text = "Rate Level:"
        '
        'txt_pslipno
        '
        Me.txt_pslipno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_pslipno.Location = New System.Drawing.Point(381, 45)
        Me.txt_pslipno.MaxLength = 10
        Me.txt_pslipno.Name = "txt_pslipno"
        Me.txt_pslipno.Size = New System.Drawing.Size(94, 21)
        Me.txt_pslipno.TabIndex = 5
        '
        'lbl_pckslp
        '
        Me.lbl_pckslp.AutoSize = True
        Me.lbl_pckslp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pckslp.ForeColor = System.Drawing.Color.Black
        Me.lbl_pckslp.Location = New System.Drawing.Point(352, 48)
        Me.lbl_pckslp.Name = "lbl_pckslp"
        Me.lbl_pckslp.Size = New System.Drawing.Size(60, 13)
        Me.lbl_pckslp.TabIndex = 17
        Me.lbl_pckslp.Text = "P. Slip No.:"
        '
        'cmb_co
        '
        Me.cmb_co.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_co.FormattingEnabled = True
        Me.cmb_co.Items.AddRange(New Object() {"TEAM 1", "TEAM 2", "TEAM 3", "TEAM 4", "TEAM 5"})
        Me.cmb_co.Location = New System.Drawing.Point(717, 42)
        Me.cmb_co.Name = "cmb_co"
        Me.cmb_co.Size = New System.Drawing.Size(109, 21)
        Me.cmb_co.TabIndex = 7
        '
        'lbl_co
        '
        Me.lbl_co.AutoSize = True
        Me.lbl_co.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_co.ForeColor = System.Drawing.Color.Black
        Me.lbl_co.Location = New System.Drawing.Point(666, 45)
        Me.lbl_co.Name = "lbl_co"
        Me.lbl_co.Size = New System.Drawing.Size(31, 13)
        Me.lbl_co.TabIndex = 15
        Me.lbl_co.Text = "Firm:"
        '
        'cmb_team
        '
        Me.cmb_team.FormattingEnabled = True
        Me.cmb_team.Location = New System.Drawing.Point(576, 44)
        Me.cmb_team.MaxLength = 20
        Me.cmb_team.Name = "cmb_team"
        Me.cmb_team.Size = New System.Drawing.Size(86, 21)
        Me.cmb_team.TabIndex = 6
        '
        'lbl_team
        '
        Me.lbl_team.AutoSize = True
        Me.lbl_team.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_team.ForeColor = System.Drawing.Color.Black
        Me.lbl_team.Location = New System.Drawing.Point(539, 46)
        Me.lbl_team.Name = "lbl_team"
        Me.lbl_team.Size = New System.Drawing.Size(52, 13)
        Me.lbl_team.TabIndex = 13
        Me.lbl_team.Text = "LOT NO.:"
        '
        'lnklbl_msg
        '
        Me.lnklbl_msg.AutoSize = True
        Me.lnklbl_msg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklbl_msg.Location = New System.Drawing.Point(351, 46)
        Me.lnklbl_msg.Name = "lnklbl_msg"
        Me.lnklbl_msg.Size = New System.Drawing.Size(132, 13)
        Me.lnklbl_msg.TabIndex = 5
        Me.lnklbl_msg.TabStop = True
        Me.lnklbl_msg.Text = "Press F10 to Show List"
        '
        'txt_MainAc
        '
        Me.txt_MainAc.BackColor = System.Drawing.Color.White
        Me.txt_MainAc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpString(Me.txt_MainAc, "")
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
        Me.lbl_PurcseAc.Size = New System.Drawing.Size(73, 13)
        Me.lbl_PurcseAc.TabIndex = 10
        Me.lbl_PurcseAc.Text = "Sale Account:"
        '
        'txt_VucherNo
        '
        Me.txt_VucherNo.BackColor = System.Drawing.Color.White
        Me.txt_VucherNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VucherNo.ForeColor = System.Drawing.Color.Red
        Me.txt_VucherNo.Location = New System.Drawing.Point(427, 20)
        Me.txt_VucherNo.MaxLength = 8
        Me.txt_VucherNo.Name = "txt_VucherNo"
        Me.txt_VucherNo.Size = New System.Drawing.Size(94, 21)
        Me.txt_VucherNo.TabIndex = 2
        Me.txt_VucherNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtmsk_Date
        '
        Me.txtmsk_Date.BeepOnError = True
        Me.hlpProvdr.SetHelpNavigator(Me.txtmsk_Date, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txtmsk_Date, "Press Ctrl+Enter to View Calendar")
        Me.ErrProvdr.SetIconPadding(Me.txtmsk_Date, 4)
        Me.txtmsk_Date.Location = New System.Drawing.Point(717, 10)
        Me.txtmsk_Date.Mask = "00/00/0000"
        Me.txtmsk_Date.Name = "txtmsk_Date"
        Me.txtmsk_Date.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.hlpProvdr.SetShowHelp(Me.txtmsk_Date, True)
        Me.txtmsk_Date.Size = New System.Drawing.Size(109, 21)
        Me.txtmsk_Date.TabIndex = 4
        Me.txtmsk_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_Date.ValidatingType = GetType(Date)
        '
        'lbl_Date
        '
        Me.lbl_Date.AutoSize = True
        Me.lbl_Date.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Date.ForeColor = System.Drawing.Color.Black
        Me.lbl_Date.Location = New System.Drawing.Point(677, 13)
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Date.TabIndex = 8
        Me.lbl_Date.Text = "Date:"
        '
        'txt_Bill
        '
        Me.txt_Bill.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Bill.Location = New System.Drawing.Point(568, 15)
        Me.txt_Bill.MaxLength = 10
        Me.txt_Bill.Name = "txt_Bill"
        Me.txt_Bill.Size = New System.Drawing.Size(94, 21)
        Me.txt_Bill.TabIndex = 3
        '
        'txt_Account
        '
        Me.txt_Account.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.hlpProvdr.SetHelpNavigator(Me.txt_Account, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.txt_Account, "Press F5 to refresh Account List")
        Me.txt_Account.Location = New System.Drawing.Point(107, 43)
        Me.txt_Account.MaxLength = 40
        Me.txt_Account.Name = "txt_Account"
        Me.hlpProvdr.SetShowHelp(Me.txt_Account, True)
        Me.txt_Account.Size = New System.Drawing.Size(98, 21)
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
        'lbl_BillNo
        '
        Me.lbl_BillNo.AutoSize = True
        Me.lbl_BillNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_BillNo.ForeColor = System.Drawing.Color.Black
        Me.lbl_BillNo.Location = New System.Drawing.Point(539, 18)
        Me.lbl_BillNo.Name = "lbl_BillNo"
        Me.lbl_BillNo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_BillNo.TabIndex = 4
        Me.lbl_BillNo.Text = "Challan:"
        '
        'lbl_AcName
        '
        Me.lbl_AcName.AutoSize = True
        Me.lbl_AcName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AcName.ForeColor = System.Drawing.Color.Black
        Me.lbl_AcName.Location = New System.Drawing.Point(8, 46)
        Me.lbl_AcName.Name = "lbl_AcName"
        Me.lbl_AcName.Size = New System.Drawing.Size(79, 13)
        Me.lbl_AcName.TabIndex = 0
        Me.lbl_AcName.Text = "Party Account:"
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Location = New System.Drawing.Point(580, 498)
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
        Me.pnl_MainProcess.Location = New System.Drawing.Point(4, 473)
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
        Me.flx_ItemList.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_ItemList, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.flx_ItemList, "Press F3 to go Filter Row. Press Enter in Filter Row to Filter Data with Filter S" & _
        "tring. Press Enter in a Data Row to select that Account. Press Esc to cancel.")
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
        Me.flx_Misc_Defalt.Font = New System.Drawing.Font("Tahoma", 8.25!)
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
        Me.flx_Misc.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_Misc, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_Misc.Location = New System.Drawing.Point(0, 0)
        Me.flx_Misc.Name = "flx_Misc"
        Me.flx_Misc.Rows.DefaultSize = 20
        Me.hlpProvdr.SetShowHelp(Me.flx_Misc, True)
        Me.flx_Misc.Size = New System.Drawing.Size(200, 100)
        Me.flx_Misc.StyleInfo = resources.GetString("flx_Misc.StyleInfo")
        Me.flx_Misc.TabIndex = 0
        '
        'flx_purbills
        '
        Me.flx_purbills.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_purbills.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_purbills.ContextMenuStrip = Me.cntxtMnuSrp
        Me.flx_purbills.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_purbills, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_purbills.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_purbills.Location = New System.Drawing.Point(2, 24)
        Me.flx_purbills.Name = "flx_purbills"
        Me.flx_purbills.Rows.DefaultSize = 20
        Me.flx_purbills.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ShowScrollTips
        Me.hlpProvdr.SetShowHelp(Me.flx_purbills, True)
        Me.flx_purbills.Size = New System.Drawing.Size(607, 140)
        Me.flx_purbills.StyleInfo = resources.GetString("flx_purbills.StyleInfo")
        Me.flx_purbills.TabIndex = 0
        '
        'flx_taka_Entry
        '
        Me.flx_taka_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_taka_Entry.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx_taka_Entry.ContextMenuStrip = Me.cntxtMnuSrp
        Me.flx_taka_Entry.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_taka_Entry, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_taka_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_taka_Entry.Location = New System.Drawing.Point(2, 165)
        Me.flx_taka_Entry.Name = "flx_taka_Entry"
        Me.flx_taka_Entry.Rows.DefaultSize = 20
        Me.flx_taka_Entry.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ShowScrollTips
        Me.hlpProvdr.SetShowHelp(Me.flx_taka_Entry, True)
        Me.flx_taka_Entry.Size = New System.Drawing.Size(607, 175)
        Me.flx_taka_Entry.StyleInfo = resources.GetString("flx_taka_Entry.StyleInfo")
        Me.flx_taka_Entry.TabIndex = 1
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
        Me.txt_GrdEditor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_GrdEditor.Location = New System.Drawing.Point(655, 471)
        Me.txt_GrdEditor.Name = "txt_GrdEditor"
        Me.txt_GrdEditor.Size = New System.Drawing.Size(100, 21)
        Me.txt_GrdEditor.TabIndex = 43
        Me.txt_GrdEditor.Visible = False
        '
        'btn_Previous
        '
        Me.btn_Previous.Location = New System.Drawing.Point(327, 498)
        Me.btn_Previous.Name = "btn_Previous"
        Me.btn_Previous.Size = New System.Drawing.Size(121, 28)
        Me.btn_Previous.TabIndex = 9
        Me.btn_Previous.Text = "&Previous [Ctrl+PgDn]"
        Me.btn_Previous.UseVisualStyleBackColor = True
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(454, 498)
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
        Me.gpBx_Entry.Location = New System.Drawing.Point(12, 129)
        Me.gpBx_Entry.Name = "gpBx_Entry"
        Me.gpBx_Entry.Size = New System.Drawing.Size(711, 138)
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
        Me.lbl_NetAmount.Location = New System.Drawing.Point(76, 390)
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
        Me.txt_delivery.Location = New System.Drawing.Point(90, 430)
        Me.txt_delivery.Name = "txt_delivery"
        Me.txt_delivery.Size = New System.Drawing.Size(100, 21)
        Me.txt_delivery.TabIndex = 53
        Me.txt_delivery.Visible = False
        '
        'pnl_odr_lst
        '
        Me.pnl_odr_lst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_odr_lst.Controls.Add(Me.flx_taka_Entry)
        Me.pnl_odr_lst.Controls.Add(Me.flx_purbills)
        Me.pnl_odr_lst.Controls.Add(Me.btn_o_ok)
        Me.pnl_odr_lst.Controls.Add(Me.btn_o_close)
        Me.pnl_odr_lst.Controls.Add(Me.pnl_title)
        Me.pnl_odr_lst.Location = New System.Drawing.Point(472, 122)
        Me.pnl_odr_lst.Name = "pnl_odr_lst"
        Me.pnl_odr_lst.Size = New System.Drawing.Size(613, 374)
        Me.pnl_odr_lst.TabIndex = 54
        Me.pnl_odr_lst.TabStop = True
        '
        'btn_o_ok
        '
        Me.btn_o_ok.Location = New System.Drawing.Point(452, 345)
        Me.btn_o_ok.Name = "btn_o_ok"
        Me.btn_o_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_o_ok.TabIndex = 2
        Me.btn_o_ok.Text = "&OK"
        Me.btn_o_ok.UseVisualStyleBackColor = True
        '
        'btn_o_close
        '
        Me.btn_o_close.Location = New System.Drawing.Point(533, 345)
        Me.btn_o_close.Name = "btn_o_close"
        Me.btn_o_close.Size = New System.Drawing.Size(75, 23)
        Me.btn_o_close.TabIndex = 3
        Me.btn_o_close.Text = "C&ancel"
        Me.btn_o_close.UseVisualStyleBackColor = True
        '
        'pnl_title
        '
        Me.pnl_title.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnl_title.Controls.Add(Me.Label1)
        Me.pnl_title.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_title.Location = New System.Drawing.Point(0, 0)
        Me.pnl_title.Name = "pnl_title"
        Me.pnl_title.Size = New System.Drawing.Size(611, 23)
        Me.pnl_title.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Orders"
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
        Me.pnl_acinfo.Location = New System.Drawing.Point(303, 185)
        Me.pnl_acinfo.Name = "pnl_acinfo"
        Me.pnl_acinfo.Size = New System.Drawing.Size(391, 167)
        Me.pnl_acinfo.TabIndex = 62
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
        'BTN_BARCOD
        '
        Me.BTN_BARCOD.Location = New System.Drawing.Point(200, 498)
        Me.BTN_BARCOD.Name = "BTN_BARCOD"
        Me.BTN_BARCOD.Size = New System.Drawing.Size(121, 28)
        Me.BTN_BARCOD.TabIndex = 63
        Me.BTN_BARCOD.TabStop = False
        Me.BTN_BARCOD.Text = "Barcode [Ctrl+B]"
        Me.BTN_BARCOD.UseVisualStyleBackColor = True
        '
        'saleordercatlog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(997, 536)
        Me.Controls.Add(Me.BTN_BARCOD)
        Me.Controls.Add(Me.pnl_acinfo)
        Me.Controls.Add(Me.txt_delivery)
        Me.Controls.Add(Me.pnl_flxMic)
        Me.Controls.Add(Me.gbBx_Misc)
        Me.Controls.Add(Me.gpBx_AddLess)
        Me.Controls.Add(Me.gpBx_Entry)
        Me.Controls.Add(Me.lbl_NetAmount)
        Me.Controls.Add(Me.txt_GrdEditor)
        Me.Controls.Add(Me.btn_Next)
        Me.Controls.Add(Me.pnl_odr_lst)
        Me.Controls.Add(Me.MCalendar)
        Me.Controls.Add(Me.pnl_ItemList)
        Me.Controls.Add(Me.pnl_MainProcess)
        Me.Controls.Add(Me.btn_Refresh)
        Me.Controls.Add(Me.btn_Print)
        Me.Controls.Add(Me.btn_Previous)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.gpBx_Head_1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "saleordercatlog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SalechallanIxvezoBasicFrm"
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
        Me.PNL_CATLOG.ResumeLayout(False)
        Me.PNL_CATLOG.PerformLayout()
        Me.pnl_MainProcess.ResumeLayout(False)
        Me.pnl_MainProcess.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_ItemList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_Misc_Defalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_Misc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_purbills, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_taka_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_ItemList.ResumeLayout(False)
        Me.gpBx_Entry.ResumeLayout(False)
        Me.gpBx_AddLess.ResumeLayout(False)
        Me.gbBx_Misc.ResumeLayout(False)
        Me.pnl_flxMic.ResumeLayout(False)
        Me.pnl_odr_lst.ResumeLayout(False)
        Me.pnl_title.ResumeLayout(False)
        Me.pnl_title.PerformLayout()
        Me.pnl_acinfo.ResumeLayout(False)
        Me.pnl_acinfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
