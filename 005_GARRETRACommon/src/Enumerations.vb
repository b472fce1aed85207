''' <summary>
''' Members with no explicit value are numbered from zero in declaration order, so inserting one
''' shifts every later value. If these values are saved or compared as integers, add new members at
''' the end.
''' </summary>
Public Module Enumerations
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
    End Enum
    Public Enum ExportDocTo
        PDF
        IMAGE
        PDF_MERGE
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
    End Enum
    Public Enum LSTCHECKINGCOLUMN
        TRNASID_TO_UID
        BILLTRANSID_TO_PUR_BILL_ID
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
        ' The home zone, where GST applies; the menu manager (sysmanage) names it Main.
        Main = India
    End Enum


    Public Enum RateType
        SALES
        PURCHASES
        RETAIL
        SEMI_RETAIL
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
    End Enum
    Public Enum MessageOption
        EXPORT_TEXT
        EXPORT_ONLY
        TEXT_ONLY
    End Enum
    Public Enum MessageReportSendTo
        NORMAL
        SPECIFY_NUMBER
        COMPANY_OWNER
        COMPANY_CA
        SALES_MAN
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
    End Enum
    Public Enum ProductManageMode
        NORMAL
        PARTYWISE
        ADD_IF_NOT_EXISTS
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
