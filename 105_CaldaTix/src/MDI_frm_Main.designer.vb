<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer.
    'The menu bar is laid out from MenuLayout below, one entry per item: "parent|item|caption|tag|shortcut".
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.munMain = New System.Windows.Forms.MenuStrip()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.cmnu_rightclck = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StasStrip = New System.Windows.Forms.StatusStrip()
        Me.servername = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsLbl_RAM = New System.Windows.Forms.ToolStripStatusLabel()
        Me.AGTMR = New System.Windows.Forms.Timer(Me.components)
        Me.mdimngr = New Infragistics.Win.UltraWinTabbedMdi.UltraTabbedMdiManager(Me.components)
        Me.munMain.SuspendLayout()
        Me.cmnu_rightclck.SuspendLayout()
        Me.StasStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'munMain
        '
        Me.munMain.Location = New System.Drawing.Point(0, 0)
        Me.munMain.Name = "munMain"
        Me.munMain.Size = New System.Drawing.Size(1016, 24)
        Me.munMain.TabIndex = 0
        Me.munMain.Text = "MenuStrip"
        Me.munMain.ContextMenuStrip = Me.cmnu_rightclck
        AddMenuItems(MenuLayout)
        '
        'cmnu_rightclck
        '
        Me.cmnu_rightclck.Name = "cmnu_rightclck"
        Me.cmnu_rightclck.Size = New System.Drawing.Size(153, 26)
        '
        'StasStrip
        '
        Me.StasStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.servername, Me.stsLbl_RAM})
        Me.StasStrip.Location = New System.Drawing.Point(0, 712)
        Me.StasStrip.Name = "StasStrip"
        Me.StasStrip.Size = New System.Drawing.Size(1016, 22)
        Me.StasStrip.TabIndex = 1
        '
        'servername
        '
        Me.servername.Name = "servername"
        Me.servername.Size = New System.Drawing.Size(900, 17)
        Me.servername.Spring = True
        Me.servername.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stsLbl_RAM
        '
        Me.stsLbl_RAM.Name = "stsLbl_RAM"
        Me.stsLbl_RAM.Size = New System.Drawing.Size(100, 17)
        '
        'AGTMR
        '
        Me.AGTMR.Interval = 500
        '
        'mdimngr
        '
        Me.mdimngr.MdiParent = Me
        '
        'MDI_frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.StasStrip)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.munMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.munMain
        Me.Name = "MDI_frm_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = My.Application.Info.Title
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.munMain.ResumeLayout(False)
        Me.munMain.PerformLayout()
        Me.cmnu_rightclck.ResumeLayout(False)
        Me.StasStrip.ResumeLayout(False)
        Me.StasStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Creates each item of the layout through its WithEvents property, so that the Handles
    ''' clauses join it, and adds it under its parent: munMain and cmnu_rightclck take their items
    ''' directly, any other parent is a menu item taking them as drop-down items. The Tag is the
    ''' report group or report category that the run-time menu builders read.
    ''' </summary>
    Private Sub AddMenuItems(ByVal layout() As String)
        Dim flags As System.Reflection.BindingFlags = System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic
        For Each entry As String In layout
            Dim f() As String = entry.Split("|"c)
            Dim prop As System.Reflection.PropertyInfo = Me.GetType().GetProperty(f(1), flags)
            Dim item As System.Windows.Forms.ToolStripItem = CType(System.Activator.CreateInstance(prop.PropertyType), System.Windows.Forms.ToolStripItem)
            item.Name = f(1)
            If f.Length > 2 Then item.Text = f(2)
            If f.Length > 3 AndAlso f(3).Length > 0 Then item.Tag = f(3)
            If f.Length > 4 AndAlso f(4).Length > 0 Then CType(item, System.Windows.Forms.ToolStripMenuItem).ShortcutKeys = CType(New System.Windows.Forms.KeysConverter().ConvertFromInvariantString(f(4)), System.Windows.Forms.Keys)
            prop.SetValue(Me, item, Nothing)
            Dim parent As Object = Me.GetType().GetProperty(f(0), flags).GetValue(Me, Nothing)
            If TypeOf parent Is System.Windows.Forms.ToolStripMenuItem Then
                CType(parent, System.Windows.Forms.ToolStripMenuItem).DropDownItems.Add(item)
            Else
                CType(parent, System.Windows.Forms.ToolStrip).Items.Add(item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The menu bar in menu order: parent|item|caption|tag|shortcut.
    ''' </summary>
    Private Shared ReadOnly MenuLayout() As String = { _
        "munMain|mnuMaster|&Masters", _
        "mnuMaster|Master_Co|&Company", _
        "Master_Co|m_CoNew|&New/Open Company", _
        "Master_Co|ToolStripMenuItem12", _
        "Master_Co|m_CoGp|Company &Group", _
        "Master_Co|CloseCompanyToolStripMenuItem|C&lose Company", _
        "mnuMaster|ToolStripSeparator5", _
        "mnuMaster|Master_Menu|Create &Menus", _
        "mnuMaster|AccountMasterToolStripMenuItem", _
        "mnuMaster|Master_Acont|&Accounts", _
        "Master_Acont|Ac_AddAc|&Account", _
        "Master_Acont|AccountMasterOptionalItemsToolStripMenuItem|Optional Data", _
        "Master_Acont|ttsmBrowse|&Browse", _
        "Master_Acont|ToolStripSeparator1", _
        "Master_Acont|Ac_OpeningBal|&Opening Balance", _
        "Master_Acont|OpeningBalanceDetailToolStripMenuItem|Opening Balance Detail", _
        "Master_Acont|TDSLimitToolStripMenuItem|TDS Limit", _
        "Master_Acont|ToolStripMenuItem86", _
        "Master_Acont|TSMI_PURCMST|Purchaser", _
        "Master_Acont|TSMI_SET_PURCHR|Set Purchaser", _
        "Master_Acont|TSMI_PURDTLS|Change Purchaser", _
        "Master_Acont|ToolStripMenuItem90", _
        "Master_Acont|AccountMasterListToolStripMenuItem|Print Master", _
        "mnuMaster|Master_Group|Account &Group", _
        "Master_Group|GroupsToolStripMenuItem|&Group", _
        "Master_Group|ToolStripMenuItem11", _
        "Master_Group|GroupSchedulerToolStripMenuItem|Group &Scheduler", _
        "mnuMaster|TSMI_MST_ITEM|&Products", _
        "TSMI_MST_ITEM|NewToolStripMenuItem|&New", _
        "TSMI_MST_ITEM|DetailMasterToolStripMenuItem|Detail Master", _
        "TSMI_MST_ITEM|ttsmBroseItemData|&Browse", _
        "TSMI_MST_ITEM|ToolStripMenuItem75", _
        "TSMI_MST_ITEM|ttsm_ratelvls|Rate Level", _
        "TSMI_MST_ITEM|ToolStripMenuItem62", _
        "TSMI_MST_ITEM|ttsm_iSubGrps|Sub Groups", _
        "TSMI_MST_ITEM|ToolStripMenuItem78", _
        "TSMI_MST_ITEM|SetItemGroupsToolStripMenuItem|Change Groups", _
        "TSMI_MST_ITEM|ToolStripMenuItem100", _
        "TSMI_MST_ITEM|ttmi_item_ingredient|Ingredients", _
        "TSMI_MST_ITEM|ToolStripMenuItem34", _
        "TSMI_MST_ITEM|OpeningEntryToolStripMenuItem|Opening Balance", _
        "TSMI_MST_ITEM|DetailedStockEntryToolStripMenuItem|Detail Stock Entry", _
        "TSMI_MST_ITEM|ToolStripMenuItem99", _
        "TSMI_MST_ITEM|PRINT_ITM_MST|Print Master|-100001", _
        "mnuMaster|Master_TaxAddLess|Add/&Less Items", _
        "Master_TaxAddLess|AlDesc_TtpItm|&New", _
        "Master_TaxAddLess|DetailMasterToolStripMenuItem1|Detail", _
        "Master_TaxAddLess|ToolStripMenuItem13", _
        "Master_TaxAddLess|PrioritySettingToolStripMenuItem|Priority Setting", _
        "mnuMaster|TSMI_MST_DESIGN|&Design", _
        "TSMI_MST_DESIGN|DesignToolStripMenuItem|&New", _
        "TSMI_MST_DESIGN|ToolStripMenuItem97", _
        "TSMI_MST_DESIGN|PRINT_MST|Print Master/Stock|-100000", _
        "mnuMaster|ChequeDetailsToolStripMenuItem|&Bank", _
        "ChequeDetailsToolStripMenuItem|BankToolStripMenuItem1|&New", _
        "ChequeDetailsToolStripMenuItem|ChequeBookToolStripMenuItem|Cheque Book", _
        "ChequeDetailsToolStripMenuItem|ToolStripMenuItem77", _
        "ChequeDetailsToolStripMenuItem|OpeningToolStripMenuItem|Opening Reconciliation", _
        "ChequeDetailsToolStripMenuItem|ReconciliationToolStripMenuItem|Reconciliation", _
        "mnuMaster|OtherMasterToolStripMenuItem|&Others", _
        "OtherMasterToolStripMenuItem|TSMI_HSNMST|HSN/SAC", _
        "OtherMasterToolStripMenuItem|Master_Transporter|Transporter", _
        "OtherMasterToolStripMenuItem|HasteToolStripMenuItem|Haste", _
        "OtherMasterToolStripMenuItem|SalesManToolStripMenuItem|Sales Man", _
        "OtherMasterToolStripMenuItem|ColoursToolStripMenuItem|Colours", _
        "OtherMasterToolStripMenuItem|GodownToolStripMenuItem|Godown", _
        "OtherMasterToolStripMenuItem|AreaToolStripMenuItem1|Area", _
        "OtherMasterToolStripMenuItem|DyeingMasterToolStripMenuItem|Dyeing Master", _
        "OtherMasterToolStripMenuItem|PartyRateSlabsToolStripMenuItem|Party Rate Slabs", _
        "mnuMaster|ProductionLoomsToolStripMenuItem|Production Looms", _
        "ProductionLoomsToolStripMenuItem|BeamMasterToolStripMenuItem|Beam Master", _
        "ProductionLoomsToolStripMenuItem|ProductionEntryToolStripMenuItem|Production Entry", _
        "mnuMaster|PriceListerToolStripMenuItem|Price Lister", _
        "PriceListerToolStripMenuItem|PriceListerToolStripMenuItem1|Price Lister", _
        "PriceListerToolStripMenuItem|PrintPriceListToolStripMenuItem|Print Price List", _
        "mnuMaster|ttsm_sizeMaster|Sizes", _
        "mnuMaster|PartyGroupToolStripMenuItem|Party Group", _
        "mnuMaster|ttsmCatalogue|Catalogues", _
        "mnuMaster|ToolStripSeparator14", _
        "mnuMaster|DesignerToolStripMenuItem|Designer", _
        "mnuMaster|ToolStripMenuItem21|Bill Designer", _
        "mnuMaster|ToolStripMenuItem22", _
        "mnuMaster|Master_Exit|E&xit", _
        "munMain|TTSM_SCHOOL|&School", _
        "TTSM_SCHOOL|STDMST_TSMI|Student Master", _
        "TTSM_SCHOOL|TSMI_STUNT_PROMO|Student Promotion", _
        "TTSM_SCHOOL|TSMI_IMP_FEES|Import Pending Fees", _
        "TTSM_SCHOOL|ToolStripMenuItem19", _
        "TTSM_SCHOOL|TSMI_SCH_FEES_PEDNG|Fees List|265791", _
        "munMain|mnu_Agency|A&gency", _
        "mnu_Agency|TSMI_PURORDER|Purchase Orders", _
        "TSMI_PURORDER|TSMI_PURCORDER|Purchase Orders", _
        "TSMI_PURORDER|ToolStripMenuItem24", _
        "TSMI_PURORDER|TSMI_PORDER_REPO|Reports|-70010", _
        "mnu_Agency|PurchaseAGToolt|&Purchase", _
        "PurchaseAGToolt|ShortEntryToolStripMenuItem|Short Entry", _
        "PurchaseAGToolt|DetailEntryToolStripMenuItem|Detail Entry", _
        "mnu_Agency|ToolStripMenuItem2", _
        "mnu_Agency|TSMI_RTNGOODS|Return Goods", _
        "TSMI_RTNGOODS|PurchaseReturnToolStripMenuItem|Purchase Return", _
        "TSMI_RTNGOODS|RGDispatchToolStripMenuItem|RG Dispatch", _
        "TSMI_RTNGOODS|ToolStripMenuItem95", _
        "TSMI_RTNGOODS|TSMI_WXTRA_AG_RGDPENDING|RG Report|-1", _
        "TSMI_RTNGOODS|TSMI_WXTRA_AG_RGPAIDPENDING|RG/Dispatch Paid Report|-2", _
        "mnu_Agency|MultipleTermsToolStripMenuItem|Multiple Terms", _
        "mnu_Agency|TSMI_AG_PYMENT|Pa&yment", _
        "mnu_Agency|ToolStripMenuItem93|DD/RG Issue", _
        "ToolStripMenuItem93|DDOrRGIssueToolStripMenuItem|DD/RG Issue", _
        "ToolStripMenuItem93|IssueReportToolStripMenuItem|DD/RG Issue Report", _
        "mnu_Agency|DDReturnToolStripMenuItem|DD/LR Return", _
        "mnu_Agency|ToolStripMenuItem79", _
        "mnu_Agency|TTMI_REC_COMM|Receive Commission", _
        "mnu_Agency|TTSM_CHNGE_COMRATE|Change Commission Rate", _
        "mnu_Agency|TTSM_COMM_DERRORS|Check Commission Data Errors", _
        "mnu_Agency|CheckChallanWithAgencyPaymentToolStripMenuItem|Check Challan with Agency Payment", _
        "mnu_Agency|ToolStripMenuItem108", _
        "mnu_Agency|TSMI_WXTRA_AG_LEDGR|Ledger of Accounts|-1000", _
        "mnu_Agency|ToolStripSeparator7", _
        "mnu_Agency|TSMI_WXTRA_AG_REGISTER|Register of Accounts|-1007", _
        "mnu_Agency|TSMI_WXTRA_AG_CHKLIST|Check List of Accounts|-1009", _
        "mnu_Agency|ttsm_trailbal|Trial Balance", _
        "mnu_Agency|AgencyLedgerToolStripMenuItem|Agency Ledger", _
        "mnu_Agency|AgencyRegisterOfAccountToolStripMenuItem|Agency Register of Account|4013", _
        "mnu_Agency|ToolStripMenuItem1|Agency Pending List|4040", _
        "mnu_Agency|ToolStripMenuItem67", _
        "mnu_Agency|LRRegisterToolStripMenuItem|Post Register", _
        "mnu_Agency|ToolStripSeparator19", _
        "mnu_Agency|TSMI_WXTRA_AG_PSTREG|Post Register Report|-1006", _
        "mnu_Agency|TSMI_WXTRA_AG_DISPREPO|Dispatch Report|-1003", _
        "mnu_Agency|TSMI_WXTRA_AG_PAYLIST|Payment List|-1001", _
        "mnu_Agency|TSMI_WXTRA_AG_COMMLIST|Commission List|-1002", _
        "mnu_Agency|TSMI_WXTRA_AG_PENDING|Outstanding List|-1010", _
        "mnu_Agency|TSMI_WXTRA_AG_DDR|DD/LR Return Report|-1004", _
        "mnu_Agency|TSMI_WXTRA_AG_DEALING|Dealing Report|-1008", _
        "mnu_Agency|TSMI_WXTRA_AG_FINAL|Total Transactions|-1005", _
        "mnu_Agency|ToolStripMenuItem91", _
        "mnu_Agency|ttsm_pendingbills|Import Pending Vouchers", _
        "mnu_Agency|ttsm_ag_config|Configuration", _
        "munMain|mnu_Trans|&Transactions", _
        "mnu_Trans|Purchase_Trns|&Purchases", _
        "mnu_Trans|Sales_Trns|&Sales", _
        "mnu_Trans|ToolStripMenuItem7", _
        "mnu_Trans|Receipt_Trans|&Receipts", _
        "mnu_Trans|Payment_Trans|Pa&yments", _
        "mnu_Trans|ToolStripMenuItem8", _
        "mnu_Trans|Journal_trans|&Journal", _
        "mnu_Trans|MultipleAccountJournalToolStripMenuItem|Multiple Account Journal||Alt+F6", _
        "mnu_Trans|ToolStripMenuItem9", _
        "mnu_Trans|PurchaseReturn_trans|Purchase Re&turns", _
        "mnu_Trans|SalesReturn_trans|Sales Ret&urns", _
        "mnu_Trans|ToolStripMenuItem10", _
        "mnu_Trans|DebitNote_trans|&Debit Note", _
        "mnu_Trans|CreditNote_Trans|&Credit Note", _
        "mnu_Trans|ToolStripMenuItem25", _
        "mnu_Trans|PurchaseOrderTS|Purchase &Order", _
        "mnu_Trans|SaleOrderTS|Sale O&rder", _
        "mnu_Trans|pckslipmnu|Pac&king Slip", _
        "mnu_Trans|ToolStripMenuItem83", _
        "mnu_Trans|ChequeReturnToolStripMenuItem|Cheque Return", _
        "mnu_Trans|LREntryToolStripMenuItem|LR Entry", _
        "mnu_Trans|TSMI_PAY_BROK|Brokerage Entry", _
        "mnu_Trans|TSMI_TDS_CHALLAN|TDS Challan", _
        "mnu_Trans|PAY_TRANSFER|Payment Transfer", _
        "mnu_Trans|AutoClosingToolStripMenuItem|Auto Closing", _
        "mnu_Trans|ToolStripMenuItem64", _
        "mnu_Trans|AllTransactionEntriesToolStripMenuItem|All Transaction Entries", _
        "munMain|mnu_Inventory|&Inventories", _
        "mnu_Inventory|tsm_inv_Purchase|&Purchase", _
        "mnu_Inventory|tsm_inv_Sales|Sale &Challan", _
        "mnu_Inventory|ToolStripMenuItem15", _
        "mnu_Inventory|inv_mill_out_TS|Mill O&utward", _
        "mnu_Inventory|inv_mill_in_TS|Mill I&nward", _
        "mnu_Inventory|tsm_inv_cutingcrd|Cutting Challan", _
        "mnu_Inventory|inv_handwork_out_TS|&Handwork Outward", _
        "mnu_Inventory|inv_handwork_in_TS|Handwork In&ward", _
        "mnu_Inventory|ToolStripMenuItem16", _
        "mnu_Inventory|tsm_inv_Outward|&Outward", _
        "mnu_Inventory|tsm_inv_Inward|&Inward", _
        "mnu_Inventory|ToolStripMenuItem17", _
        "mnu_Inventory|tsm_inv_Production|P&roduction", _
        "mnu_Inventory|tsm_inv_Consumption|Co&nsumption", _
        "mnu_Inventory|ProductionYarnToolStripMenuItem|Yarn Production", _
        "mnu_Inventory|ttsm_carton|Yarn Carton Entry", _
        "mnu_Inventory|TSMI_WXTRA_PRODREPORT|Production Report|-2222", _
        "mnu_Inventory|ToolStripMenuItem56", _
        "mnu_Inventory|ttsm_emb_out|Embroidery Outward", _
        "mnu_Inventory|ttsm_emb_in|Embroidery Inward", _
        "mnu_Inventory|ttsm_emb_plst|Embroidery Pending List", _
        "mnu_Inventory|ToolStripSeparator6", _
        "mnu_Inventory|tsm_inv_Transfer|&Transfer", _
        "mnu_Inventory|StockTransferToolStripMenuItem|Product Stock Transfer", _
        "mnu_Inventory|ProductStockWithJobberDetailToolStripMenuItem|Product Stock with Jobber Details", _
        "mnu_Inventory|LOTNumberEntryTSM|Mill LOT Number Entry", _
        "mnu_Inventory|MillInwardScannerToolStripMenuItem|Mill Inward Scanner", _
        "MillInwardScannerToolStripMenuItem|MillInwardScanerToolStripMenuItem|Mill Inward Scanner", _
        "mnu_Inventory|RemoveOldMillOutwardToolStripMenuItem|Remove Old Mill Outward", _
        "mnu_Inventory|TSMI_DESG_INWARD|Design Inward", _
        "munMain|InventoryReportMenu|Inventory &Reports", _
        "InventoryReportMenu|GreyReportsToolStripMenuItem|Grey Reports|4015", _
        "InventoryReportMenu|ttmsGreyReports|Grey Reports (Windows)", _
        "InventoryReportMenu|ToolStripMenuItem85", _
        "InventoryReportMenu|MillOutwardReportsToolStripMenuItem|Mill Outward Reports|4016", _
        "InventoryReportMenu|MillInwardReportsToolStripMenuItem|Mill Inward Reports|4017", _
        "InventoryReportMenu|MillTakawiseDetailsToolStripMenuItem|Mill Taka-wise Details|4020", _
        "InventoryReportMenu|MillOutstandingToolStripMenuItem|Mill Pending List", _
        "InventoryReportMenu|MillReportToolStripMenuItem|Mill Report", _
        "InventoryReportMenu|ToolStripMenuItem103", _
        "InventoryReportMenu|FinishStockToolStripMenuItem|Finish Stock|4028", _
        "InventoryReportMenu|GreyStockToolStripMenuItem|Grey Stock|4029", _
        "InventoryReportMenu|JobworkPendingToolStripMenuItem|Jobwork Pending|4033", _
        "InventoryReportMenu|ToolStripMenuItem107", _
        "InventoryReportMenu|InwardOutwardRegisterToolStripMenuItem|Inward Outward Register", _
        "InventoryReportMenu|ToolStripSeparator16", _
        "InventoryReportMenu|OrdersChallansToolStripMenuItem|Orders/Challans", _
        "OrdersChallansToolStripMenuItem|PackingSlipReportsToolStripMenuItem|Packing Slip Reports", _
        "OrdersChallansToolStripMenuItem|ChallanReportsToolStripMenuItem|Challan Reports", _
        "OrdersChallansToolStripMenuItem|ChallanOtherReportsToolStripMenuItem|Challan Other Reports", _
        "munMain|TSMI_GST|&GST", _
        "TSMI_GST|TSMI_GSTDASHBRD|GSTR-3B", _
        "TSMI_GST|ToolStripMenuItem81", _
        "TSMI_GST|MatchGSTR2ToolStripMenuItem|GSTR-2A", _
        "TSMI_GST|GSTR2BToolStripMenuItem|GSTR-2B", _
        "TSMI_GST|ToolStripMenuItem110", _
        "TSMI_GST|TSMI_GSTR1_v17|GSTR-1 [v1.7]", _
        "TSMI_GST|ToolStripMenuItem115", _
        "TSMI_GST|TMI_GSTR2|GSTR-2", _
        "TSMI_GST|TMI_ITC04|ITC-04", _
        "TSMI_GST|TSMI_GSTR9|GSTR-9 [Utility v1.1]", _
        "TSMI_GST|TSMI_STATMENT_1A|Statement 1A [v1.3]", _
        "TSMI_GST|ToolStripMenuItem111", _
        "TSMI_GST|TSMI_EW_OFFLINE|e-Way Bill [Offline]", _
        "TSMI_GST|TSMI_EW_ONLINE|e-Way Bill [Online]", _
        "TSMI_GST|TSMI_EINVOICE|e-Invoicing", _
        "TSMI_EINVOICE|OfflineToolStripMenuItem|Offline [e-Invoice Utility]", _
        "TSMI_EINVOICE|ToolStripMenuItem116", _
        "TSMI_EINVOICE|OnlineToolStripMenuItem|Online Invoice", _
        "TSMI_GST|ToolStripMenuItem113", _
        "TSMI_GST|TSMI_GSTREG|GST Register|-987654", _
        "TSMI_GST|TSMI_GST_STCODE|State Codes", _
        "munMain|ttsm_winrepo|&Reports", _
        "ttsm_winrepo|TSMI_WXTRA_LEDGR_WITH_TRANS|Ledger with Transactions|-3", _
        "ttsm_winrepo|ToolStripMenuItem87", _
        "ttsm_winrepo|TSMI_WXTRA_REGISTER|Register of Accounts|-1", _
        "ttsm_winrepo|TSMI_WXTRA_INV_REG|Invoice Register|-18", _
        "ttsm_winrepo|TSMI_WXTRA_TDSREG|TDS/TCS Register|-4", _
        "ttsm_winrepo|TSMI_WXTRA_PAY_REG|Payment Register|-2", _
        "ttsm_winrepo|TSMI_WXTRA_PAY_DETAILS|Payment with Invoice Details|-7", _
        "ttsm_winrepo|TSMI_BROK_REPORT|Brokerage Report", _
        "ttsm_winrepo|TSMI_WXTRA_TKAREG|Taka Register|-5", _
        "ttsm_winrepo|ToolStripMenuItem72", _
        "ttsm_winrepo|TSMI_WXTRA_OUTSTNDG|Party Pending List|-6", _
        "ttsm_winrepo|TSMI_WXTRA_HANDWRK_PENDING|Handwork Pending List|-30", _
        "ttsm_winrepo|TSMI_WXTRA_INW_OUT_PENDING|Outward-Inward Pending List|-50", _
        "ttsm_winrepo|TSMI_WXTRA_PURCH_ORDER_STK|Purchase Order Stock|-9898", _
        "ttsm_winrepo|TSMI_WXTRA_SALES_ORDER_STK|Sales Order/Packing Slip Stock|-9899", _
        "ttsm_winrepo|ToolStripMenuItem73", _
        "ttsm_winrepo|TSMI_WXTRA_PRO_LEDGR|Product Ledger|-14", _
        "ttsm_winrepo|ToolStripMenuItem88", _
        "ttsm_winrepo|TSMI_WXTRA_PRO_REG_BILS|Product Register|-15", _
        "ttsm_winrepo|TSMI_WXTRA_STK_PROD|Product Stock|-17", _
        "ttsm_winrepo|TSMI_WXTRA_STK_DETL_PROD|Product Detailed Stock|-12", _
        "ttsm_winrepo|TSMI_WXTRA_STK_PARTYITM|Barcode-wise Party Product Stock|-34", _
        "ttsm_winrepo|TSMI_WXTRA_STK_DESG_MENU|Design-wise Menu Stock|-19", _
        "ttsm_winrepo|TSMI_WXTRA_STK_DESG_STK|Design/LOT Stock|-13", _
        "ttsm_winrepo|TSMI_WXTRA_CARTON|Carton Report|-24", _
        "ttsm_winrepo|TSMI_WXTRA_CHALN_REPO|Challan Report|-60", _
        "ttsm_winrepo|ToolStripMenuItem74", _
        "ttsm_winrepo|TSMI_WXTRA_AC_ANL_MNU_HEAD|Transaction Analysis|-20", _
        "ttsm_winrepo|TSMI_WXTRA_DAYBOOK|Day Book|-21", _
        "ttsm_winrepo|TSMI_WXTRA_TODYSBAL|Today's Balance|-23", _
        "ttsm_winrepo|ToolStripMenuItem80", _
        "ttsm_winrepo|TSMI_WXTRA_COPPCS|Compare Purchase Pieces with Sale", _
        "ttsm_winrepo|TSMI_WXTRA_ENVLP_PRNT|Envelop Printing", _
        "ttsm_winrepo|TSMI_WXTRA_V2V_PRNT|Voucher to Voucher Print", _
        "ttsm_winrepo|ttsm_Envelope|Envelope", _
        "ttsm_winrepo|TSMI_INT_CAL|Interest Calculation", _
        "ttsm_winrepo|VATFORMS|VAT Forms", _
        "VATFORMS|TSMI_WXTRA_FM201|Form 201|-6601", _
        "VATFORMS|OldFormsToolStripMenuItem|Old Forms", _
        "VATFORMS|ttsm_vat_sum|VAT Summary", _
        "munMain|MasterReports|&Final Reports", _
        "MasterReports|RepLedger|Account &Ledger|4002", _
        "MasterReports|ttsm_finalac|Final Accounts", _
        "MasterReports|ToolStripMenuItem58|Finalize Accounts", _
        "MasterReports|FinalLedgerToolStripMenuItem|Final Ledger", _
        "MasterReports|ConfirmationLedgerToolStripMenuItem|Confirmation Ledger", _
        "MasterReports|BillHistoryVToolStripMenuItem|Bill History View", _
        "MasterReports|ToolStripMenuItem30", _
        "MasterReports|TrialBalanceToolStripMenuItem|&Trial Balance", _
        "MasterReports|BalanceSheetToolStripMenuItem|&Balance Sheet", _
        "TrialBalanceToolStripMenuItem|TrialBalanceToolStripMenuItem1|Trial Balance", _
        "TrialBalanceToolStripMenuItem|ttm_trailfixed|Trial Balance (Fixed)", _
        "TrialBalanceToolStripMenuItem|ttsm_itmtrialbal|Item Trial Balance", _
        "MasterReports|ttsm_checklist|Check List", _
        "MasterReports|ttsm_payregiser|Payment Register", _
        "MasterReports|ttsm_itmreg|Item Register", _
        "MasterReports|tsmi_itmledger|Item Ledger", _
        "MasterReports|ToolStripMenuItem68", _
        "MasterReports|ttsm_RG23D|RG23D", _
        "MasterReports|ToolStripMenuItem42", _
        "MasterReports|ttm_intrep|Interest Report", _
        "MasterReports|tsmi_intrep2Side|Interest 2-Side", _
        "MasterReports|ToolStripMenuItem69", _
        "MasterReports|TSMI_WXTRA_ACN_YRWISE|Year-wise Account Analysis", _
        "MasterReports|ToolStripMenuItem76|Product Analysis", _
        "MasterReports|ToolStripSeparator4", _
        "MasterReports|StockCusumptionReportToolStripMenuItem|Stock Consumption Report", _
        "MasterReports|TSMI_WXTRA_STKREP_AC|Stock Report from Accounts (Windows)", _
        "MasterReports|TSMI_WXTRA_RTL_PRFIREP|Profit Report for Retailers", _
        "MasterReports|ToolStripMenuItem28", _
        "MasterReports|ToolStripMenuItem45|Ageing Report from Accounts (DOS)", _
        "ToolStripMenuItem45|DefaultToolStripMenuItem|Default", _
        "ToolStripMenuItem45|FixedDaysToolStripMenuItem|Fixed Days", _
        "ToolStripMenuItem45|ToolStripMenuItem112", _
        "ToolStripMenuItem45|DaysToolStripMenuItem|Fixed 120 Days", _
        "ToolStripMenuItem45|CompanyFixedDaysToolStripMenuItem|Company Fixed Days", _
        "ToolStripMenuItem45|tsmFromAccountsFile30Days|30 Days", _
        "ToolStripMenuItem45|tsmFromAccountsFile15Days|15 Days", _
        "MasterReports|StockFromAccountsToolStripMenuItem|Stock Report from Accounts (DOS)", _
        "MasterReports|AccountAnylasisToolStripMenuItem|Account Analysis (DOS)", _
        "AccountAnylasisToolStripMenuItem|ttm_mthlyalysis|Monthly Analysis", _
        "MasterReports|ttsm_monlysales|Monthly Sales (DOS)", _
        "MasterReports|ToolStripMenuItem57", _
        "MasterReports|ttsm_vv_print|Voucher to Voucher Print (DOS)", _
        "MasterReports|ToolStripMenuItem70", _
        "MasterReports|PendingListToolStripMenuItem|Pending List|4004", _
        "MasterReports|ToolStripMenuItem29|Day Book|4003", _
        "MasterReports|ToolStripMenuItem31|Daily Payment|4022", _
        "MasterReports|ToolStripMenuItem33|Bill Transactions|4024", _
        "MasterReports|ToolStripMenuItem35|Statement of Accounts|4025", _
        "MasterReports|ToolStripMenuItem36|VAT Register|4011", _
        "MasterReports|ToolStripMenuItem43", _
        "MasterReports|ToolStripMenuItem89|Processing Ageing Analysis|4030", _
        "MasterReports|TDSRegisterToolStripMenuItem|TDS Register|4026", _
        "MasterReports|CashReportToolStripMenuItem|Cash Report|4031", _
        "MasterReports|ClosingReportsToolStripMenuItem|Closing Reports", _
        "MasterReports|ttsm_ac_chklst|Account Check List", _
        "MasterReports|ttsmCrtonrep|Carton Report", _
        "MasterReports|ttm_stok_rep|Stock Report", _
        "MasterReports|FinalReportsToolStripMenuItem|Lists", _
        "FinalReportsToolStripMenuItem|AccountMasterToolStripMenuItem2|Account Master", _
        "FinalReportsToolStripMenuItem|ToolStripMenuItem26", _
        "FinalReportsToolStripMenuItem|ItemListToolStripMenuItem|Item List", _
        "FinalReportsToolStripMenuItem|AddLessMasterListToolStripMenuItem|Add/Less Master List", _
        "FinalReportsToolStripMenuItem|ToolStripMenuItem44", _
        "FinalReportsToolStripMenuItem|HasteListerToolStripMenuItem|Haste List", _
        "FinalReportsToolStripMenuItem|ToolStripMenuItem27", _
        "FinalReportsToolStripMenuItem|TransporterListToolStripMenuItem|Transporter List", _
        "FinalReportsToolStripMenuItem|ToolStripMenuItem46", _
        "FinalReportsToolStripMenuItem|ScheduleGroupToolStripMenuItem|Schedule Group", _
        "FinalReportsToolStripMenuItem|ItemQualityDetailsToolStripMenuItem|Item Quality Details", _
        "MasterReports|AccountMasterToolStripMenuItem1|Account Master|4021", _
        "munMain|ttmi_data|&Data", _
        "ttmi_data|ttmi_backup|&Backup", _
        "ttmi_data|ttmi_restore|&Restore", _
        "ttmi_data|ttmi_newyear|Create &New Year", _
        "ttmi_data|ttsm_Detach|Detach", _
        "ttmi_data|ToolStripMenuItem54", _
        "ttmi_data|CheckDataErrorsToolStripMenuItem|Check Data Errors", _
        "CheckDataErrorsToolStripMenuItem|ttsm_acdifference|Account Differences", _
        "CheckDataErrorsToolStripMenuItem|ttms_missingpost|Missing Posting", _
        "CheckDataErrorsToolStripMenuItem|DataErrorCheckingToolStripMenuItem|GST Data Errors", _
        "ttmi_data|MissingVouchersToolStripMenuItem|Missing Vouchers", _
        "ttmi_data|ttm_sync_sep", _
        "ttmi_data|ttm_sync|Export Schema", _
        "ttmi_data|ttm_upd_schema|Update Schema", _
        "ttmi_data|ttsm_sqlsrc|SQL Editor", _
        "ttmi_data|ttm_dmanager|Data Manager", _
        "ttmi_data|ttm_data_sep", _
        "ttmi_data|ttm_impdos|Import DOS Version Data", _
        "ttm_impdos|MastersToolStripMenuItem|Masters", _
        "ttm_impdos|ttm_updmst|Update Masters", _
        "ttm_impdos|ToolStripMenuItem52", _
        "ttm_impdos|OpeningBalanceToolStripMenuItem|Opening Balance", _
        "ttm_impdos|ToolStripMenuItem3", _
        "ttm_impdos|PendingBillsToolStripMenuItem|Pending List", _
        "ttm_impdos|ToolStripMenuItem18", _
        "ttm_impdos|TransferDOSDataToolStripMenuItem|Transfer DOS Data", _
        "TransferDOSDataToolStripMenuItem|TransferDOSDataToolStripMenuItem1|Transfer Entries", _
        "ttmi_data|ttm_impwin|Import from Previous Year", _
        "ttm_impwin|ttmi_win_acbal|Opening Balance", _
        "ttm_impwin|ToolStripMenuItem53", _
        "ttm_impwin|ttmi_win_pending|Pending List", _
        "ttm_impwin|ImportPendingDetailToolStripMenuItem|Handwork Pending", _
        "ttm_impwin|ProductStockToolStripMenuItem|Product Stock", _
        "ttmi_data|ToolStripMenuItem92", _
        "ttmi_data|ImportAccountMasterFromExcelToolStripMenuItem|Import Masters from Excel", _
        "ttmi_data|ToolStripMenuItem101", _
        "ttmi_data|ImportFromExcelSheetToolStripMenuItem|Import from Excel Sheet", _
        "ttmi_data|ImportOpBalanceXL|Import Opening Balance", _
        "ttmi_data|ImportSalesInvoicesFromMicrosoftExcelToolStripMenuItem|Import Sales Invoices from Microsoft Excel", _
        "ImportSalesInvoicesFromMicrosoftExcelToolStripMenuItem|TSMI_XL_SALESINV|Import Sale Invoices from Excel", _
        "ImportSalesInvoicesFromMicrosoftExcelToolStripMenuItem|ImportReceiptFromMicrosoftExcelToolStripMenuItem|Import Receipt from Excel", _
        "ImportSalesInvoicesFromMicrosoftExcelToolStripMenuItem|ImportSalesReturnFromMicrosoftExcelToolStripMenuItem|Import Sales Return from Excel", _
        "ImportSalesInvoicesFromMicrosoftExcelToolStripMenuItem|ToolStripMenuItem20", _
        "ImportSalesInvoicesFromMicrosoftExcelToolStripMenuItem|ImportPurchaseTransactionFromExcelToolStripMenuItem|Import Purchase Transaction from Excel", _
        "ttmi_data|ExportPendingListTransferDataOnlyToolStripMenuItem|Export Pending List Transfer Data Only", _
        "ttmi_data|TallyAccountDataWithToolStripMenuItem|Tally Account Data With", _
        "ttmi_data|ToolStripMenuItem32", _
        "ttmi_data|TSMIBARCD_AUTO|Barcode Stock", _
        "ttmi_data|TSMIBARCD_MANUL|Barcode Stock Manual", _
        "ttmi_data|BarcodeStockObnoraToolStripMenuItem|Barcode Stock Obnora", _
        "ttmi_data|ToolStripMenuItem37", _
        "ttmi_data|ResetCityMasterToolStripMenuItem|Rebuild City Master", _
        "ttmi_data|DeleteToolStripMenuItem|Remove Transactions", _
        "ttmi_data|RemoveUnusedMastersToolStripMenuItem|Remove Unused Masters", _
        "ttmi_data|RemoveSaleChallanToolStripMenuItem|Manage Sales Challan", _
        "ttmi_data|TSMI_ManageDocs|Manage Docs", _
        "ttmi_data|RearrangeCompanyDataToolStripMenuItem|Rearrange Company Data", _
        "ttmi_data|InwardOutwardToolStripMenuItem|Inward Outward", _
        "ttmi_data|UpdateAddLessToBillToolStripMenuItem|Update Add/Less to Bill", _
        "ttmi_data|UpdateHSNCodeToolStripMenuItem|Update HSN Code", _
        "ttmi_data|UpdateLedgerWithBillToolStripMenuItem|Update Ledger with Bill", _
        "ttmi_data|ttm_upd_bbro_cd|Update Bill Broker Code", _
        "ttmi_data|ChangeBillBrokerToolStripMenuItem|Change Bill Broker", _
        "ttmi_data|ComparePendingListAndPartyBalanceToolStripMenuItem|Compare Pending List with Ledger Balance", _
        "ttmi_data|MergeAccountToolStripMenuItem|Merge", _
        "MergeAccountToolStripMenuItem|AccountToolStripMenuItem|Account", _
        "MergeAccountToolStripMenuItem|CityToolStripMenuItem|City", _
        "MergeAccountToolStripMenuItem|StateToolStripMenuItem|State", _
        "MergeAccountToolStripMenuItem|ttsm_mrgqual|Quality", _
        "ttmi_data|ToolStripMenuItem50", _
        "ttmi_data|ttsm_reminder|Reminder", _
        "ttmi_data|SchedulerToolStripMenuItem|Scheduler", _
        "munMain|mnu_Tools|T&ools", _
        "mnu_Tools|stmi_userm|User Management", _
        "mnu_Tools|SetMasterPasswordToolStripMenuItem|Set Master Password", _
        "mnu_Tools|mitm_Verifier|&Verifier", _
        "mnu_Tools|ToolStripMenuItem40", _
        "mnu_Tools|MessagingToolStripMenuItem|Messaging", _
        "MessagingToolStripMenuItem|ttsm_smsdta|SMS Invoice Details", _
        "MessagingToolStripMenuItem|SMSBillDueDetailsToolStripMenuItem|SMS Invoice Due Details", _
        "MessagingToolStripMenuItem|SMSBillDetailsAgencyToolStripMenuItem|SMS for Agencies", _
        "MessagingToolStripMenuItem|ToolStripMenuItem106", _
        "MessagingToolStripMenuItem|GroupSMSToolStripMenuItem|Group SMS", _
        "MessagingToolStripMenuItem|SendSMSToolStripMenuItem|Send SMS", _
        "mnu_Tools|TSMI_EMAIL_EXPORT|E-Mail/Export Invoices", _
        "mnu_Tools|ExportBillsToolStripMenuItem|Export Bills", _
        "mnu_Tools|mnuchgbst|Change Invoice Status", _
        "mnu_Tools|ToolStripMenuItem38", _
        "mnu_Tools|WriteOffChallanStockToolStripMenuItem|Write-Off Challan/Stock", _
        "mnu_Tools|ToolStripMenuItem41", _
        "mnu_Tools|Tools_RelaseServices|&Maintenance", _
        "mnu_Tools|ttm_calc|&Calculator", _
        "mnu_Tools|mitm_PadDesigner|Entry Pad Designer", _
        "mnu_Tools|ttsmGenBarcode|Generate Barcode", _
        "mnu_Tools|ToolStripMenuItem4", _
        "mnu_Tools|PrintLabelsToolStripMenuItem|Print Labels", _
        "mnu_Tools|ToolStripMenuItem98", _
        "mnu_Tools|TTSM_RATE_SYMBOL|Rate Symbols", _
        "mnu_Tools|ToolStripSeparator3", _
        "mnu_Tools|tsm_cheqpnt|Cheque Print", _
        "mnu_Tools|ToolStripMenuItem61", _
        "mnu_Tools|ttsm_multijornl|Multiple Journal", _
        "mnu_Tools|ttsm_ojournal|Online Journal", _
        "mnu_Tools|ToolStripMenuItem47", _
        "mnu_Tools|NotepadToolStripMenuItem|Note Pad", _
        "mnu_Tools|NotepadReportToolStripMenuItem|Note Pad Report", _
        "mnu_Tools|ToolStripMenuItem48", _
        "mnu_Tools|ExportMenuToolStripMenuItem|Export Menu", _
        "mnu_Tools|ImportMenuToolStripMenuItem|Import Menu", _
        "mnu_Tools|ClientCustomizationsToolStripMenuItem|Client Customizations", _
        "ClientCustomizationsToolStripMenuItem|ManageOrderFromXLSheetsToolStripMenuItem|Manage Order from XL Sheets", _
        "mnu_Tools|ConfigurationsToolStripMenuItem|Retail Configuration", _
        "mnu_Tools|PrefrenceToolStripMenuItem|Preference", _
        "PrefrenceToolStripMenuItem|NewToolStripMenuItem2|New", _
        "PrefrenceToolStripMenuItem|ToolStripMenuItem49", _
        "PrefrenceToolStripMenuItem|ExportSettingsToolStripMenuItem|Export Settings", _
        "PrefrenceToolStripMenuItem|ImportSettingsToolStripMenuItem|Import Settings", _
        "PrefrenceToolStripMenuItem|ExportAndImportSettingsToolStripMenuItem|Export and Import Settings", _
        "mnu_Tools|OptionsToolStripMenuItem|&Options", _
        "munMain|mstmaudt|&Audit", _
        "mstmaudt|tsm_admintls|Admin Tools", _
        "mstmaudt|AFormToolStripMenuItem|A Form", _
        "mstmaudt|TSMI_USERLOG|User Log", _
        "munMain|PayrollToolStripMenuItem|&Payroll", _
        "munMain|mnuWindoList|&Window", _
        "mnuWindoList|mnuWind_Closeall|Close &All", _
        "mnuWindoList|ToolStripSeparator13", _
        "mnuWindoList|MiscToolStripMenuItem|Misc", _
        "mnuWindoList|InventoriesToolStripMenuItem|Inventories", _
        "munMain|main_HlpSuport|&Help", _
        "main_HlpSuport|HlpSupport|Help and &Support", _
        "main_HlpSuport|ToolStripSeparator2", _
        "main_HlpSuport|HlpSup_Register|&Register Product", _
        "main_HlpSuport|ActivateProductToolStripMenuItem|Activate Product", _
        "main_HlpSuport|TSMI_CKUPD|Check for Updates", _
        "main_HlpSuport|ChangesToolStripMenuItem|Release Notes", _
        "main_HlpSuport|ToolStripMenuItem6", _
        "main_HlpSuport|TSMI_AMMYY|Ammyy", _
        "main_HlpSuport|TSMI_ANYDESK|Connect AnyDesk", _
        "main_HlpSuport|ToolStripMenuItem104", _
        "main_HlpSuport|AboutSoftware|&About", _
        "cmnu_rightclck|tsp_Property|&Property", _
        "cmnu_rightclck|mitm_cls_all|Close &All", _
        "cmnu_rightclck|mstr_Exit2|E&xit", _
        "tsMain|tsb_exit|Exit", _
        "tsMain|tsb_items|Items", _
        "tsMain|tsb_designs|Designs", _
        "tsMain|tsb_addless|Add/Less", _
        "tsMain|tsb_transporter|Transporter", _
        "tsMain|tsb_menus|Menus", _
        "tsMain|tsb_ept|Entry Pad", _
        "tsMain|tsb_billdsgnr|Bill Designer", _
        "tsMain|tsb_repdesg|Report Designer", _
        "tsMain|tsb_psetng|Print Setting", _
        "tsMain|tsb_closeall|Close All" _
    }

#Region "Local Variables"

    Friend WithEvents StasStrip As System.Windows.Forms.StatusStrip

    Friend WithEvents servername As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsLbl_RAM As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuMaster As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Master_Co As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Master_Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountMasterToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Master_Acont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Ac_AddAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Ac_OpeningBal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MST_ITEM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Master_TaxAddLess As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Master_Group As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Master_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Trans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Purchase_Trns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sales_Trns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Receipt_Trans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Payment_Trans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Journal_trans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PurchaseReturn_trans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalesReturn_trans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DebitNote_trans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreditNote_Trans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Inventory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MasterReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepLedger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrialBalanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Tools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tools_RelaseServices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindoList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWind_Closeall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents main_HlpSuport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HlpSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HlpSup_Register As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutSoftware As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents munMain As System.Windows.Forms.MenuStrip
    Friend WithEvents m_CoGp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_CoNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlDesc_TtpItm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrioritySettingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChequeDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyGroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PendingListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClosingReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesignerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Agency As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseAGToolt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_inv_Purchase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_inv_Sales As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents inv_mill_in_TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents inv_handwork_out_TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_inv_Inward As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_inv_Outward As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_inv_Production As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_inv_Consumption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_inv_Transfer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mitm_PadDesigner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AG_LEDGR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnu_rightclck As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsp_Property As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BalanceSheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFromAccountsFile30Days As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFromAccountsFile15Days As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateLedgerWithBillToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitm_Verifier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_GST_STCODE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_BROK_REPORT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitm_cls_all As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mstr_Exit2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_exit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_items As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_designs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_addless As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_transporter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_menus As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_ept As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_billdsgnr As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_repdesg As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_psetng As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_closeall As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MST_DESIGN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PurchaseOrderTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleOrderTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents inv_mill_out_TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents inv_handwork_in_TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InventoryReportMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GreyReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MillOutwardReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MillInwardReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrefrenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LOTNumberEntryTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MillTakawiseDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountMasterToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TDSRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MillInwardScannerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MillInwardScanerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GreyStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JobworkPendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountAnylasisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pckslipmnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem35 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_AG_PYMENT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mstmaudt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuchgbst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MergeAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BillHistoryVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mdimngr As Infragistics.Win.UltraWinTabbedMdi.UltraTabbedMdiManager
    Friend WithEvents tsm_admintls As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents stmi_userm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupSchedulerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttm_calc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttm_trailfixed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttm_stok_rep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttm_intrep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttm_mthlyalysis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ItemListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgencyLedgerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgencyRegisterOfAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem36 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OrdersChallansToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PackingSlipReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChallanReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockFromAccountsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScheduleGroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountMasterToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddLessMasterListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HasteListerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpeningEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChallanOtherReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveOldMillOutwardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransporterListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CashReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem49 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportAndImportSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportBillsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TDSLimitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttmi_data As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttm_impdos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MastersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpeningBalanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PendingBillsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PriceListerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PriceListerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPriceListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataErrorCheckingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttm_data_sep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttmi_item_ingredient As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InwardOutwardRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttm_impwin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttmi_win_acbal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttmi_win_pending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttm_sync_sep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttm_sync As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttm_dmanager As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttm_upd_schema As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttm_updmst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem52 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttm_upd_bbro_cd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttmi_backup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem54 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_monlysales As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem57 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_vv_print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_inv_cutingcrd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem56 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_emb_out As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_emb_in As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_emb_plst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_vat_sum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem59 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem60 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_RG23D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_cheqpnt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem61 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttmi_restore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_ratelvls As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem62 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_Detach As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem63 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MessagingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComparePendingListAndPartyBalanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_smsdta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_reminder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TTSM_SCHOOL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem65 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmi_intrep2Side As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem66 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ItemQualityDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_itmledger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem68 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_sqlsrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_itmtrialbal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_finalac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_ac_chklst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AG_CHKLIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_trailbal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_checklist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_payregiser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_itmreg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_ojournal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_multijornl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem69 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_Envelope As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_carton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem70 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsmCrtonrep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_winrepo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem72 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_pendingbills As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AG_DISPREPO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem73 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_WXTRA_OUTSTNDG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem74 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsmBrowse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem75 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsmBroseItemData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InventoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_PURCH_ORDER_STK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_acdifference As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttms_missingpost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_iSubGrps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem78 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_mrgqual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_RTL_PRFIREP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsmGenBarcode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsmCatalogue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AG_PENDING As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_STK_PROD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChequeBookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpeningToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReconciliationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VATFORMS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_REGISTER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiscToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountMasterListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MillOutstandingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem77 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DetailedStockEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinalReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrialBalanceToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_TDSREG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_PRO_REG_BILS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttmsGreyReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem85 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_WXTRA_STK_DETL_PROD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AC_ANL_MNU_HEAD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_LEDGR_WITH_TRANS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem87 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_WXTRA_PRO_LEDGR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem88 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttsm_ag_config As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivateProductToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmationLedgerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinalLedgerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_PAY_REG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_ENVLP_PRNT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_TKAREG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_WXTRA_V2V_PRNT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem89 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetMasterPasswordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AG_PAYLIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_COPPCS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_INV_REG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TTSM_RATE_SYMBOL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AG_COMMLIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_INW_OUT_PENDING As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RearrangeCompanyDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InwardOutwardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_CHALN_REPO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WriteOffChallanStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DDReturnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem67 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_WXTRA_AG_DDR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem91 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NotepadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultipleTermsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AG_FINAL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockTransferToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_DAYBOOK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LRRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_WXTRA_AG_PSTREG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_TODYSBAL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem93 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TTSM_CHNGE_COMRATE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AG_REGISTER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AG_DEALING As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PAY_TRANSFER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Master_Transporter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalesManToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColoursToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GodownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_sizeMaster As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AreaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BankToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyRateSlabsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_CARTON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DyeingMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_RTNGOODS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_STK_DESG_STK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RGDispatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseReturnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem95 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_WXTRA_AG_RGDPENDING As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_AG_RGPAIDPENDING As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_PAY_DETAILS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductionYarnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_STK_DESG_MENU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintLabelsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem98 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChangeBillBrokerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem99 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetItemGroupsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem100 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportAccountMasterFromExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem101 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DDOrRGIssueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IssueReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MissingVouchersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotepadReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChequeReturnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_PRODREPORT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoClosingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem64 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckDataErrorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_FM201 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem104 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OldFormsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllTransactionEntriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SMSBillDetailsAgencyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem106 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SMSBillDueDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupSMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountMasterOptionalItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_STKREP_AC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportPurchaseTransactionFromExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem94 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TallyAccountDataWithToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesignToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PRINT_MST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DaysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_STK_PARTYITM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_SALES_ORDER_STK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem97 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PRINT_ITM_MST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem103 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MillReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AGTMR As System.Windows.Forms.Timer
    Friend WithEvents TTMI_REC_COMM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem79 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MultipleAccountJournalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_HANDWRK_PENDING As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailMasterToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpeningBalanceDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductStockWithJobberDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem107 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportPendingListTransferDataOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchedulerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TTSM_COMM_DERRORS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem108 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_PURORDER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckChallanWithAgencyPaymentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProductStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetCityMasterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem50 As ToolStripSeparator
    Friend WithEvents ImportPendingDetailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents STDMST_TSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_SCH_FEES_PEDNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveUnusedMastersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PURCORDER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_PORDER_REPO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveSaleChallanToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMI_CKUPD As ToolStripMenuItem
    Friend WithEvents TSMI_GST As ToolStripMenuItem
    Friend WithEvents TSMI_GSTREG As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem110 As ToolStripSeparator
    Friend WithEvents TSMI_HSNMST As ToolStripMenuItem
    Friend WithEvents TSMI_EMAIL_EXPORT As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem111 As ToolStripSeparator
    Friend WithEvents TMI_GSTR2 As ToolStripMenuItem
    Friend WithEvents TMI_ITC04 As ToolStripMenuItem
    Friend WithEvents TSMI_AMMYY As ToolStripMenuItem
    Friend WithEvents TSMI_ANYDESK As ToolStripMenuItem
    Friend WithEvents TSMI_STUNT_PROMO As ToolStripMenuItem
    Friend WithEvents TSMI_IMP_FEES As ToolStripMenuItem
    Friend WithEvents TSMI_EW_OFFLINE As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem58 As ToolStripMenuItem
    Friend WithEvents TSMI_WXTRA_ACN_YRWISE As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem76 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem71 As ToolStripSeparator
    Friend WithEvents TSMI_PAY_BROK As ToolStripMenuItem
    Friend WithEvents TSMI_GSTDASHBRD As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem81 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem82 As ToolStripSeparator
    Friend WithEvents MatchGSTR2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChangesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem83 As ToolStripSeparator
    Friend WithEvents LREntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem86 As ToolStripSeparator
    Friend WithEvents TSMI_PURDTLS As ToolStripMenuItem
    Friend WithEvents TSMI_PURCMST As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem90 As ToolStripSeparator
    Friend WithEvents FixedDaysToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem112 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem109 As ToolStripSeparator
    Friend WithEvents UpdateAddLessToBillToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMI_EW_ONLINE As ToolStripMenuItem
    Friend WithEvents TSMI_GSTR9 As ToolStripMenuItem
    Friend WithEvents UpdateHSNCodeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMI_SET_PURCHR As ToolStripMenuItem
    Friend WithEvents SendSMSToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMI_XL_SALESINV As ToolStripMenuItem
    Friend WithEvents TSMI_STATMENT_1A As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem113 As ToolStripSeparator
    Friend WithEvents TSMI_DESG_INWARD As ToolStripMenuItem
    Friend WithEvents TSMI_GSTR1_v17 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem115 As ToolStripSeparator
    Friend WithEvents ClientCustomizationsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ManageOrderFromXLSheetsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GSTR2BToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMI_EINVOICE As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem116 As ToolStripSeparator
    Friend WithEvents OfflineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem117 As ToolStripSeparator
    Friend WithEvents OnlineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportFromExcelSheetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As ToolStripSeparator
    Friend WithEvents ImportReceiptFromMicrosoftExcelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportSalesInvoicesFromMicrosoftExcelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem92 As ToolStripSeparator
    Friend WithEvents TransferDOSDataToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TransferDOSDataToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ProductionLoomsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BeamMasterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProductionEntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMIBARCD_AUTO As ToolStripMenuItem
    Friend WithEvents ImportSalesReturnFromMicrosoftExcelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As ToolStripSeparator
    Friend WithEvents CompanyFixedDaysToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StockCusumptionReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMI_TDS_CHALLAN As ToolStripMenuItem
    Friend WithEvents ShortEntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DetailEntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMI_INT_CAL As ToolStripMenuItem
    Friend WithEvents TSMIBARCD_MANUL As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As ToolStripSeparator
    Friend WithEvents TSMI_ManageDocs As ToolStripMenuItem
    Friend WithEvents ImportOpBalanceXL As ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem37 As ToolStripSeparator
    Friend WithEvents TSMI_USERLOG As ToolStripMenuItem
    Friend WithEvents PayrollToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem39 As ToolStripSeparator
    Friend WithEvents BarcodeStockObnoraToolStripMenuItem As ToolStripMenuItem
    Private EP_TEMPLATE_ID As Integer

    Private BlockPageDownMovements As Boolean
    Private BlockPageUpMovements As Boolean
    Private INVENTORY_PURCHASE_CLICK As Boolean
    Private _CONFIG As GARRETRA.Core.ConfigReader
    Private AG_LOCK_COUNT As Integer
#End Region

End Class
