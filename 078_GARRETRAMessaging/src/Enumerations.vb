''' <summary>
''' Defines the program's named constant sets. Each set is a separate enumeration inside one module,
''' so code can refer to any of them by type name alone, such as RndMode.ROUNDUP. Most sets are
''' numbered implicitly, starting at 0 and going up by one in the order written. Because of that,
''' inserting or reordering a member shifts the values of the members after it. ConfigTags and
''' PRINTOPTION set their numbers explicitly, so their values do not depend on line order.
''' </summary>
Public Module Enumerations
    ''' <summary>
    ''' Implicit values run from TRADING = 0 to TRADING_PL = 4. ALL sits at 3, so adding a member
    ''' after ALL leaves the earlier values unchanged.
    ''' </summary>
    Public Enum ACCOUNTHEAD
        TRADING
        PLACCOUNT
        BALANCESHEET
        ALL
        TRADING_PL
    End Enum

    ''' <summary>
    ''' India is 0, so a variable of this type that was never assigned reads as India.
    ''' </summary>
    Public Enum AppWorkZone
        India
        Other
    End Enum

    Public Enum ACCOUNTLISTER_SEARCH
        ACCOUNT
        FLAT_DOOR
        PHONE
        CITY
    End Enum

    ''' <summary>
    ''' Private access limits this enumeration to code inside this module. No public member of the
    ''' module can expose it in a signature.
    ''' </summary>
    Private Enum ACCOUNTPICKTYPES
        NONE
        BILLS
        GARRETRA
        MENUS
    End Enum

    ''' <summary>
    ''' NONE = 0 is the default value of an unassigned RndMode, so rounding is off unless set.
    ''' </summary>
    Public Enum RndMode
        NONE
        ROUNDOFF
        ROUNDUP
    End Enum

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
    ''' NONE = 0 is also the default here. BIL_PENDING_PARTIES is 1 and RG_DISPATCH_PENDING_PARTIES
    ''' is 2.
    ''' </summary>
    Public Enum PARTYLISTERMODES
        NONE
        BIL_PENDING_PARTIES
        RG_DISPATCH_PENDING_PARTIES
    End Enum

    ''' <summary>
    ''' Each tag is pinned to a number from 0 to 53 with no gaps, so reordering these lines does not
    ''' change any value. A new tag should take 54 to keep the run contiguous. ToString on a tag
    ''' returns its member name, for example "AG_SHOW_VHNO".
    ''' </summary>
    Public Enum ConfigTags
        AG_PURCH_DETAIL = 0
        AG_SHOW_VHNO = 1
        AG_SHOW_PCS = 2
        AG_SHOW_QTY = 3
        AG_ENBL_LRNO = 4
        AG_ENBL_LRDT = 5
        AG_ENBL_TRNSPO = 6
        AG_ENBL_DESTI = 7
        AG_ENBL_TERMS = 8
        AG_ENBL_REMRK = 9
        AG_EPT_ID = 10
        AG_CASES = 11
        AG_ITEMS = 12
        AG_DHARA = 13
        AG_DHRA_DAYS = 14
        AG_COMM_POSTING = 15
        AG_SHOW_VHNO_IN_PAYMENT = 16
        AG_B2B_PAYMENT = 17
        AG_COM_WISE_CUSTOMR = 18
        AG_ENBL_MULTI_TERMS = 19
        RT_SALE_DEVICE = 20
        RT_AUTO_TARE = 21
        AG_RMK_CARYFRD_PAYVH = 22
        AG_SMS_PURCHASE = 23
        AG_SMS_PAYMENT = 24
        AG_PNT_BUTON_DEFAULT = 25
        AG_FOCUS_BRK_RECD_AMT = 26
        AG_CONECT_RG_RGP_PAY = 27
        AG_LOCAL_CUST_COMM_PERC = 28
        AG_KEEP_COMM_NEXT_PAYMNT = 29
        AG_PAYMNT_SMS_TO = 30
        AG_CONNECT_PSTRG_PAYMENT = 31
        AG_SHOW_TAG_PSTREG = 32
        AG_LIMIT_DAYS = 33
        AG_SIGN_RECD_CONRIM = 34
        AG_PAY_SLIP_TYPE = 35
        AG_PURCH_ORDER = 36
        AG_CAL_COMM_ON = 37
        SERVICE_TAX_PERC = 38
        AG_GEN_SALECHLAN = 39
        RT_PARTYID = 40
        RT_ROUND5RS = 41
        RT_PRINT_AFTR_UPD = 42
        RT_UNICODE_SORDER = 43
        AG_DELETE_ZERO_COMM = 44
        AG_ENBL_PUR_ORDER = 45
        SYNC_DATETIME = 46
        SYNC_IP = 47
        SYNC_PORT = 48
        RT_BLK_SALE_UPD = 49
        RT_BLK_SALE_RETN_UPD = 50
        AG_SHOW_GRAMT_GST = 51
        AG_SHOW_RDDIS = 52
        BROKERAGE_ENTRY = 53
    End Enum

    ''' <summary>
    ''' Values are INSERT = 0, UPDATE_ = 1 and DELETE_ = 2. SYNC_EMODE starts with NONE, so there
    ''' UPDATE is 2. Converting between the two types through their integer values therefore pairs
    ''' the wrong operations.
    ''' </summary>
    Public Enum TRNMODE
        INSERT
        UPDATE_
        DELETE_
    End Enum

    ''' <summary>
    ''' Implicit values run from ALL = 0 to DIAGNOSIS = 21. ALL is also the default of an unassigned
    ''' variable of this type.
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

    ''' <summary>
    ''' NONE is -1 rather than 0. An unassigned PRINTOPTION therefore holds 0, which is BANKSLIP,
    ''' not NONE.
    ''' </summary>
    Public Enum PRINTOPTION
        NONE = -1
        BANKSLIP = 0
        VOUCHER = 1
        CHEQUE = 2
    End Enum

    ''' <summary>
    ''' ALL = 0 is the default, and PAY_TRANS, the last member, is 16.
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
    End Enum

    Public Enum RateType
        SALES
        PURCHASES
        RETAIL
        SEMI_RETAIL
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

    Public Enum SAVEDITEMS
        BOOK
        GROUP1
        GROUP2
        GROUP3
        SUMMARY
        REC_TYPE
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

    Public Enum CONFIGS_XML
        DEVICE_PORT
        SCALE_TIME_OUT
    End Enum

    Public Enum PrintMethod
        Print
        PrintPreview
        DirectEmailStatic
    End Enum

    Public Enum ProductManageMode
        NORMAL
        PARTYWISE
        ADD_IF_NOT_EXISTS
    End Enum

    ''' <summary>
    ''' Members take implicit values from INVOICE = 0 in written order. Inserting a model anywhere
    ''' but the end renumbers every model after it. BROKERAGE_ENTRY also exists in ConfigTags with a
    ''' different number, because each enumeration numbers its members independently.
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
    End Enum

    ''' <summary>
    ''' NONE = 0 is the default, so BILLMASTER starts at 1.
    ''' </summary>
    Public Enum SYNC_TBLE
        NONE
        BILLMASTER
        JOURNALTRN
        RECDTRN
    End Enum

    ''' <summary>
    ''' NONE = 0 is the default, giving ADD = 1, UPDATE = 2 and DELETE = 3.
    ''' </summary>
    Public Enum SYNC_EMODE
        NONE
        ADD
        UPDATE
        DELETE
    End Enum

    ''' <summary>
    ''' MASTER_COST = 0 is what an unassigned CostMethod holds.
    ''' </summary>
    Public Enum CostMethod
        MASTER_COST
        AVERAGE_COST
        LIFO
        FIFO
        LOWER_COST
        HIGHER_COST
    End Enum

    ''' <summary>
    ''' DEFAULTS = 0 is the default. GREY_PURCHASE is 6 and MILL_INWARD is 7.
    ''' </summary>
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
    ''' Ten members take implicit values 0 through 9, from OD to CF10.
    ''' </summary>
    Public Enum LicxFileds
        OD
        OM
        OY
        EXD
        KEY1
        KEY2
        GUID
        EXT
        RUNDT
        CF10
    End Enum

    ''' <summary>
    ''' The comment line below is not a member, so AGENCY is 0 and SYNC is 5.
    ''' </summary>
    Public Enum SASMODULES
        'To know The module type at Module Level.
        AGENCY
        TRADERS
        ADAT
        COMMON_ACCOUNTS
        RETAILERS
        SYNC
    End Enum
End Module
