''' <summary>
''' The configuration tags and modules under the names this part's configuration forms use. The
''' tags are GARRETRA.Common's ConfigTags (005) in the same order under older names, so each name
''' takes the number of its 005 tag: the rows these forms write are the rows the rest of the program
''' reads by tag number. Friend, so that no other part sees two Enumerations.
''' </summary>
Friend Module Enumerations

    Friend Enum ConfigTags
        SHOW_DET_PCHLN = GARRETRA.Common.Enumerations.ConfigTags.AG_PURCH_DETAIL
        VHNO = GARRETRA.Common.Enumerations.ConfigTags.AG_SHOW_VHNO
        PCS = GARRETRA.Common.Enumerations.ConfigTags.AG_SHOW_PCS
        QTY = GARRETRA.Common.Enumerations.ConfigTags.AG_SHOW_QTY
        LRNO = GARRETRA.Common.Enumerations.ConfigTags.AG_ENBL_LRNO
        LRDATE = GARRETRA.Common.Enumerations.ConfigTags.AG_ENBL_LRDT
        TRANSPORT = GARRETRA.Common.Enumerations.ConfigTags.AG_ENBL_TRNSPO
        DESTINATION = GARRETRA.Common.Enumerations.ConfigTags.AG_ENBL_DESTI
        TERMS = GARRETRA.Common.Enumerations.ConfigTags.AG_ENBL_TERMS
        REMARKS = GARRETRA.Common.Enumerations.ConfigTags.AG_ENBL_REMRK
        PR_EPT = GARRETRA.Common.Enumerations.ConfigTags.AG_EPT_ID
        SHOW_CASES = GARRETRA.Common.Enumerations.ConfigTags.AG_CASES
        SHOW_ITEMS = GARRETRA.Common.Enumerations.ConfigTags.AG_ITEMS
        SHOW_DHARA = GARRETRA.Common.Enumerations.ConfigTags.AG_DHARA
        DHARA_DAYS = GARRETRA.Common.Enumerations.ConfigTags.AG_DHRA_DAYS
        COMM_POST_BTN = GARRETRA.Common.Enumerations.ConfigTags.AG_COMM_POSTING
        SHOW_VNO = GARRETRA.Common.Enumerations.ConfigTags.AG_SHOW_VHNO_IN_PAYMENT
        ENABLE_B2BPAY = GARRETRA.Common.Enumerations.ConfigTags.AG_B2B_PAYMENT
        COMMAND_CUSTOMER = GARRETRA.Common.Enumerations.ConfigTags.AG_COM_WISE_CUSTOMR
        MULTI_TERMS = GARRETRA.Common.Enumerations.ConfigTags.AG_ENBL_MULTI_TERMS
        DEV_SALE = GARRETRA.Common.Enumerations.ConfigTags.RT_SALE_DEVICE
        PACKTARE = GARRETRA.Common.Enumerations.ConfigTags.RT_AUTO_TARE
        CARRY_PAYREM_PAYDEL = GARRETRA.Common.Enumerations.ConfigTags.AG_RMK_CARYFRD_PAYVH
        SMSPURCHASE = GARRETRA.Common.Enumerations.ConfigTags.AG_SMS_PURCHASE
        SMSPAYMENT = GARRETRA.Common.Enumerations.ConfigTags.AG_SMS_PAYMENT
        ENABLE_PRINT_DEFAULT = GARRETRA.Common.Enumerations.ConfigTags.AG_PNT_BUTON_DEFAULT
        SHOW_RECEIVED_BROKERS = GARRETRA.Common.Enumerations.ConfigTags.AG_FOCUS_BRK_RECD_AMT
        CONECT_RG_RGP_PAY = GARRETRA.Common.Enumerations.ConfigTags.AG_CONECT_RG_RGP_PAY
        LOCAL_CUTOMR_PERC = GARRETRA.Common.Enumerations.ConfigTags.AG_LOCAL_CUST_COMM_PERC
        FORWARD_COMM_DATA = GARRETRA.Common.Enumerations.ConfigTags.AG_KEEP_COMM_NEXT_PAYMNT
        PAY_SMS = GARRETRA.Common.Enumerations.ConfigTags.AG_PAYMNT_SMS_TO
        CONCT_PSTREG_PAY = GARRETRA.Common.Enumerations.ConfigTags.AG_CONNECT_PSTRG_PAYMENT
        SHOW_TAG_PSTREG = GARRETRA.Common.Enumerations.ConfigTags.AG_SHOW_TAG_PSTREG
        LMT_DAYS = GARRETRA.Common.Enumerations.ConfigTags.AG_LIMIT_DAYS
        SIGN_RECD_CINFIM = GARRETRA.Common.Enumerations.ConfigTags.AG_SIGN_RECD_CONRIM
        PAYMENT_SLIP_TYPE = GARRETRA.Common.Enumerations.ConfigTags.AG_PAY_SLIP_TYPE
        SERVICE_TAX_PERCENT = GARRETRA.Common.Enumerations.ConfigTags.SERVICE_TAX_PERC
        ' The commission challan that the agency payment (055) generates when this is set.
        GEN_SALCHLAN = GARRETRA.Common.Enumerations.ConfigTags.AUTOGENERATE_COMMISSION_INPAYMENT
        SALE_CASHID = GARRETRA.Common.Enumerations.ConfigTags.RT_PARTYID
        SALE_RNDOF2_5 = GARRETRA.Common.Enumerations.ConfigTags.RT_ROUND5RS
        PRNTRON_UPD = GARRETRA.Common.Enumerations.ConfigTags.RT_PRINT_AFTR_UPD
        UNICODE_SORDR = GARRETRA.Common.Enumerations.ConfigTags.RT_UNICODE_SORDER
        COMM_DEL_ZERO = GARRETRA.Common.Enumerations.ConfigTags.AG_DELETE_ZERO_COMM
        ENABLE_PUR_ORDER = GARRETRA.Common.Enumerations.ConfigTags.AG_ENBL_PUR_ORDER
        BLK_SALE_UPD = GARRETRA.Common.Enumerations.ConfigTags.RT_BLK_SALE_UPD
        BLK_SR_UPD = GARRETRA.Common.Enumerations.ConfigTags.RT_BLK_SALE_RETN_UPD
        AG_SHOW_GRAMT_GST = GARRETRA.Common.Enumerations.ConfigTags.AG_SHOW_GRAMT_GST
        AG_SHOW_RDDIS = GARRETRA.Common.Enumerations.ConfigTags.AG_SHOW_RDDIS
        BLK_STK_SALE = GARRETRA.Common.Enumerations.ConfigTags.RT_BLOCK_SALE_NO_STOCK
        AG_CUST_GRP_PAY = GARRETRA.Common.Enumerations.ConfigTags.AG_CUSTMRGRPWISE_PAY
        AG_CLEAR_BILL_PAYDEL = GARRETRA.Common.Enumerations.ConfigTags.AG_RSET_BIL_PAY_DEL
        ''' <summary>
        ''' Read by LoadTags and never written by this part; 005 has no tag of its kind, so it takes
        ''' a number no tag uses and reads as not stored.
        ''' </summary>
        COMPNK = -1
    End Enum

    ''' <summary>
    ''' The config rows' module names (stored as text). NONE stands for any module.
    ''' </summary>
    Friend Enum SASMODULES
        NONE
        _COMMON
        RETAILER_SALES
    End Enum

End Module
