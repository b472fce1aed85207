''' <summary>
''' Members with no explicit value are numbered from zero in declaration order, so inserting one
''' shifts every later value. If these values are saved or compared as integers, add new members at
''' the end.
''' </summary>
Public Module Enumerations
    ''' <summary>The menus that the cheque return posts its journal under: 501 is the journal menu.</summary>
    Public Enum _Menus
        Journal = 501
    End Enum
    Public Enum SASMODULES
        ''' <summary>
        ''' for Agency
        ''' </summary>
        ''' <remarks></remarks>
        AGENCY

        ''' <summary>
        ''' for Traders
        ''' </summary>
        ''' <remarks></remarks>
        TRADERS

        ADAT
        COMMON_ACCOUNTS
        RETAILERS
        SYNC
        CONTACT_APP
    End Enum
    ''' <summary>
    ''' NONE is zero, so an unassigned rounding mode is NONE.
    ''' </summary>
    Public Enum RndMode
        NONE
        ROUNDOFF
        ROUNDUP
    End Enum
    Public Enum PrintMethod
        Print
        PrintPreview
        DirectEmailStatic
        Export
        ExportAndEmail
        DesignPage
        DirectPrint
        Email
        PrintDialog
        PrintLayout = PrintPreview
        Preview_Document = PrintPreview
        PRINT_PREVIEW = PrintPreview
        ToPreview = PrintPreview
        PrintPriview = PrintPreview
        ' The report windows' Preview (090 Interest Calculation): the preview, without the designer.
        DirectPrintingWithoutDesign = PrintPreview
        ' The agency's names (055, 058): printing through the print path, and the preview.
        Printing = PrintDialog
        Preview = PrintPreview
    End Enum
    Public Enum ExportDocTo
        PDF
        IMAGE
        PDF_MERGE
        Local
        EXCEL
        ' The e-mail export writes a PDF that is queued for merging; JPG is the image export.
        EMail = PDF_MERGE
        JPG = IMAGE
    End Enum
    ''' <summary>
    ''' ALL is zero, so an unassigned variable of this type is ALL.
    ''' </summary>
    Public Enum TRANSACTIONTYPE
        ALL
        PURCHASES
        SALES
        GREYPURCHASES
        PURCHASEORDER
        SALEORDER
        PACKINGSLIP
        ' The agency payment's menu type (055 xtraagpay), which the main window passes to it.
        AG_Payment = 3002
    End Enum
    ''' <summary>
    ''' As with TRANSACTIONTYPE, ALL is zero and is the default.
    ''' </summary>
    Public Enum MENUTYPES
        ALL
        BILL_TRANS
        BILL_TRANS_WITH_OPENIG
        REC_PAY_TRANS
        MILL_OUTWARDS
        MILL_INWARDS
        GREY_PURCHASE
        INWARD_OUTWARD
        OUTWARD_ONLY
        PURCHASEONLY
        SALESONLY
        HANDWRK_OUT
        JOURNALS
        REC_TRANS
        OUTWARD_JOB
        INWARD_JOB
        EWAY_ENABLED
        PAY_TRANS
        EINVOICE
        Registers = BILL_TRANS
        TRANS_ENTRY_MENUS = BILL_TRANS
        ' The mill pending list (082) names the mill outward menus so.
        OUTWARD = MILL_OUTWARDS
        ' The data tools' names (063): the sale menus, and the bill menus whose ledger and add/less
        ' postings they redo.
        SALES = SALESONLY
        LEDGER = BILL_TRANS
        GeneralVoucher = BILL_TRANS
    End Enum
    Public Enum AC_TR_TYPES
        PURC
        SALE
        CASH
        BANK
        BRKR
        TDSA
        VATA
        LADV
        JOBR
        OTHR
        CLNT
        TCSA
        LOCA
    End Enum
    ''' <summary>
    ''' ALL is zero and is the default. New account types go after TCS so existing values stay the
    ''' same.
    ''' </summary>
    Public Enum ACCOUNTTYPES
        ALL
        BROKER
        CREDITORS
        DEBTORS
        CASH
        BANK
        CASHBANK
        LOANSADVANCES
        TDS
        VAT
        OTHERS
        TRADINGGROUPS
        PLGROUPS
        BALANCESHEETGROUPS
        HASTE
        SALESMEN
        PURCHASE_SALES
        JOBBER
        STUDENTS
        TRADING_PLGROUPS
        DOCTORS
        DIAGNOSIS
        BILL_BOOKS
        BALANCESHEET_TRADING
        TCS
        Customer
        Debtor
        Creditor
        DecRecType
        BSGAc
        TDGAc
        PLGAc
        Student
        SALESPARTY
        PURCHASEPARTY
        TRADE_PARTY_ACCOUNTS
        CASH_BANK
        LOAN_ACCOUNT
        SUPPLIRES_ACCOUNT
        PDC_ACCOUNT
        TRANSPORTER
        BUFCANB_NO
        SUNDRIES_DEBTORS
        SUNDRIES_CREDITORS
        TRADING
        BALANCESHEET
        OTHER_DEBTORS
        PURC_SALE_EXPENSE
        LEDGER
        LEDGERISSUE
        Sales
        SALESMAN
        PGRP
        PRTY
        PRTYBROKER
        BRKR
        PURCHASE
        Customers
        DebtorsAndCreditors
        SaleMen
        Suppliers
        WorkerOrParty
        BROKERS = BROKER
        BANKACCOUNTS = BANK
        SUPPLIER = CREDITORS
        AllAccounts = ALL
        PARTY = TRADE_PARTY_ACCOUNTS
        Parties = TRADE_PARTY_ACCOUNTS
        GSTAccounts = VAT
        TDSONSALE = TDS
        TCSONSALE = TCS
        ' The names that the printing part (082) gives these account types.
        AC_TYP_SUPP = CREDITORS
        AC_TYP_CUST = DEBTORS
        AC_TYP_SUB_BR = BROKER
        AGENT = BROKER
        AP = BROKER
        debitcreditmemo = BILL_BOOKS
        locals = ALL
        ' The agency's names (055) for the lister's types: customers (sale parties), suppliers
        ' of the chosen customer (purchase parties) and the sales man.
        CUSTOMER_EXPORTER_SELLER = PRTY
        SUPPLIER_DEPARTMENT = PURCHASE
        AC = SaleMen
        ' The agency purchase's names (057) for the lister's suppliers and its customers with
        ' suppliers.
        SUNDRYCREDITORS = Suppliers
        Sundry_Debtors_Creditors = DebtorsAndCreditors
        ' Handwork outward (067) and yarn production (024): no account type chosen lists every
        ' account; the carton entry's buyer (024) is a sale party.
        NONE = ALL
        BUYER = SALESPARTY
        ' The data tools' names (063): the fee receipts' cash/bank accounts and the sale parties.
        STANDARD = CASHBANK
        SUNDRYDEBTORS = SUNDRIES_DEBTORS
    End Enum


    Public Enum ACCOUNTLISTER_SEARCH
        ACCOUNT
        FLAT_DOOR
        PHONE
        CITY
    End Enum



    Public Enum LSTCHECKINGTABLE
        BILL_TO_BILL
        BILL_TO_CHALLAN
        CHALLAN_TO_CHALLAN
        CHALLAN_TO_BILL
        STK
        SR
    End Enum
    Public Enum LSTCHECKINGCOLUMN
        TRNASID_TO_UID
        BILLTRANSID_TO_PUR_BILL_ID
        COUNT
        DPCS
    End Enum

    Public Enum Units
        PCS
        MTRS
        QTY
        KG
        INCH
        CM
        GRAM
        FOOT
        SQFT
        SQMTRS
    End Enum
    Public Enum AppWorkZone
        India
        Abu_Dhabi
        Other
        ENTER_ROUTED_COMPANY_CONTEXT
        ' The home zone, where GST applies; the menu manager (sysmanage) names it Main.
        Main = India
    End Enum


    Public Enum RateType
        SALES
        PURCHASES
        RETAIL
        SEMI_RETAIL
        SALE
        PURCHASE
        COST
        ' The agency purchase's name (057) for the purchase rate.
        Purchase_Rate = PURCHASE
    End Enum

    ''' <summary>
    ''' This is Private inside a module, so only code within Enumerations can use this type.
    ''' </summary>
    Private Enum ACCOUNTPICKTYPES
        NONE
        BILLS
        GARRETRA
        MENUS
    End Enum
    Public Enum LicxFileds
        OD
        OM
        OY
        EXD
        KEY1
        KEY2
        GUID
        EXT
        ' RDT is the licx column of the running date; Licx and XtraKeyfrm name it RDT or RunningDate.
        RDT
        RunningDate = RDT
        CF10
    End Enum
    Public Enum MenuTypeFor
        NONE
        PAYABLE
        RECEIVABLE
        OUTSTANDING
        STOCK
        ORDERS
        CHALLAN
        SALECHALLAN
        CashBankFromPrevYear
        StockFromPrevYear
        OrderFromPrevYear
        SaleChallanFromPrevYear
        InwardChallanFromPrevYear
    End Enum
    Public Enum LogActions

        ADD
        UPDATE
        DELETE
        EDATARESET
        DELETELEDGER
    End Enum
    ''' <summary>
    ''' ALL is the fourth member with value 3, so a default ACCOUNTHEAD is TRADING, not ALL. This
    ''' differs from TRANSACTIONTYPE, MENUTYPES and ACCOUNTTYPES.
    ''' </summary>
    Public Enum ACCOUNTHEAD
        TRADING
        PLACCOUNT
        BALANCESHEET
        ALL
        TRADING_PL
        BOOKS
        PARTIES
        BROKER
        DELIVERY_TO
        TRANSPORTER
        TRANSACTED_BOOKS
        PARTYGROUPS
        Account = ALL
        PARTY = PARTIES
        Agent = BROKER
        Transport = TRANSPORTER
        BOOK = BOOKS
        PartyAccount = PARTIES
        ReceiveOrPayment = BOOKS
    End Enum
    Public Enum PARTYLISTERMODES
        NONE
        BIL_PENDING_PARTIES
        RG_DISPATCH_PENDING_PARTIES
    End Enum

    Public Enum MessageReportOf
        CUSTOMERS
        AGENTS
        THIS_REPORT
        Agent
        Branch
        Member
    End Enum
    Public Enum MessageOption
        EXPORT_TEXT
        EXPORT_ONLY
        TEXT_ONLY
        None
        WHATSAPP
        BILL_NOTIFY
        PAYMENT_SUPPLIER
    End Enum
    Public Enum MessageReportSendTo
        NORMAL
        SPECIFY_NUMBER
        COMPANY_OWNER
        COMPANY_CA
        SALES_MAN
        Alternative1
        Registered
        CONSIGNEE
    End Enum

    ''' <summary>
    ''' NONE is set to -1 so the real options start at zero: BANKSLIP 0, VOUCHER 1, CHEQUE 2. An
    ''' unassigned PRINTOPTION variable therefore holds BANKSLIP, not NONE, so assign NONE
    ''' explicitly when nothing should print.
    ''' </summary>
    Public Enum PRINTOPTION
        NONE = -1
        BANKSLIP
        VOUCHER
        CHEQUE
        ' The names that the printing part (082) gives these options: the print dialog's choices are
        ' 0 bank slip, 1 voucher, 2 cheque.
        BANKSLIP_116MM = BANKSLIP
        PAYMENTBANKSLIP = BANKSLIP
        RECEIPTS = BANKSLIP
        CASHCHEQUEVOUCHER = VOUCHER
        RECVOUCHER = VOUCHER
        PAYMENTVOUCHER = CHEQUE
        PAYMENTCHEQUE = CHEQUE
        UNDETERMINED = NONE
        [Nothing] = NONE
        PO_DEFAULT = NONE
        Duplicate = 3
        INDIVIDUAL
        All
        LivePrint
        PRVW_NORMAL
        ReportView
        ' The cutting voucher's print (031): every copy of the voucher.
        MULTIPLE = All
        ' The general outward's (069) print: all its copies.
        PRINT = All
    End Enum
    ''' <summary>
    ''' This list is long and purely positional: INVOICE is 0, SALECHALLAN 1, and so on to
    ''' USERACTIONLOG. Adding a model anywhere but the end renumbers every model after it.
    ''' </summary>
    Public Enum PRINTMODEL
        INVOICE
        SALECHALLAN
        SALEORDER
        PURCHASEORDER
        RECEIPTPRNT
        PAYMENTPRNT
        GREYPURCHASE
        MILLCHALLAN
        MILLINWARD
        JOBCHALLAN
        JOBINWARD
        PENDINGREPORT
        LEDGER
        TRAILBALANCE
        PACKINGSLIP
        SALESRETURN
        PURCHASERETURN
        RETAIL_BARCODE
        AG_PAY_VHER
        AG_PAY_VHER_B2B
        ITEM_REG_FRM_BILLS
        AG_COMMISION_LIST
        INWARD_OUTWARD_REPORT
        AG_DISPATH_REPORT
        CHALAN_REPORT
        AG_DDR
        AG_PAYLIST
        NOTEPAD
        AG_FINAL
        DATAINEPECTION
        ANALYSIS_YEAR
        POSTREG
        TODAYSBAL
        AG_REGISTER
        AG_DEALING
        CARTON_REPORT
        AGING
        SALECHALLAN_TAKA
        DESGLOTSTOCK
        AG_RG_DISPATCH
        AG_RG_TO_PAID
        AG_RG_DISP_VH_PRINT
        PAY_BILL_DETAILS
        MENU_TO_MENU_STOCK
        LABELPRINT
        TDS_REGISTER
        PRODUCTION_YARN
        AG_DDLR_ISSUE
        NOTEPAD_REPORT
        PAYMENTPRNT_WITHPART
        RECEIPTPRNT_WITHPART
        PRODUCTIONREPORT
        TRADINGAC
        PROFITLOSAC
        BALSHEET
        DATAERRORREP
        VAT201FORM
        STOCKREPORT
        DESIGNMASTER
        PARTY_ITEM_STOCK
        AG_PAY_VHER_SINGLE_SIDE
        GREYPBILL
        PURCHASEORDERSTOCK
        SALESORDERSTOCK
        AG_CHECK_LIST
        CUTTING
        ITEMMASTER
        PATIENTCARD
        PCARDREGISTER
        CONFIRMLEDGER
        HANDWRKPENING
        PRODUCT_BARCODE
        JOURNAL_REGISTER
        MULTI_JRNL_VH
        MONTWISE_ITEM_STOCK
        STUDENT_MASTER
        STUDENT_RECEIPT
        STUDENT_FEE_LIST
        AG_PO_PENDING
        GST_REGISTER
        GSTR1_BILL
        GREYPRETURN
        DIAGNOSIS
        ITC04_MFGJW
        ITC04_JWMFG
        GSTR3B
        GSTR2RECON
        BROKERAGE_ENTRY
        AG_PENDINGLIST
        E_WAY_BILL
        GSTR1_SUMMARY
        JOBINVOICE
        DIAGNOSISREG
        TDSCHALLAN
        USERACTIONLOG
        ACCOUNTS_ANALYSIS_YEARWISE
        ACGROUPLEDGER
        AGCHKLST
        AGCOMLIST
        AGDDLRETURN
        AGDDLRISS
        AGDEALING
        AGENCYDEALING
        AGENCYDISPATCH
        AGENCYREGISTER
        AGENCY_CHECKLIST
        AGENCY_CHECK_LIST
        AGENCY_PENDING_LIST
        AGENCY_REGISTER
        AGFINAL
        AGPAYLIST
        AGPAYMENTLIST
        AGPAYVH
        AGPEND
        AGPOPEND
        AGPVHB2B
        AGRDISP_VH_PRINT
        AGREGISTR
        AGRGDISPATCH
        AGRGDISPVH
        AGRGPAIDPEND
        AG_DISP
        AG_PEND_LIST
        AG_RG_DISP
        AG_RG_PPEND
        ALIKE_BALANCE_AMT_DESC_REPORT
        ANLYSIS_YEAR
        AVAILABLE_TODAY
        BALANCE_SHEET
        BARCODE_CHST
        BROKENREP
        BSHEET
        CARTON_MASTER
        CARTON_PENDING_REPORT
        CHALNREP
        CHEQUE_ADVICE_REPORT
        COMMISSION_LIST
        CONFRMAC
        CONF_LEDGER_REPT
        Cash_Pymt
        Cash_Rcpt
        DATACHECKREPORT
        DATA_ERROR_REPORT
        DAYBOOK
        DAY_BOOK
        DDRETURN
        DDR_REPO
        DESGMSTR
        DESIGN_LOTWISE_STOCK
        DESIGN_LOT_STOCK
        DESIGN_MASTER
        DESIGN_MENU_REPORT
        DESIGN_MENU_TO_MENU_STOCK
        DIAGNOSIS_REGISTER
        DIANOSIS_REPORT
        DSGSTCK
        DSHTCK
        EWAYBILL
        GREYPUNCHIT
        GST2BRECONLIST
        GST2BRECONPRINT
        GST2RCLVH
        GSTR1
        GSTR1SUM
        GSTR1_REPORT
        GSTREG
        GetAgencyBillReport
        HANDWORK_PENDING
        HORIZONTAL_VOUCHER_REGISTER
        INVOICE_WISE_ORDER_AND_MATERIAL_DETAILS_WITH_BALANCE
        INVOICE_WISE_ORDER_AND_MATERIAL_DETAILS_WITH_BALANCE_WITH_PO_COL
        INVOICE_WISE_ORDER_AND_MATERIAL_DETAILS_WITH_BOOKING_AND_INVOICE_SYTAVIA
        INWARD_OUTWARD_LIST
        INWOUTPEND
        ITEMMASTER_REPORT
        ITEMMASTR
        ITEMMSTRPRINT
        ITEM_MST_BARCODE
        ITMCDBARCD
        ITRACK_STUDENT_LIST
        JOBINV
        JOBPENDING
        JOB_WORK_PENDING
        JOURNAL_REGISTER_FORMAT_2
        JOURNAL_REGISTER_REPORT
        JRNLREGISTR
        Job_Chln
        LABLS
        LEDGER_REPORT
        LEDGER_WITH_TOTAL_AND_BALANCE
        MILL_Chalan
        MILL_INWRD
        MLTIJRNLVH
        MONTHITEMSTOK
        MivoNex_INVOICE_REPORT_WITHOLD_REMARK_NOCOING
        NOTEPADREGIREPO
        NOTEPADREGISTER
        NOTEPADREPOTPRINT
        ORDER_STATUS_MULTIPLE_ITEM_ALROMEX
        ORDER_STATUS_REPORT_MELDEREX
        PARTYCARD
        PARTYITMSTOC
        PARTY_ITEMWISE_STOCK
        PATIENT_CARDREGISTER_REPORT
        PAYMENTBILLDETAILS
        PAY_BILL_DETAIL
        PAY_SLIP
        PCARD_REGISTER
        POSTREGISTER
        PRODYARN
        PROD_YARN_PRODUCTION
        PROLOSS
        PROLOSSAC
        PURCHASEORDERSTOCK_REPORT
        PURCHASERDER
        PURCHASE_BILL_WITH_SHADE_CARD
        PURCHASE_REGISTER_A4_SOLMETIX
        Payment_BillDetails
        Pur_Ord
        Purchase_Return
        RECEIPT_REGISTER_WITH_BILL_DETAILS
        REP_BROKEN_ENTRY
        SALESORDER
        SALESORDERSTOCK_REPORT
        SELLALIX_PURCHASE_REGISTER_WITH_SERVICE_TAX_AND_TOTAL
        SEPARATE_TDS_REGISTAR
        SMLNEW_LEDGER_WITH_BILLWISE_AMT_DISTRIBUTION
        STOCKREPOT
        STOCK_ACCOUNTS
        STOCK_PURCHAE_ORDER
        STOCK_SALES_ORDER
        STUDENTFEELIST
        STUDENTFEERECEIPT
        STUDENTMASTER
        STUDENTMSTR
        STUDENTRECEIPT
        SUNDRY_CREDITOR_DEBTOR_OUTSTANDING_WITH_AVARAGE_DAYS
        Sale_Chln
        Sale_Inv
        Sale_Ord
        Sale_Return
        TDS_CALC
        TDS_CHALAN
        TDS_CHALLAN
        TIME_SHEET_REMARK_YARN_CYDAVIK
        TODAYSBALANCE
        TRADING
        USERLOG
        USER_LOG
        VAT201
        VAT_201_FORM_REPORT
        YARN_PRODUCTION_REPORT
        YARN_PROD_REPORT
        YEARWISE_AC_ANALYSIS
        YRNPRODREPO
        ActivityLogPrint
        VATFORM201
        XTRA_STOCK_REPORT
        stockmonthwise_kolkata
        PrintGstInputOutput
        PaymentDetails
        ' The names that the printing part (082: frmPreview, printddialogfrm, GetData) gives the models
        ' above; each stands for the same model, so a caller's number (e.g. 8 for a mill inward
        ' challan) reaches the same print.
        SALE_INVOICE = INVOICE
        TDSREGISTER_STATEMENT = TDS_REGISTER
        SALESINVOICE = INVOICE
        PATIENT_CARD = PATIENTCARD
        DIAGNOSISSLIP = DIAGNOSIS
        JOBWORKCHLN_INWD = JOBCHALLAN
        JOBWORKCHLN_OUTWD = JOBINWARD
        JOBINWARDCHALLAN = JOBINWARD
        REGULAR_CHALLAN = SALECHALLAN
        SALECHALAN = SALECHALLAN
        SALE_CHALLAN = SALECHALLAN
        Sales_Challan = SALECHALLAN
        CHALLAN = SALECHALLAN
        CashPayment = PAYMENTPRNT
        PAYMENT = PAYMENTPRNT
        CASH_RECEIPT = RECEIPTPRNT
        REVCEIPTS = RECEIPTPRNT
        LEDGER_STATEMENT = LEDGER
        PACKING_SLIP = PACKINGSLIP
        SalesRetrun = SALESRETURN
        sReturn = SALESRETURN
        PurchaseRetrun = PURCHASERETURN
        pReturn = PURCHASERETURN
        Miil_Inward_Challan = MILLINWARD
        Miil_Outward_Challan = MILLCHALLAN
        MillOutward = MILLCHALLAN
        MILKCHALAN = MILLCHALLAN
        Sales_Challan_Taka = SALECHALLAN_TAKA
        SMChalan = SALECHALLAN_TAKA
        RETAILER_BARCODE = RETAIL_BARCODE
        BARCODE = RETAIL_BARCODE
        AgainstPaymentVher = AG_PAY_VHER
        AGPAYVHER = AG_PAY_VHER
        ag_payvher = AG_PAY_VHER
        CashPaymentWithPart = PAYMENTPRNT_WITHPART
        PAYVHWITHPART = PAYMENTPRNT_WITHPART
        CashReceiptWithPart = RECEIPTPRNT_WITHPART
        PURCHASE_ORDER = PURCHASEORDER
        PORDERS = PURCHASEORDER
        SALES_ORDER = SALEORDER
        SALE_ORDER = SALEORDER
        ORDERS = SALEORDER
        AgainstPaymentVher_SINGLESIDE = AG_PAY_VHER_SINGLE_SIDE
        AG_SNGLSIDE = AG_PAY_VHER_SINGLE_SIDE
        ag_payvher_sngl_side = AG_PAY_VHER_SINGLE_SIDE
        PURCHASE_GREY_INVOICE = GREYPBILL
        GREYPURCHASEBIL = GREYPBILL
        CUTTING_VOUCHER = CUTTING
        CUTTINGEVOUCHER = CUTTING
        MULTIJOURNAL = MULTI_JRNL_VH
        PURCHASE_GREY_RETURN = GREYPRETURN
        JOBWORKINVOICE = JOBINVOICE
        ' Models of 082 with no model above (after the last numbered model, so no number moves).
        REGULAR_SERVICE_CHALLAN = PaymentDetails + 1
        REGULAR_ROUTE_CHALLAN
        PROFORMA_INVOICE
        PURCHASEINVOICE
        PURCHASECHALAN
        HOLDCHALAN
        JOBCARD
        OTRN_OJournal
        SAGRETAIL
        SUNDAYAGENCY
        TM_TRANSACTION
        TM_TRANSACTION_SGST
        SUNDAYJOB
        KANPURAGENCY
        AUTOMOBILES
        TDS
        PAY_TAG
        AGPAY_VIEW
        VoucherPrint
        AGENCY_LORRY_RECEIPT_AG
        AGENCY_LORRY_PAYMENT_AG
        NORMAL
        BundleBarcodes
        PURCHASE_INVOICE = PURCHASEINVOICE
        ' The agency's names (055, 058) for the DD return report and the RG dispatch voucher above.
        AG_DDR_REPO = DDRETURN
        RgDispatch = AGRDISP_VH_PRINT
        ' The handwork outward challan's (067) layout: the job challan.
        BILLLAYOUTSII = JOBCHALLAN
        ' The purchase form's name (092) for its bill's print.
        Bill = PURCHASEINVOICE
        ' The general outward's (069) challan: the job (outward) challan layout.
        FIXEDREPORT = JOBCHALLAN
    End Enum

    Public Enum CostMethod
        MASTER_COST
        AVERAGE_COST
        LIFO    'Last Purchase Price
        FIFO    'First Purchase Price
        LOWER_COST
        HIGHER_COST
        LAST_COST   'Last Challan Price
    End Enum
    Public Enum CostOf
        DEFAULTS
        OPENING
        PURCHSE
        PURCHASE_RETURN
        SALES
        SALES_RETURN
        GREY_PURCHASE
        MILL_INWARD
    End Enum
    ''' <summary>
    ''' Values match Date.Month, so CType(someDate.Month, MonthValues) needs no offset. A value
    ''' outside 1 to 12 converts without error but matches no member.
    ''' </summary>
    Public Enum MonthValues
        JANUARY = 1
        FEBRUARY = 2
        MARCH = 3
        APRIL = 4
        MAY = 5
        JUNE = 6
        JULY = 7
        AUGUST = 8
        SEPTEMBER = 9
        OCTOBER = 10
        NOVEMBER = 11
        DECEMBER = 12
    End Enum
    Public Enum SAVEDITEMS
        BOOK
        GROUP1
        GROUP2
        GROUP3
        SUMMARY
        REC_TYPE
    End Enum
    ''' <summary>
    ''' NONE is zero, so a fresh variable is NONE.
    ''' </summary>
    Public Enum SYNC_EMODE
        NONE
        ADD
        UPDATE
        DELETE
    End Enum
    ''' <summary>
    ''' NONE is zero, so a fresh variable names no table.
    ''' </summary>
    Public Enum SYNC_TBLE
        NONE
        BILLMASTER
        JOURNALTRN
        RECDTRN
    End Enum
    Public Enum CONFIGS_XML
        DEVICE_PORT
        SCALE_TIME_OUT
    End Enum
    ''' <summary>
    ''' If these names are used as text keys through ToString or [Enum].Parse, renaming a member
    ''' changes its key. Parse is case-sensitive unless the ignoreCase overload is used.
    ''' </summary>
    Public Enum ConfigTags
        AG_PURCH_DETAIL
        AG_SHOW_VHNO
        AG_SHOW_PCS
        AG_SHOW_QTY
        AG_ENBL_LRNO
        AG_ENBL_LRDT
        AG_ENBL_TRNSPO
        AG_ENBL_DESTI
        AG_ENBL_TERMS
        AG_ENBL_REMRK
        AG_EPT_ID
        AG_CASES
        AG_ITEMS
        AG_DHARA
        AG_DHRA_DAYS
        AG_COMM_POSTING
        AG_SHOW_VHNO_IN_PAYMENT
        AG_B2B_PAYMENT
        AG_COM_WISE_CUSTOMR
        AG_ENBL_MULTI_TERMS
        RT_SALE_DEVICE
        RT_AUTO_TARE
        AG_RMK_CARYFRD_PAYVH
        AG_SMS_PURCHASE
        AG_SMS_PAYMENT
        AG_PNT_BUTON_DEFAULT
        AG_FOCUS_BRK_RECD_AMT
        AG_CONECT_RG_RGP_PAY
        AG_LOCAL_CUST_COMM_PERC
        AG_KEEP_COMM_NEXT_PAYMNT
        AG_PAYMNT_SMS_TO
        AG_CONNECT_PSTRG_PAYMENT
        AG_SHOW_TAG_PSTREG
        AG_LIMIT_DAYS
        AG_SIGN_RECD_CONRIM
        AG_PAY_SLIP_TYPE
        AG_CAL_COMM_ON
        SERVICE_TAX_PERC
        AG_GEN_SALECHLAN
        RT_PARTYID
        RT_ROUND5RS
        RT_PRINT_AFTR_UPD
        RT_UNICODE_SORDER
        AG_DELETE_ZERO_COMM
        AG_ENBL_PUR_ORDER
        SYNC_DATETIME
        SYNC_IP
        SYNC_PORT
        RT_BLK_SALE_UPD
        RT_BLK_SALE_RETN_UPD
        AG_SHOW_GRAMT_GST
        AG_SHOW_RDDIS
        BROKERAGE_ENTRY
        CONTACT_BIRTHDAY_INTERVAL
        CONTACT_WEDINGDAY_INTERVAL
        SMS_API_STRING
        CONTACT_DEFLT_BDAY_SMS
        CONTACT_DEFLT_WEDDAY_SMS
        RT_BLOCK_SALE_NO_STOCK
        CONTACT_WEDINGDAY_CAPTION
        AG_CUSTMRGRPWISE_PAY
        AG_RSET_BIL_PAY_DEL
        SERVICE_TAX_RATE
        EnableGroupApplicableCustomer
        AD_AgenecyAdj
        AgPendlstDays
        IsExternalStudentDB
        GST_PERCENTAGE
        DD_ADJUSTMENT_IN_GARRETRA_AGENCY
        DAYSCAL
        revisionPrinting
        salesagencyprintlayout
        SET_DEFAULT_PARAMETERS_FROM_LAST_VOUCHER
        SHIFT_BILL_AMOUNT_INTO_CHQ_DD_AMOUNT
        BillAdjustempNov22
        DEFAULT_PAY_MODE
        COMPANY_WISE_TRANSACTION
        MultiCompany
        PUR_FIFO
        blcq_frmpur
        LORRY_PAY_RECD_PRINT_FROM_PAYMENT_FORM
        CUST_COMPANY_RECD
        DEF_ADDLESS
        AdvPost_MTCDA
        PostVoucherClear
        C1BROKCOM_COMMENT
        PrintAfterPost
        AUTOGENERATE_COMMISSION_INPAYMENT
        DIFFERENTIATE_PHARMA_ELECT_BOOK
        DisplayEntryDays
        ' The agency ledger (004) opens a purchase in the detail entry when the agency purchase
        ' detail switch is on.
        bSpecietax = AG_PURCH_DETAIL
        ' The agency payment's names for tags above (055): the service-tax rate, the commission posting
        ' switch, the voucher-number switch of payments and the RG-to-RGP-paid link that the agency
        ' configuration (062) writes.
        ST_RATE = SERVICE_TAX_PERC
        COMMISSIONPOST = AG_COMM_POSTING
        VOUCHERENABLE = AG_SHOW_VHNO_IN_PAYMENT
        RGPVH_TO_RGPAID = AG_CONECT_RG_RGP_PAY
        ' The agency purchase's names (057) for the agency tags above: the purchase grid's column
        ' switches, the dispatch fields of a bill, the entry pad, dhara and its days, the supplier-
        ' customer terms, the company from the customer and the tag column of the post register.
        EnableVoucher = AG_SHOW_VHNO
        EnablePiece = AG_SHOW_PCS
        EnableMeter = AG_SHOW_QTY
        EnableGST = AG_SHOW_GRAMT_GST
        EnableRD_DISC = AG_SHOW_RDDIS
        TransportOnCustomer = AG_COM_WISE_CUSTOMR
        PickSupplierTerms = AG_ENBL_MULTI_TERMS
        LOAD_CUSTOMER_TERMS = AG_ENBL_MULTI_TERMS
        CHECK_TAG_SELECTION_POSTTAB = AG_SHOW_TAG_PSTREG
        ENTRYPAD_FOR_CASH_BANK_OTHER_LEDGERS = AG_EPT_ID
        SALES_DAYS = AG_DHRA_DAYS
        Due_days = AG_DHRA_DAYS
        APPLY_PARTY_WISE_ROUND_OFF = AG_DHARA
        Due_date_days = AG_DHARA
        SHOW_VHNO_IN_BILL = AG_SHOW_VHNO
        SHOW_LRNO_IN_BILL = AG_ENBL_LRNO
        EnterTPTXictNo = AG_ENBL_LRNO
        SHOW_LRDT_IN_BILL = AG_ENBL_LRDT
        EnterTPDtaeDate = AG_ENBL_LRDT
        SHOW_TRANSPORTER_IN_BILL = AG_ENBL_TRNSPO
        EnterTPTrnsNam = AG_ENBL_TRNSPO
        SHOW_CASES_IN_BILL = AG_CASES
        EnterTPCases = AG_CASES
        SHOW_ITEMS_IN_BILL = AG_ITEMS
        IN_ITEMS = AG_ITEMS
        SHOW_DESTINATION_IN_BILL = AG_ENBL_DESTI
        EnterTPDistination = AG_ENBL_DESTI
        SHOW_TERMCONDITION_IN_BILL = AG_ENBL_TERMS
        EnterTPTerms = AG_ENBL_TERMS
        SHOW_REMARKS_IN_BILL = AG_ENBL_REMRK
        EnterTPRemarks = AG_ENBL_REMRK
        SIGN_RECD = AG_SIGN_RECD_CONRIM
        ORDER_LISTER = AG_ENBL_PUR_ORDER
        ' The agency purchase return's names (056) for the same tags: its entry pad, dhara and its
        ' days, the dispatch fields and numbering by the customer's company.
        EPARTYID = AG_EPT_ID
        DUEDAYS = AG_DHRA_DAYS
        MANDATORYDUEDAYSST = AG_DHARA
        LRNO = AG_ENBL_LRNO
        LRDATE = AG_ENBL_LRDT
        TRANSPORT = AG_ENBL_TRNSPO
        IDCASES = AG_CASES
        ITEMNUMBER = AG_ITEMS
        DESTINATION = AG_ENBL_DESTI
        TERMSCONDITIONS = AG_ENBL_TERMS
        REMARKS = AG_ENBL_REMRK
        BILL_NO_COMPANYWISE = AG_COM_WISE_CUSTOMR
    End Enum
    Public Enum ProductManageMode
        NORMAL
        PARTYWISE
        ADD_IF_NOT_EXISTS
        [short]
        MASTER
        PARTY_GRP_WISE
        Selected
        ' The agency purchase's names (057): no mode yet, and the lister's party-group-wise and
        ' master lists.
        _None = NORMAL
        Party_Wise = PARTY_GRP_WISE
        PARTYWISE_ITEMS = PARTY_GRP_WISE
        PARTYLESS_ITEMS = MASTER
        NONE = NORMAL
    End Enum
    Public Enum MISCMASTERS
        HASTE
        TRANSPORTER
        CITY
        AREA
        STATE
        ITEMS
        ITEM_GROUPS
        DESIGNS
        COLOUR
    End Enum
End Module
