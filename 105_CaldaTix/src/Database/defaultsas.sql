-- defaultsas: one per installation (users, company/year registry, licence, options, report designer).
-- Tables and columns taken from the code's SQL (see /work/shared/db); loaded by db.sh into `defaultsas`.


CREATE TABLE IF NOT EXISTS `usermster` (
  `sysuser` VARCHAR(150) NOT NULL DEFAULT '',
  `uid` INT NOT NULL DEFAULT 0,
  `uimage` VARCHAR(150) NOT NULL DEFAULT '',
  `uloggedin` VARCHAR(150) NOT NULL DEFAULT '',
  `uloggedtime` VARCHAR(150) NOT NULL DEFAULT '',
  `ulogname` VARCHAR(150) NOT NULL DEFAULT '',
  `ulogpass` VARCHAR(150) NOT NULL DEFAULT '',
  `uname` VARCHAR(150) NOT NULL DEFAULT '',
  `upcname` VARCHAR(150) NOT NULL DEFAULT '',
  `utype` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`uid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `existedcompanyinfo` (
  `coayear` VARCHAR(150) NOT NULL DEFAULT '',
  `coid` INT NOT NULL DEFAULT 0,
  `companynature` VARCHAR(255) NULL,
  `coname` VARCHAR(150) NOT NULL DEFAULT '',
  `coshtname` VARCHAR(150) NOT NULL DEFAULT '',
  `databasenme` VARCHAR(150) NOT NULL DEFAULT '',
  `panno` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `visible` TINYINT(1) NOT NULL DEFAULT 1,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `licx` (
  `cf10` VARCHAR(255) NULL,
  `flicx` VARCHAR(255) NULL,
  `exd` VARCHAR(150) NOT NULL DEFAULT '',
  `ext` VARCHAR(150) NOT NULL DEFAULT '',
  `guid` INT NOT NULL DEFAULT 0,
  `key1` VARCHAR(150) NOT NULL DEFAULT '',
  `key2` VARCHAR(255) NULL,
  `od` VARCHAR(150) NOT NULL DEFAULT '',
  `om` VARCHAR(150) NOT NULL DEFAULT '',
  `oy` VARCHAR(150) NOT NULL DEFAULT '',
  `pcopy` INT NOT NULL DEFAULT 0,
  `rdt` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `sasopt` (
  `ac_year` VARCHAR(150) NOT NULL DEFAULT '',
  `co_id` INT NOT NULL DEFAULT 0,
  `id` INT NOT NULL DEFAULT 0,
  `msg_enbl_email` VARCHAR(150) NOT NULL DEFAULT '',
  `msg_enbl_sms` VARCHAR(150) NOT NULL DEFAULT '',
  -- options read by GARRETRA.Options.GetOption; the comment is module;type;caption;list as the
  -- options form (010 appoptfrm) reads it from SHOW FULL COLUMNS
  `AG_COM_POST_PAY` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPAY;BOO;Com post pay;',
  `AG_ITEMWISE_PURCH` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPUR;BOO;Itemwise purch;',
  `AG_SHOW_PURCH_VHR` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPUR;BOO;Show purch vhr;',
  `CO_ADD_NW_ITM_PUR_ENT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPUR;BOO;Add nw itm pur ent;',
  `CO_ADD_NW_ITM_SALECH_ENT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSCH;BOO;Add nw itm salech ent;',
  `CO_ADD_NW_ITM_SALE_ENT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Add nw itm sale ent;',
  `CO_ALIAS_ON_SCHALN` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSCH;BOO;Alias on schaln;',
  `CO_ALSW_AC_TIPS_ENTS` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Alsw ac tips ents;',
  `CO_AUTO_ADDLESS` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Auto addless;',
  `CO_BARCD_ON_BUNDLE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Barcd on bundle;',
  `CO_CARRY_DATA_PREV_ENT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Carry data prev ent;',
  `CO_CHQ_PNT_MODE` VARCHAR(20) NOT NULL DEFAULT 'WINDOWS' COMMENT 'TPAY;STR;Chq pnt mode;WINDOWS|DOS',
  `CO_CODE_MRG_SLE_CHAN` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Code mrg sle chan;',
  `CO_CURRENCY_DEALING` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'GNRL;STR;Currency dealing;',
  `CO_DHARA_PERC_CONN_AL` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'GNRL;DOU;Dhara perc conn al;',
  `CO_ENBL_AUTO_CHQ_AMT_PAY` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPAY;BOO;Enbl auto chq amt pay;',
  `CO_ENBL_EXCNG_DLG` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Enbl excng dlg;',
  `CO_ENBL_MULTI_DHARA` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Enbl multi dhara;',
  `CO_ENBL_MULTI_PCK_RATE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Enbl multi pck rate;',
  `CO_ENBL_REMINDER` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Enbl reminder;',
  `CO_ENBL_VAT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Enbl vat;',
  `CO_EXCNG_RATE` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'GNRL;DOU;Excng rate;',
  `CO_GST_AMT_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Gst amt edit;',
  `CO_INT_ON_CHLNDT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Int on chlndt;',
  `CO_INVN_STRICT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Invn strict;',
  `CO_ITEM_RATE_LEVEL` VARCHAR(20) NOT NULL DEFAULT 'NONE' COMMENT 'GNRL;STR;Item rate level;NONE|ITEMWISE|PARTYWISE',
  `CO_ITMGRP_LISTER` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Itmgrp lister;',
  `CO_ITM_MST_VAT_CHECK` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Itm mst vat check;',
  `CO_ITM_TXT_CHANGE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Itm txt change;',
  `CO_LBLS_PER_ROW` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'GNRL;INT;Lbls per row;',
  `CO_LDGR_COM_OPE_MERGE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Ldgr com ope merge;',
  `CO_LDGR_PUR_1ST` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPUR;BOO;Ldgr pur 1st;',
  `CO_PAY_COWISE_CHQ` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPAY;BOO;Pay cowise chq;',
  `CO_PAY_MNU_AC_EDT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPAY;BOO;Pay mnu ac edt;',
  `CO_PAY_PRE_ADJ` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPAY;BOO;Pay pre adj;',
  `CO_PAY_RG_LIST` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPAY;BOO;Pay rg list;',
  `CO_PAY_SHOW_HINW_BIL` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'IHIN;INT;Pay show hinw bil;',
  `CO_PAY_SHOW_PRINT_DLG` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPAY;BOO;Pay show print dlg;',
  `CO_PAY_VH_CL_DT_SME` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPAY;BOO;Pay vh cl dt sme;',
  `CO_PCKRATE_CONN_AL` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Pckrate conn al;',
  `CO_PCKRATE_PERC_CONN_AL` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'GNRL;DOU;Pckrate perc conn al;',
  `CO_POST_IN_ACCOUNTS` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Post in accounts;',
  `CO_POST_JV_PAY` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPAY;BOO;Post jv pay;',
  `CO_POST_JV_REC` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Post jv rec;',
  `CO_PRNT_BNKLSIP_PG_SIZE` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'PRNT;STR;Prnt bnklsip pg size;',
  `CO_PRNT_SHW_BAR_COD` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'HAND;BOO;Prnt shw bar cod;',
  `CO_PRNT_SHW_CO_LOGO` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'HAND;BOO;Prnt shw co logo;',
  `CO_PRNT_SHW_SIGN_IMG` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'HAND;BOO;Prnt shw sign img;',
  `CO_PRNT_WINPRINT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'PRNT;BOO;Prnt winprint;',
  `CO_PUR_ASK_BILL_CLEAR` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPUR;BOO;Pur ask bill clear;',
  `CO_PUR_MNU_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPUR;BOO;Pur mnu edit;',
  `CO_PUR_PRN_VH` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPUR;BOO;Pur prn vh;',
  `CO_PUR_UPD_SRATE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPUR;BOO;Pur upd srate;',
  `CO_P_RET_LOAD_PBILL` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPRE;BOO;P ret load pbill;',
  `CO_P_RET_MLT_PBILLS` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPRE;BOO;P ret mlt pbills;',
  `CO_P_RET_MNU_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPRE;BOO;P ret mnu edit;',
  `CO_REC_MNU_AC_EDT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TREC;BOO;Rec mnu ac edt;',
  `CO_REC_PAID_CONFM_DLG` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TREC;BOO;Rec paid confm dlg;',
  `CO_REC_POST_VHDT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TREC;BOO;Rec post vhdt;',
  `CO_REC_PRE_ADJ` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TREC;BOO;Rec pre adj;',
  `CO_REC_SHOW_PRINT_DLG` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TREC;BOO;Rec show print dlg;',
  `CO_REC_VH_CL_DT_SME` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TREC;BOO;Rec vh cl dt sme;',
  `CO_REF_VH_SEL_PARTY` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'GNRL;INT;Ref vh sel party;',
  `CO_RELSE_EINV_LOCK` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'GNRL;INT;Relse einv lock;',
  `CO_SALE_AFTR_UPD_NEW_BIL` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale aftr upd new bil;',
  `CO_SALE_BLK_NO_REF` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale blk no ref;',
  `CO_SALE_CHK_DESGIN_MST` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'TSAL;INT;Sale chk desgin mst;',
  `CO_SALE_CNG_BLCH_APER_VH` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale cng blch aper vh;',
  `CO_SALE_CURRENCY_DEALING` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'TSAL;STR;Sale currency dealing;',
  `CO_SALE_DHARA_DAYS` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'TSAL;INT;Sale dhara days;',
  `CO_SALE_ENBL_CATLOG` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale enbl catlog;',
  `CO_SALE_ENBL_EXCNG_DLG` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale enbl excng dlg;',
  `CO_SALE_ENBL_FOLD` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'TSAL;INT;Sale enbl fold;',
  `CO_SALE_ENBL_SLABS` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'TSAL;INT;Sale enbl slabs;',
  `CO_SALE_EXCNG_RATE` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'TSAL;DOU;Sale excng rate;',
  `CO_SALE_EXTRA_AL` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'TSAL;INT;Sale extra al;',
  `CO_SALE_KEEP_BDT_CURRNT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale keep bdt currnt;',
  `CO_SALE_LIST_REMARKS` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale list remarks;',
  `CO_SALE_MNU_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale mnu edit;',
  `CO_SALE_PBILL_LST_ITEM_SRCH` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale pbill lst item srch;',
  `CO_SALE_PNT_AFTR_UPDTE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale pnt aftr updte;',
  `CO_SALE_PRNT_MODE` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'TSAL;STR;Sale prnt mode;',
  `CO_SALE_RATE_FRM_MST` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'TSAL;INT;Sale rate frm mst;',
  `CO_SALE_SELCHALNALITMS` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale selchalnalitms;',
  `CO_SALE_SHOW_EX_ADD` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale show ex add;',
  `CO_SALE_SHOW_LST_ITMGRP` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale show lst itmgrp;',
  `CO_SALE_SHOW_PURC_GAMT_LST` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TPUR;BOO;Sale show purc gamt lst;',
  `CO_SALE_SHOW_SLMAN` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale show slman;',
  `CO_SALE_SHOW_TERMS` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale show terms;',
  `CO_SALE_TRANSP_FRM_MSTR` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale transp frm mstr;',
  `CO_SALE_VH_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sale vh edit;',
  `CO_SBILL_BLK_DAYS` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'TSAL;INT;Sbill blk days;',
  `CO_SCHALN_BLK_DAYS` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'TSCH;INT;Schaln blk days;',
  `CO_SCHLAN_PRN_MODE` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'TSCH;STR;Schlan prn mode;',
  `CO_SCHLN_DEL_FORCE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSCH;BOO;Schln del force;',
  `CO_SET_SUM_SLECHLN` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSCH;BOO;Set sum slechln;',
  `CO_SHOW_BAL_AC_TIPS` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Show bal ac tips;',
  `CO_SHOW_INV_TYPE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Show inv type;',
  `CO_SHOW_PRINT_DLG` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'GNRL;INT;Show print dlg;',
  `CO_SHOW_TAX_TYPE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Show tax type;',
  `CO_SHWALL_GRPCO_BILLS` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'HAND;BOO;Shwall grpco bills;',
  `CO_SMS_INC_BROKER` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Sms inc broker;',
  `CO_SORDER_CAT` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'GNRL;INT;Sorder cat;',
  `CO_SUBITEM_SHW` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'HAND;BOO;Subitem shw;',
  `CO_SYSTEM_SET_PER_FILD` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;System set per fild;',
  `CO_S_RET_LOAD_SBILL` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSRE;BOO;S ret load sbill;',
  `CO_S_RET_MLT_SBILLS` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSRE;BOO;S ret mlt sbills;',
  `CO_S_RET_MNU_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSRE;BOO;S ret mnu edit;',
  `CO_VALIDTE_QCD` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'GNRL;INT;Validte qcd;',
  `EM_HANDWORK_BASE_TYPE` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'HAND;STR;Handwork base type;',
  `EM_JIN_MNU_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'HAND;BOO;Jin mnu edit;',
  `EM_JOUT_MNU_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'HAND;BOO;Jout mnu edit;',
  `EM_SB_HW_OUT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'HAND;BOO;Sb hw out;',
  `RT_BARCD_NOS` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'RETL;INT;Barcd nos;',
  `RT_CR_CRD_BANKID` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'RETL;STR;Cr crd bankid;',
  `RT_DEF_SALE_PARTY` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'TSAL;INT;Def sale party;',
  `RT_NO_ITEMS_SALES` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'TSAL;INT;No items sales;',
  `RT_SMS_SALES` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSAL;BOO;Sms sales;',
  `RT_SPRNT_COPY` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'PRNT;INT;Sprnt copy;',
  `RT_STATIC_AL_1` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'RETL;STR;Static al 1;',
  `RT_STATIC_AL_2` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'RETL;STR;Static al 2;',
  `TR_GRP_MNU_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Grp mnu edit;',
  `TR_GRP_SHOW_PRINT_DLG` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Grp show print dlg;',
  `TR_GRP_WEIGHT_EBLE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Grp weight eble;',
  `TR_GRP_WEIGHT_IDEAL` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'GNRL;DOU;Grp weight ideal;',
  `TR_GRP_WEIGHT_LIMIT` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'GNRL;DOU;Grp weight limit;',
  `TR_GRP_WEIGHT_PARTY_WSE` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'GNRL;BOO;Grp weight party wse;',
  `TR_HIND_BLOK_DT` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'IHIN;INT;Hind blok dt;',
  `TR_HINW_CHALN_TO_BIL` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'IHIN;BOO;Hinw chaln to bil;',
  `TR_JOB_PRINT_MODE` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'HAND;STR;Job print mode;',
  `TR_MIN_DEF_AL_DESC` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'MINW;STR;Min def al desc;',
  `TR_MIN_MNU_AC_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'MINW;BOO;Min mnu ac edit;',
  `TR_MIN_PRN_MODE` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'MINW;STR;Min prn mode;',
  `TR_MIN_SHRTG_CALC` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'MINW;BOO;Min shrtg calc;',
  `TR_MOUT_MNU_AC_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'MOUT;BOO;Mout mnu ac edit;',
  `TR_MOUT_PRN_MODE` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'MOUT;STR;Mout prn mode;',
  `TR_MOUT_STRICT_PVHNO` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'MOUT;BOO;Mout strict pvhno;',
  `TR_MOUT_TAKA_ASC_ORDER` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'MOUT;BOO;Mout taka asc order;',
  `TR_PROD_GRS_WEIGHT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'IPRO;BOO;Prod grs weight;',
  `TR_PROD_MNU_EDIT` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'IPRO;BOO;Prod mnu edit;',
  `TR_SALE_SUBLST_CAL_MODE` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'TSAL;STR;Sale sublst cal mode;',
  `TR_SALE_SUBLST_MODE` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'TSAL;STR;Sale sublst mode;',
  `TR_SET_SBILL_VH_AS_SCHALN` CHAR(1) NOT NULL DEFAULT '0' COMMENT 'TSCH;BOO;Set sbill vh as schaln;',
  PRIMARY KEY (`id`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `webservices` (
  `bal_licx_days` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `blc_app` INT NOT NULL DEFAULT 0,
  `einv_ex_dt` VARCHAR(150) NOT NULL DEFAULT '',
  `einv_hit_cnt` INT NOT NULL DEFAULT 0,
  `einv_hit_max` INT NOT NULL DEFAULT 0,
  `eway_ex_dt` VARCHAR(150) NOT NULL DEFAULT '',
  `eway_hit_cnt` INT NOT NULL DEFAULT 0,
  `eway_hit_max` INT NOT NULL DEFAULT 0,
  `gst_hit_cnt` INT NOT NULL DEFAULT 0,
  `gst_hit_max` INT NOT NULL DEFAULT 0,
  `wapp` INT NOT NULL DEFAULT 0,
  `wapp_dir` VARCHAR(255) NOT NULL DEFAULT '',
  `wapp_docdir` VARCHAR(255) NOT NULL DEFAULT '',
  `wapp_mobile` VARCHAR(150) NOT NULL DEFAULT '',
  `wapp_token` VARCHAR(255) NOT NULL DEFAULT '',
  `reg_app` INT NOT NULL DEFAULT 0,
  `reg_com_id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `sysparam` (
  `pardesc` VARCHAR(150) NOT NULL DEFAULT '',
  `parname` VARCHAR(150) NOT NULL DEFAULT '',
  `parvalue` VARCHAR(150) NOT NULL DEFAULT '',
  KEY `parname` (`parname`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `rep_master` (
  `book` VARCHAR(150) NOT NULL DEFAULT '',
  `group_1` VARCHAR(255) NULL,
  `group_2` VARCHAR(255) NULL,
  `group_3` VARCHAR(255) NULL,
  `rec_type` VARCHAR(20) NOT NULL DEFAULT '',
  `rep_id` INT NOT NULL DEFAULT 0,
  `rep_name` VARCHAR(150) NOT NULL DEFAULT '',
  `summary` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `rep_setup` (
  `col_caption` VARCHAR(255) NULL,
  `col_dtype` VARCHAR(20) NOT NULL DEFAULT '',
  `col_exp_index` INT NOT NULL DEFAULT 0,
  `col_formula` VARCHAR(255) NULL,
  `col_formula_f` VARCHAR(255) NULL,
  `col_index` VARCHAR(255) NULL,
  `col_name` VARCHAR(150) NOT NULL DEFAULT '',
  `col_omit_flag` VARCHAR(150) NOT NULL DEFAULT '',
  `col_repeat` VARCHAR(150) NOT NULL DEFAULT '',
  `col_summ` VARCHAR(255) NULL,
  `col_visible` VARCHAR(255) NULL,
  `col_width` VARCHAR(255) NULL,
  `rep_frm_id` INT NOT NULL DEFAULT 0,
  `rep_id` INT NOT NULL DEFAULT 0,
  `rep_name` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `conature` (
  `descr` VARCHAR(150) NOT NULL DEFAULT '',
  `nature` VARCHAR(150) NOT NULL DEFAULT '',
  `sales_tax` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `repdsg_master` (
  `rep_id` INT NOT NULL DEFAULT 0,
  `rep_tip` VARCHAR(255) NOT NULL DEFAULT '',
  `pg_mrg_top` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pg_mrg_bot` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pg_mrg_lft` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pg_mrg_rgt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pg_pap_name` VARCHAR(255) NOT NULL DEFAULT '',
  `pg_pap_ht` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pg_pap_wd` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pg_ornt` VARCHAR(255) NOT NULL DEFAULT '',
  `opt_src_fltr` VARCHAR(255) NOT NULL DEFAULT '',
  `opt_pr_1` VARCHAR(255) NOT NULL DEFAULT '',
  `opt_sp_2` VARCHAR(255) NOT NULL DEFAULT '',
  `opt_hs_3` VARCHAR(255) NOT NULL DEFAULT '',
  `opt_hc_4` VARCHAR(255) NOT NULL DEFAULT '',
  `opt_sn_5` VARCHAR(255) NOT NULL DEFAULT '',
  `opt_co_6` VARCHAR(255) NOT NULL DEFAULT '',
  `opt_sa_7` VARCHAR(255) NOT NULL DEFAULT '',
  `ac_font` VARCHAR(255) NOT NULL DEFAULT '',
  `ac_alignment` VARCHAR(255) NOT NULL DEFAULT '',
  `body_font` VARCHAR(255) NULL,
  `co_alignment` VARCHAR(255) NULL,
  `co_font` VARCHAR(255) NULL,
  `currcomp` VARCHAR(255) NULL,
  `group1` VARCHAR(255) NULL,
  `group2` VARCHAR(255) NULL,
  `groupchar` VARCHAR(255) NULL,
  `header_alignment` VARCHAR(255) NULL,
  `header_font` VARCHAR(255) NULL,
  `header_text` VARCHAR(150) NOT NULL DEFAULT '',
  `height` VARCHAR(255) NULL,
  `letterfooter` VARCHAR(255) NULL,
  `letterformat` VARCHAR(255) NULL,
  `letterheader` VARCHAR(255) NULL,
  `orderby` VARCHAR(255) NULL,
  `printcompaddr` VARCHAR(150) NOT NULL DEFAULT '',
  `printgrp1type` VARCHAR(20) NOT NULL DEFAULT '',
  `printgrp2type` VARCHAR(20) NOT NULL DEFAULT '',
  `printlinegrp1` VARCHAR(255) NULL,
  `printmstcomp` VARCHAR(255) NULL,
  `printsubcomp` VARCHAR(255) NULL,
  `rep_detailsumm` VARCHAR(255) NULL,
  `rep_name` VARCHAR(150) NOT NULL DEFAULT '',
  `rep_tag` VARCHAR(150) NOT NULL DEFAULT '',
  `reptype_alignment` VARCHAR(255) NULL,
  `reptype_font` VARCHAR(255) NULL,
  `reptype_text` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `whereclause` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `comapnytypemaster` (
  `cotypename` VARCHAR(150) NOT NULL DEFAULT '',
  `mstpass` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `typedescptn` VARCHAR(150) NOT NULL DEFAULT '',
  `userid` INT NOT NULL DEFAULT 0,
  `createdon` DATE NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `cor_wo` (
  `book_id` INT NOT NULL DEFAULT 0,
  `client_id` INT NOT NULL DEFAULT 0,
  `dep_name` VARCHAR(150) NOT NULL DEFAULT '',
  `id` INT NOT NULL DEFAULT 0,
  `mob_no` VARCHAR(150) NOT NULL DEFAULT '',
  `person` VARCHAR(255) NULL,
  `shrt_name` VARCHAR(150) NOT NULL DEFAULT '',
  `wo_doc_file` VARCHAR(255) NULL,
  `wo_dt` DATE NULL,
  `wo_no` VARCHAR(150) NOT NULL DEFAULT '',
  `wo_val_dt` DATE NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `sqlq` (
  `id` INT NOT NULL DEFAULT 0,
  `q_1` TEXT NULL,
  `q_2` TEXT NULL,
  `q_3` TEXT NULL,
  `q_4` TEXT NULL,
  `q_desc` VARCHAR(150) NOT NULL DEFAULT '',
  `rep_id` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `repdsg_child` (
  `trnasid` INT NOT NULL DEFAULT 0,
  `txt_align` VARCHAR(255) NOT NULL DEFAULT '',
  `expr_id` INT NOT NULL DEFAULT 0,
  `showcol` VARCHAR(255) NOT NULL DEFAULT '',
  `acgrp` VARCHAR(255) NULL,
  `col_head` VARCHAR(255) NULL,
  `col_position` VARCHAR(255) NULL,
  `col_wdth` VARCHAR(255) NULL,
  `contsum` VARCHAR(255) NULL,
  `db_expr` VARCHAR(255) NULL,
  `db_fldname` VARCHAR(150) NOT NULL DEFAULT '',
  `dbfldtype` VARCHAR(20) NOT NULL DEFAULT '',
  `fld_name` VARCHAR(150) NOT NULL DEFAULT '',
  `groups` VARCHAR(255) NULL,
  `masters` VARCHAR(255) NULL,
  `menuid` VARCHAR(150) NOT NULL DEFAULT '',
  `org_wdth` VARCHAR(255) NULL,
  `orgfield` VARCHAR(255) NULL,
  `quries` VARCHAR(255) NULL,
  `rep_id` INT NOT NULL DEFAULT 0,
  `repparam` VARCHAR(255) NULL,
  `selected` VARCHAR(255) NULL,
  `show_sum` VARCHAR(255) NULL,
  `summary` VARCHAR(255) NULL,
  `suppress1` VARCHAR(255) NULL,
  `suppress2` VARCHAR(255) NULL,
  `visible` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `schedule` (
  `edate` DATE NULL,
  `lstdate` VARCHAR(150) NOT NULL DEFAULT '',
  `sdate` DATE NULL,
  `sday` VARCHAR(255) NULL,
  `stext` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `gstr1_json` (
  `chksum` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `ctin` VARCHAR(255) NULL,
  `idt` VARCHAR(255) NULL,
  `inum` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `smssend` (
  `acid` INT NOT NULL DEFAULT 0,
  `acname` VARCHAR(150) NOT NULL DEFAULT '',
  `acyear` VARCHAR(255) NULL,
  `coid` INT NOT NULL DEFAULT 0,
  `email` VARCHAR(150) NOT NULL DEFAULT '',
  `fstamp` DATETIME NULL,
  `id` INT NOT NULL DEFAULT 0,
  `menutype` INT NOT NULL DEFAULT 0,
  `mobile` VARCHAR(150) NOT NULL DEFAULT '',
  `msg` VARCHAR(150) NOT NULL DEFAULT '',
  `mstat` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `trtype` VARCHAR(150) NOT NULL DEFAULT '',
  `tstamp` VARCHAR(150) NULL,
  `userid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `companyindex` (
  `exp_xl` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `contacts` (
  `c_add1` VARCHAR(255) NULL,
  `c_add2` VARCHAR(255) NULL,
  `c_mob1` VARCHAR(150) NOT NULL DEFAULT '',
  `c_name` VARCHAR(150) NOT NULL DEFAULT '',
  `id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `gstr1_json_print` (
  `accval` VARCHAR(255) NULL,
  `bdt` VARCHAR(255) NULL,
  `bno` VARCHAR(150) NOT NULL DEFAULT '',
  `camt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `csamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `etype` VARCHAR(20) NOT NULL DEFAULT '',
  `gstin` VARCHAR(150) NOT NULL DEFAULT '',
  `gstr_mnth` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `iamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `invval` VARCHAR(255) NULL,
  `jsn_mnth` VARCHAR(255) NULL,
  `party` VARCHAR(255) NULL,
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rcm` VARCHAR(255) NULL,
  `samt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `srno` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prn_default` (
  `coid` INT NOT NULL DEFAULT 0,
  `menutype` INT NOT NULL DEFAULT 0,
  `prn_name` VARCHAR(150) NOT NULL DEFAULT '',
  `prn_type` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `usdkeys` (
  `guid` INT NOT NULL DEFAULT 0,
  `id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `cor_wo_shrt` (
  `ac_year` VARCHAR(255) NULL,
  `amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `db_name` VARCHAR(150) NOT NULL DEFAULT '',
  `description` VARCHAR(150) NOT NULL DEFAULT '',
  `gst_perc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `gst_slab` VARCHAR(150) NOT NULL DEFAULT '',
  `gst_slb_id` INT NOT NULL DEFAULT 0,
  `hsn` VARCHAR(255) NULL,
  `id` VARCHAR(150) NOT NULL DEFAULT '',
  `qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `service_no` VARCHAR(150) NOT NULL DEFAULT '',
  `srno` INT NOT NULL DEFAULT 0,
  `unit` VARCHAR(255) NULL,
  `wo_id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `cor_wo_sub` (
  `act_code` VARCHAR(20) NOT NULL DEFAULT '',
  `amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `description` VARCHAR(150) NOT NULL DEFAULT '',
  `id` VARCHAR(150) NOT NULL DEFAULT '',
  `item_id` INT NOT NULL DEFAULT 0,
  `qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `service_no` VARCHAR(150) NOT NULL DEFAULT '',
  `srno` INT NOT NULL DEFAULT 0,
  `unit` VARCHAR(255) NULL,
  `wo_id` INT NOT NULL DEFAULT 0,
  `wo_shrt_id` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `email` (
  `cname` VARCHAR(150) NOT NULL DEFAULT '',
  `coid` INT NOT NULL DEFAULT 0,
  `mailid` INT NOT NULL DEFAULT 0,
  `passw` VARCHAR(255) NULL,
  `smtp` VARCHAR(255) NULL,
  `smtp_auth` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `smtp_port` VARCHAR(255) NULL,
  `ssl_req` DECIMAL(15,3) NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `usersub` (
  `addnew` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `edit` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `keyid` INT NOT NULL DEFAULT 0,
  `remove` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `trtype` VARCHAR(150) NOT NULL DEFAULT '',
  `uid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `app_track` (
  -- no columns seen in code (SELECT * only or dynamic)
  `TrnasID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TrnasID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- The company form (017 compmstform) runs on defaultsas until a year is chosen: it lists states
-- and cities from here and adds each new city here too (Insert_City).
CREATE TABLE IF NOT EXISTS `config` (
  `coid` INT NOT NULL DEFAULT 0,
  `tagid` INT NOT NULL DEFAULT 0,
  `tagname` VARCHAR(150) NOT NULL DEFAULT '',
  `tagvalue` VARCHAR(255) NOT NULL DEFAULT '',
  `tagcaption` VARCHAR(255) NOT NULL DEFAULT '',
  `module` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `citymaster` (
  `TrnasID` INT NOT NULL DEFAULT 0,
  `CityName` VARCHAR(150) NOT NULL DEFAULT '',
  `UserID` INT NOT NULL DEFAULT 0,
  `CreatedOn` DATE NULL,
  PRIMARY KEY (`TrnasID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `statemaster` (
  `TrnasID` INT NOT NULL DEFAULT 0,
  `StName` VARCHAR(150) NOT NULL DEFAULT '',
  `ST_CODE` VARCHAR(20) NOT NULL DEFAULT '',
  `STCODE` VARCHAR(20) NOT NULL DEFAULT '',
  PRIMARY KEY (`TrnasID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;


-- GARRETRA.Options.GetOption.EnableEmailBill reads messaging through Fetch("defaultsas").
CREATE TABLE IF NOT EXISTS `messaging` (
  `billmailing` VARCHAR(255) NULL,
  `coid` INT NOT NULL DEFAULT 0,
  `coname` VARCHAR(150) NOT NULL DEFAULT '',
  `cophone` VARCHAR(150) NOT NULL DEFAULT '',
  `defcredntial` VARCHAR(255) NULL,
  `elssl` VARCHAR(255) NULL,
  `email` VARCHAR(150) NOT NULL DEFAULT '',
  `emailenbl` VARCHAR(150) NOT NULL DEFAULT '',
  `inmailserver` VARCHAR(150) NOT NULL DEFAULT '',
  `inmsport` VARCHAR(150) NOT NULL DEFAULT '',
  `outmailserver` VARCHAR(150) NOT NULL DEFAULT '',
  `outmsport` VARCHAR(150) NOT NULL DEFAULT '',
  `outmstype` VARCHAR(150) NOT NULL DEFAULT '',
  `passw` VARCHAR(150) NOT NULL DEFAULT '',
  `smsenbl` VARCHAR(255) NULL,
  `smtprescheck` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `username` VARCHAR(150) NOT NULL DEFAULT '',
  `yrname` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- The backup folders that Tools > Backup remembers (063 xtraBackUp reads and writes it through defaultsas).
CREATE TABLE IF NOT EXISTS `sysdef` (
  `ato_backup_dir` VARCHAR(255) NULL,
  `lst_backup_dir` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- ======================= rows the start needs =======================
-- One webservices row: GetBlockApp reads blc_app (0 = not blocked), the hit counters are
-- read and updated in place.
INSERT IGNORE INTO `webservices` (`blc_app`,`reg_app`,`reg_com_id`) SELECT 0,0,0 FROM DUAL
  WHERE NOT EXISTS (SELECT 1 FROM `webservices`);

-- The two default users, as 063 ucCleanData/FluDesgDevOption reset them. Their passwords are
-- hidden in the code, so the vendor user's ulogpass is left empty (no sign-in until it is set
-- through the user manager), and admin's is the empty password.
-- '6ZRg8H5crXs=' = New GARRETRA.Core.Users().EncryptPassword(""): admin signs in with no password.
INSERT IGNORE INTO `usermster` (`uid`,`uname`,`ulogname`,`ulogpass`,`uimage`,`utype`,`sysuser`) VALUES
  (1,'GARRETRA','garretra','','garretra.png','GARRETRA','1'),
  (2,'ADMIN','admin','6ZRg8H5crXs=','admin.png','ADMINISTRATORS','0');

-- Company natures, as 063 ucCleanData resets them (read by the company form and new year).
INSERT IGNORE INTO `conature` (`TrnasID`,`nature`,`descr`,`SALES_TAX`) VALUES
  (1,'AGENCY','Modules for agencies','false'),
  (2,'COMMON ACCOUNTS','Modules for simple accounts','false'),
  (3,'TRADERS','Modules for cloth traders','false'),
  (4,'EMBROIDERY','Modules for embroidery business','false'),
  (5,'ENGINEERING','Modules for engineering','false'),
  (6,'RETAILERS','Modules for retail business','false'),
  (7,'ASSOCIATION','Modules for associations or trusts','false');

-- The field lists of the bill designer (044 PrintSamples): each row's query, run with a false
-- condition, gives the fields of one data source (master, items, add/less, vouchers...).
INSERT IGNORE INTO `sqlq` (`id`,`q_1`,`q_2`,`q_3`,`q_4`,`q_desc`,`rep_id`) VALUES
  (1,'SELECT billmaster.*, accountmaster.AcName AS PARTYNAME, accountmaster.AcFlatNo AS PARTYADD1, accountmaster.AcStreetRd AS PARTYADD2, accountmaster.CityName AS PARTYCITY','FROM billmaster LEFT JOIN accountmaster ON accountmaster.TrnasID = billmaster.actrnasid WHERE 1 = 1','','','Master','0'),
  (2,'SELECT btrans.*','FROM btrans WHERE 1 = 1','','','btrans','0'),
  (3,'SELECT ctrans.*','FROM ctrans WHERE 1 = 1','ORDER BY ctrans.srno','','ctrans','0'),
  (4,'SELECT takadetails.*','FROM takadetails WHERE 1 = 1','','','TakaDetails','0'),
  (5,'SELECT takainwarddet_view.*','FROM takainwarddet_view WHERE 1 = 1','','','takainwarddet_view','0'),
  (6,'SELECT takaoutwarddet_view.*','FROM takaoutwarddet_view WHERE 1 = 1','','','TakaOutwardDet_view','0'),
  (7,'SELECT b.*','FROM bill_add_less_trans b WHERE 1 = 1','ORDER BY b.srno','','AddLessMst','0'),
  (8,'SELECT journaltrn.*','FROM journaltrn WHERE 1 = 1','','','journaltrn','0'),
  (9,'SELECT journaltrn_trans.*, accountmaster.AcName AS ACNAME','FROM journaltrn_trans LEFT JOIN accountmaster ON accountmaster.TrnasID = journaltrn_trans.partyacid WHERE 1 = 1','ORDER BY journaltrn_trans.srno','','jourdet','0'),
  (10,'SELECT recdtrn.*, accountmaster.AcName AS PARTY','FROM recdtrn LEFT JOIN accountmaster ON accountmaster.TrnasID = recdtrn.actransid WHERE 1 = 1','','','RecPayMst','0'),
  (11,'SELECT recdtrn_trans.*','FROM recdtrn_trans_view AS recdtrn_trans WHERE 1 = 1','ORDER BY recdtrn_trans.SRNO','','recdtrn_trans_view','0'),
  (12,'SELECT a.*','FROM productionmst a WHERE 1 = 1','','','ProductionMst','0'),
  (13,'SELECT accountmaster.*','FROM accountmaster WHERE 1 = 1','','','AccountMaster','0'),
  (14,'SELECT s.*','FROM salepurchsumdet s JOIN billmaster b ON b.TrnasID = s.BILLID WHERE 1 = 1','','','SalePurchSumDet','0');

-- The report types of the report designer (046 Designer, Masters > Designer): one per report group
-- of the menus, rep_id being the group's menu tag (Final Reports > Account Ledger 4002, Day Book 4003,
-- Pending List 4004, VAT Register 4011, Account Master 4021, Daily Payment 4022, Bill Transactions
-- 4024, Statement of Accounts 4025, TDS Register 4026, Processing Ageing Analysis 4030, Cash Report
-- 4031; Inventory Reports > Grey Reports 4015, Mill Outward 4016, Mill Inward 4017, Mill Taka-wise
-- 4020, Finish Stock 4028, Grey Stock 4029, Jobwork Pending 4033; Agency > Register of Account 4013,
-- Pending List 4040). A designed report is saved with rep_tag = rep_id and listed under its group.
-- The report runs q_1 q_2 [and its conditions] q_3 [order by its columns,] q_4 in the year database:
-- q_2 ends in a WHERE, q_4 is a lower-case "order by"; each column of q_1 is followed by the field
-- it comes from in /*...*/, which the designer keeps as the column's source for conditions and order.
INSERT IGNORE INTO `sqlq` (`id`,`q_1`,`q_2`,`q_3`,`q_4`,`q_desc`,`rep_id`) VALUES
  (15,'SELECT a.acname AS `ACCOUNT` /*a.acname*/, g.acdate AS `DATE` /*g.acdate*/, m.menudesc AS `BOOK` /*m.menudesc*/, g.voucherno AS `VOUCHER` /*g.voucherno*/, g.dramount AS `DEBIT` /*g.dramount*/, g.cramount AS `CREDIT` /*g.cramount*/','FROM garretra g LEFT JOIN accountmaster a ON a.trnasid = g.actrnasid LEFT JOIN menumaster m ON m.menutype = g.menutype WHERE 1 = 1','','order by a.acname, g.acdate, g.trnasid','Account Ledger','4002'),
  (16,'SELECT g.acdate AS `DATE` /*g.acdate*/, m.menudesc AS `BOOK` /*m.menudesc*/, g.voucherno AS `VOUCHER` /*g.voucherno*/, a.acname AS `ACCOUNT` /*a.acname*/, g.dramount AS `DEBIT` /*g.dramount*/, g.cramount AS `CREDIT` /*g.cramount*/','FROM garretra g LEFT JOIN accountmaster a ON a.trnasid = g.actrnasid LEFT JOIN menumaster m ON m.menutype = g.menutype WHERE 1 = 1','','order by g.acdate, g.trnasid','Day Book','4003'),
  (17,'SELECT b.billdate AS `DATE` /*b.billdate*/, b.bill AS `BILL` /*b.bill*/, a.acname AS `PARTY` /*a.acname*/, b.netamount AS `AMOUNT` /*b.netamount*/, b.recpayamount AS `RECEIVED` /*b.recpayamount*/, b.netamount - b.recpayamount AS `PENDING` /*b.netamount - b.recpayamount*/','FROM billmaster b LEFT JOIN accountmaster a ON a.trnasid = b.actrnasid WHERE b.menutype BETWEEN 101 AND 299 AND b.netamount <> b.recpayamount','','order by a.acname, b.billdate','Pending List','4004'),
  (18,'SELECT b.billdate AS `DATE` /*b.billdate*/, b.bill AS `BILL` /*b.bill*/, a.acname AS `PARTY` /*a.acname*/, b.taxble_amt AS `TAXABLE` /*b.taxble_amt*/, b.cgst_amt AS `CGST` /*b.cgst_amt*/, b.sgst_amt AS `SGST` /*b.sgst_amt*/, b.igst_amt AS `IGST` /*b.igst_amt*/, b.netamount AS `AMOUNT` /*b.netamount*/','FROM billmaster b LEFT JOIN accountmaster a ON a.trnasid = b.actrnasid WHERE b.menutype BETWEEN 101 AND 299','','order by b.billdate, b.trnasid','VAT Register','4011'),
  (19,'SELECT a.acname AS `ACCOUNT` /*a.acname*/, a.accode AS `CODE` /*a.accode*/, a.acgpname AS `GROUP` /*a.acgpname*/, a.acflatno AS `ADDRESS` /*a.acflatno*/, a.cityname AS `CITY` /*a.cityname*/, a.acexiseno AS `GSTIN` /*a.acexiseno*/','FROM accountmaster a WHERE 1 = 1','','order by a.acname','Account Master','4021'),
  (20,'SELECT g.acdate AS `DATE` /*g.acdate*/, g.voucherno AS `VOUCHER` /*g.voucherno*/, a.acname AS `PARTY` /*a.acname*/, g.chequeno AS `CHEQUE` /*g.chequeno*/, g.dramount AS `AMOUNT` /*g.dramount*/','FROM garretra g LEFT JOIN accountmaster a ON a.trnasid = g.actrnasid LEFT JOIN menumaster m ON m.menutype = g.menutype WHERE g.menutype BETWEEN 301 AND 399 AND g.dramount <> 0','','order by g.acdate, g.trnasid','Daily Payment','4022'),
  (21,'SELECT b.billdate AS `DATE` /*b.billdate*/, b.bill AS `BILL` /*b.bill*/, a.acname AS `PARTY` /*a.acname*/, t.desc1 AS `ITEM` /*t.desc1*/, t.pcs AS `PCS` /*t.pcs*/, t.qty AS `QTY` /*t.qty*/, t.rate AS `RATE` /*t.rate*/, t.amount AS `AMOUNT` /*t.amount*/','FROM billmaster b INNER JOIN btrans t ON t.billtransid = b.trnasid LEFT JOIN accountmaster a ON a.trnasid = b.actrnasid WHERE 1 = 1','','order by b.billdate, b.trnasid, t.trnasid','Bill Transactions','4024'),
  (22,'SELECT a.acname AS `ACCOUNT` /*a.acname*/, g.acdate AS `DATE` /*g.acdate*/, g.voucherno AS `VOUCHER` /*g.voucherno*/, g.bill AS `BILL` /*g.bill*/, g.dramount AS `DEBIT` /*g.dramount*/, g.cramount AS `CREDIT` /*g.cramount*/','FROM garretra g LEFT JOIN accountmaster a ON a.trnasid = g.actrnasid LEFT JOIN menumaster m ON m.menutype = g.menutype WHERE 1 = 1','','order by a.acname, g.acdate, g.trnasid','Statement of Accounts','4025'),
  (23,'SELECT g.acdate AS `DATE` /*g.acdate*/, a.acname AS `ACCOUNT` /*a.acname*/, g.tdschalno AS `CHALLAN` /*g.tdschalno*/, g.tdschaldt AS `CHDATE` /*g.tdschaldt*/, g.dramount AS `DEBIT` /*g.dramount*/, g.cramount AS `CREDIT` /*g.cramount*/','FROM garretra g LEFT JOIN accountmaster a ON a.trnasid = g.actrnasid LEFT JOIN menumaster m ON m.menutype = g.menutype WHERE g.tdschalno <> ''''','','order by g.acdate, g.trnasid','TDS Register','4026'),
  (24,'SELECT b.billdate AS `DATE` /*b.billdate*/, b.bill AS `CHALLAN` /*b.bill*/, a.acname AS `MILL` /*a.acname*/, b.tot_pcs AS `PCS` /*b.tot_pcs*/, b.tot_qty AS `QTY` /*b.tot_qty*/, DATEDIFF(CURDATE(), b.billdate) AS `DAYS` /*DATEDIFF(CURDATE(), b.billdate)*/','FROM billmaster b LEFT JOIN accountmaster a ON a.trnasid = b.actrnasid WHERE b.menutype BETWEEN 3201 AND 3299','','order by b.billdate, b.trnasid','Processing Ageing Analysis','4030'),
  (25,'SELECT g.acdate AS `DATE` /*g.acdate*/, m.menudesc AS `BOOK` /*m.menudesc*/, g.voucherno AS `VOUCHER` /*g.voucherno*/, r.acname AS `PARTY` /*r.acname*/, g.dramount AS `RECEIPT` /*g.dramount*/, g.cramount AS `PAYMENT` /*g.cramount*/','FROM garretra g LEFT JOIN accountmaster a ON a.trnasid = g.actrnasid LEFT JOIN menumaster m ON m.menutype = g.menutype LEFT JOIN accountmaster r ON r.trnasid = g.refactrnasid WHERE a.acgpname = ''CASH-IN-HAND''','','order by g.acdate, g.trnasid','Cash Report','4031'),
  (26,'SELECT b.billdate AS `DATE` /*b.billdate*/, b.bill AS `BILL` /*b.bill*/, a.acname AS `PARTY` /*a.acname*/, t.desc1 AS `ITEM` /*t.desc1*/, t.pcs AS `PCS` /*t.pcs*/, t.qty AS `QTY` /*t.qty*/, t.amount AS `AMOUNT` /*t.amount*/','FROM billmaster b INNER JOIN btrans t ON t.billtransid = b.trnasid LEFT JOIN accountmaster a ON a.trnasid = b.actrnasid WHERE b.menutype BETWEEN 1101 AND 1199','','order by b.billdate, b.trnasid, t.trnasid','Grey Reports','4015'),
  (27,'SELECT b.billdate AS `DATE` /*b.billdate*/, b.bill AS `CHALLAN` /*b.bill*/, a.acname AS `MILL` /*a.acname*/, t.desc1 AS `ITEM` /*t.desc1*/, t.pcs AS `PCS` /*t.pcs*/, t.qty AS `QTY` /*t.qty*/','FROM billmaster b INNER JOIN btrans t ON t.billtransid = b.trnasid LEFT JOIN accountmaster a ON a.trnasid = b.actrnasid WHERE b.menutype BETWEEN 3201 AND 3299','','order by b.billdate, b.trnasid, t.trnasid','Mill Outward Reports','4016'),
  (28,'SELECT b.billdate AS `DATE` /*b.billdate*/, b.bill AS `CHALLAN` /*b.bill*/, a.acname AS `MILL` /*a.acname*/, t.desc1 AS `ITEM` /*t.desc1*/, t.pcs AS `PCS` /*t.pcs*/, t.qty AS `QTY` /*t.qty*/','FROM billmaster b INNER JOIN btrans t ON t.billtransid = b.trnasid LEFT JOIN accountmaster a ON a.trnasid = b.actrnasid WHERE b.menutype BETWEEN 4101 AND 4199','','order by b.billdate, b.trnasid, t.trnasid','Mill Inward Reports','4017'),
  (29,'SELECT b.billdate AS `DATE` /*b.billdate*/, b.bill AS `CHALLAN` /*b.bill*/, a.acname AS `MILL` /*a.acname*/, k.takano AS `TAKA` /*k.takano*/, k.pcs AS `PCS` /*k.pcs*/, k.qty AS `QTY` /*k.qty*/','FROM takas k INNER JOIN billmaster b ON b.trnasid = k.billid LEFT JOIN accountmaster a ON a.trnasid = b.actrnasid WHERE b.menutype BETWEEN 3201 AND 4199','','order by b.billdate, b.trnasid, k.trnasid','Mill Taka-wise Details','4020'),
  (30,'SELECT i.itemname AS `ITEM` /*i.itemname*/, i.gpname AS `GROUP` /*i.gpname*/, SUM(t.pqty) AS `INWARD` /*SUM(t.pqty)*/, SUM(t.sqty) AS `OUTWARD` /*SUM(t.sqty)*/, SUM(t.pqty - t.sqty) AS `STOCK` /*SUM(t.pqty - t.sqty)*/','FROM btrans t INNER JOIN billmaster b ON b.trnasid = t.billtransid INNER JOIN itemmaster i ON i.trnasid = t.itemcode WHERE b.menutype NOT BETWEEN 1101 AND 3299','group by i.trnasid','order by i.itemname','Finish Stock','4028'),
  (31,'SELECT i.itemname AS `ITEM` /*i.itemname*/, i.gpname AS `GROUP` /*i.gpname*/, SUM(t.pqty) AS `INWARD` /*SUM(t.pqty)*/, SUM(t.sqty) AS `OUTWARD` /*SUM(t.sqty)*/, SUM(t.pqty - t.sqty) AS `STOCK` /*SUM(t.pqty - t.sqty)*/','FROM btrans t INNER JOIN billmaster b ON b.trnasid = t.billtransid INNER JOIN itemmaster i ON i.trnasid = t.itemcode WHERE b.menutype BETWEEN 1101 AND 3299','group by i.trnasid','order by i.itemname','Grey Stock','4029'),
  (32,'SELECT b.billdate AS `DATE` /*b.billdate*/, b.bill AS `CHALLAN` /*b.bill*/, a.acname AS `PARTY` /*a.acname*/, t.desc1 AS `ITEM` /*t.desc1*/, t.pcs AS `PCS` /*t.pcs*/, t.qty AS `QTY` /*t.qty*/, t.rpcs AS `RECEIVED` /*t.rpcs*/, t.pcs - t.rpcs AS `PENDING` /*t.pcs - t.rpcs*/','FROM billmaster b INNER JOIN btrans t ON t.billtransid = b.trnasid LEFT JOIN accountmaster a ON a.trnasid = b.actrnasid WHERE b.menutype BETWEEN 5201 AND 5299 AND t.pcs <> t.rpcs','','order by b.billdate, b.trnasid, t.trnasid','Jobwork Pending','4033'),
  (33,'SELECT g.acdate AS `DATE` /*g.acdate*/, g.voucherno AS `VOUCHER` /*g.voucherno*/, g.bill AS `BILL` /*g.bill*/, a.acname AS `ACCOUNT` /*a.acname*/, r.acname AS `PARTY` /*r.acname*/, g.dramount AS `DEBIT` /*g.dramount*/, g.cramount AS `CREDIT` /*g.cramount*/','FROM garretra_agency g LEFT JOIN accountmaster a ON a.trnasid = g.actrnasid LEFT JOIN accountmaster r ON r.trnasid = g.refactrnasid WHERE 1 = 1','','order by g.acdate, g.trnasid','Agency Register of Account','4013'),
  (34,'SELECT b.billdate AS `DATE` /*b.billdate*/, b.bill AS `BILL` /*b.bill*/, a.acname AS `SUPPLIER` /*a.acname*/, c.acname AS `CUSTOMER` /*c.acname*/, b.netamount AS `AMOUNT` /*b.netamount*/, b.recpayamount AS `PAID` /*b.recpayamount*/, b.netamount - b.recpayamount AS `PENDING` /*b.netamount - b.recpayamount*/','FROM billmaster b LEFT JOIN accountmaster a ON a.trnasid = b.mnuactransid LEFT JOIN accountmaster c ON c.trnasid = b.actrnasid WHERE b.menutype = 10001 AND b.netamount <> b.recpayamount','','order by a.acname, b.billdate','Agency Pending List','4040');

-- Keys the schema sync adds to defaultsas (025 SyncSchema.CreateIndex).
ALTER TABLE `gstr1_json` ADD INDEX IF NOT EXISTS `ctin` (`ctin`), ADD INDEX IF NOT EXISTS `idt` (`idt`), ADD INDEX IF NOT EXISTS `chksum` (`chksum`);

-- States with their GST state codes (st_code is compared between company and party state in
-- the GST reports; the company form only accepts a listed state).
INSERT IGNORE INTO `statemaster` (`TrnasID`,`StName`,`ST_CODE`,`STCODE`) VALUES
  (1,'JAMMU AND KASHMIR','01','01'),
  (2,'HIMACHAL PRADESH','02','02'),
  (3,'PUNJAB','03','03'),
  (4,'CHANDIGARH','04','04'),
  (5,'UTTARAKHAND','05','05'),
  (6,'HARYANA','06','06'),
  (7,'DELHI','07','07'),
  (8,'RAJASTHAN','08','08'),
  (9,'UTTAR PRADESH','09','09'),
  (10,'BIHAR','10','10'),
  (11,'SIKKIM','11','11'),
  (12,'ARUNACHAL PRADESH','12','12'),
  (13,'NAGALAND','13','13'),
  (14,'MANIPUR','14','14'),
  (15,'MIZORAM','15','15'),
  (16,'TRIPURA','16','16'),
  (17,'MEGHALAYA','17','17'),
  (18,'ASSAM','18','18'),
  (19,'WEST BENGAL','19','19'),
  (20,'JHARKHAND','20','20'),
  (21,'ODISHA','21','21'),
  (22,'CHHATTISGARH','22','22'),
  (23,'MADHYA PRADESH','23','23'),
  (24,'GUJARAT','24','24'),
  (25,'DADRA AND NAGAR HAVELI AND DAMAN AND DIU','26','26'),
  (26,'MAHARASHTRA','27','27'),
  (27,'KARNATAKA','29','29'),
  (28,'GOA','30','30'),
  (29,'LAKSHADWEEP','31','31'),
  (30,'KERALA','32','32'),
  (31,'TAMIL NADU','33','33'),
  (32,'PUDUCHERRY','34','34'),
  (33,'ANDAMAN AND NICOBAR ISLANDS','35','35'),
  (34,'TELANGANA','36','36'),
  (35,'ANDHRA PRADESH','37','37'),
  (36,'LADAKH','38','38'),
  (37,'OTHER TERRITORY','97','97');


-- Stored procedures that the entry screens call by name (CommandType.StoredProcedure).
-- Parameters are named as the callers add them; an Insert_/Update_ procedure writes the column
-- that its parameter names. Routines keep the program's sql-mode less STRICT_TRANS_TABLES: the
-- screens send '' for empty numeric cells and fixed placeholder dates, which go in as 0/the date.
SET @OLD_SQL_MODE = @@SQL_MODE;
SET SQL_MODE = 'NO_AUTO_CREATE_USER,NO_ENGINE_SUBSTITUTION';
DELIMITER $$

DROP PROCEDURE IF EXISTS `Insert_City`$$
CREATE PROCEDURE `Insert_City`(IN pTrnasID INT,
  IN pCityName VARCHAR(150),
  IN pUserID INT,
  IN pCreatedOn DATE)
BEGIN
  INSERT INTO `citymaster` (`trnasid`, `cityname`, `userid`, `createdon`)
  VALUES (pTrnasID, pCityName, pUserID, pCreatedOn);
END$$

DROP PROCEDURE IF EXISTS `Insert_CompanyType`$$
CREATE PROCEDURE `Insert_CompanyType`(IN pTrnasID INT,
  IN pCoTypeName VARCHAR(150),
  IN pTypeDescptn VARCHAR(150),
  IN pUserID INT,
  IN pCreatedOn DATE)
BEGIN
  INSERT INTO `comapnytypemaster` (`trnasid`, `cotypename`, `typedescptn`, `userid`, `createdon`)
  VALUES (pTrnasID, pCoTypeName, pTypeDescptn, pUserID, pCreatedOn);
END$$

DROP PROCEDURE IF EXISTS `Insert_ExistedCompanies`$$
CREATE PROCEDURE `Insert_ExistedCompanies`(IN pTrnasID INT,
  IN pCoName VARCHAR(150),
  IN pCoShtName VARCHAR(150),
  IN pCoID INT,
  IN pCoAYear VARCHAR(150),
  IN pDatabaseNme VARCHAR(150),
  IN pPANNo VARCHAR(150),
  IN pCompanyNature VARCHAR(255))
BEGIN
  INSERT INTO `existedcompanyinfo` (`trnasid`, `coname`, `coshtname`, `coid`, `coayear`, `databasenme`, `panno`, `companynature`)
  VALUES (pTrnasID, pCoName, pCoShtName, pCoID, pCoAYear, pDatabaseNme, pPANNo, pCompanyNature);
END$$

DROP PROCEDURE IF EXISTS `Insert_messaging`$$
CREATE PROCEDURE `Insert_messaging`(IN pTrnasID INT,
  IN pyrname VARCHAR(150),
  IN pemail VARCHAR(150),
  IN pinmailserver VARCHAR(150),
  IN pinmsport VARCHAR(150),
  IN poutmailserver VARCHAR(150),
  IN poutmsport VARCHAR(150),
  IN pusername VARCHAR(150),
  IN ppassw VARCHAR(150),
  IN pelssl VARCHAR(255),
  IN pdefcredntial VARCHAR(255),
  IN pcoid INT,
  IN pconame VARCHAR(150),
  IN pcophone VARCHAR(150),
  IN pemailenbl VARCHAR(150),
  IN pSMTPRescheck VARCHAR(255),
  IN psmsenbl VARCHAR(255),
  IN poutmstype VARCHAR(150),
  IN pbillmailing VARCHAR(255))
BEGIN
  INSERT INTO `messaging` (`trnasid`, `yrname`, `email`, `inmailserver`, `inmsport`, `outmailserver`, `outmsport`, `username`, `passw`, `elssl`, `defcredntial`, `coid`, `coname`, `cophone`, `emailenbl`, `smtprescheck`, `smsenbl`, `outmstype`, `billmailing`)
  VALUES (pTrnasID, pyrname, pemail, pinmailserver, pinmsport, poutmailserver, poutmsport, pusername, ppassw, pelssl, pdefcredntial, pcoid, pconame, pcophone, pemailenbl, pSMTPRescheck, psmsenbl, poutmstype, pbillmailing);
END$$

DROP PROCEDURE IF EXISTS `insert_rep_dsg`$$
CREATE PROCEDURE `insert_rep_dsg`(IN prep_id INT,
  IN prep_name VARCHAR(150),
  IN prep_tag VARCHAR(150),
  IN prep_tip VARCHAR(255),
  IN ppg_mrg_top DECIMAL(15,3),
  IN ppg_mrg_bot DECIMAL(15,3),
  IN ppg_mrg_lft DECIMAL(15,3),
  IN ppg_mrg_rgt DECIMAL(15,3),
  IN ppg_pap_name VARCHAR(255),
  IN ppg_pap_ht DECIMAL(15,3),
  IN ppg_pap_wd DECIMAL(15,3),
  IN ppg_ornt VARCHAR(255),
  IN popt_src_fltr VARCHAR(255),
  IN popt_pr_1 VARCHAR(255),
  IN popt_sp_2 VARCHAR(255),
  IN popt_hs_3 VARCHAR(255),
  IN popt_hc_4 VARCHAR(255),
  IN popt_sn_5 VARCHAR(255),
  IN popt_co_6 VARCHAR(255),
  IN popt_sa_7 VARCHAR(255),
  IN pco_font VARCHAR(255),
  IN pco_alignment VARCHAR(255),
  IN pac_font VARCHAR(255),
  IN pac_alignment VARCHAR(255),
  IN preptype_font VARCHAR(255),
  IN preptype_alignment VARCHAR(255),
  IN preptype_text VARCHAR(150),
  IN pbody_font VARCHAR(255),
  IN pheader_font VARCHAR(255),
  IN pheader_alignment VARCHAR(255),
  IN pheader_text VARCHAR(150),
  IN prep_DetailSumm VARCHAR(255),
  IN pPrintCompAddr VARCHAR(150),
  IN pPrintMstComp VARCHAR(255),
  IN pPrintSubComp VARCHAR(255),
  IN pLetterFormat VARCHAR(255),
  IN pCurrComp VARCHAR(255),
  IN pGroup1 VARCHAR(255),
  IN pGroup2 VARCHAR(255),
  IN pHeight VARCHAR(255),
  IN pGroupChar VARCHAR(255),
  IN pPrintLineGrp1 VARCHAR(255),
  IN pPrintGrp1Type VARCHAR(20),
  IN pPrintGrp2Type VARCHAR(20),
  IN pOrderBy VARCHAR(255),
  IN pWhereClause VARCHAR(255),
  IN pLetterHeader VARCHAR(255),
  IN pLetterFooter VARCHAR(255))
BEGIN
  INSERT INTO `repdsg_master` (`trnasid`, `rep_id`, `rep_name`, `rep_tag`, `rep_tip`, `pg_mrg_top`, `pg_mrg_bot`, `pg_mrg_lft`, `pg_mrg_rgt`, `pg_pap_name`, `pg_pap_ht`, `pg_pap_wd`, `pg_ornt`, `opt_src_fltr`, `opt_pr_1`, `opt_sp_2`, `opt_hs_3`, `opt_hc_4`, `opt_sn_5`, `opt_co_6`, `opt_sa_7`, `co_font`, `co_alignment`, `ac_font`, `ac_alignment`, `reptype_font`, `reptype_alignment`, `reptype_text`, `body_font`, `header_font`, `header_alignment`, `header_text`, `rep_detailsumm`, `printcompaddr`, `printmstcomp`, `printsubcomp`, `letterformat`, `currcomp`, `group1`, `group2`, `height`, `groupchar`, `printlinegrp1`, `printgrp1type`, `printgrp2type`, `orderby`, `whereclause`, `letterheader`, `letterfooter`)
  VALUES (prep_id, prep_id, prep_name, prep_tag, prep_tip, ppg_mrg_top, ppg_mrg_bot, ppg_mrg_lft, ppg_mrg_rgt, ppg_pap_name, ppg_pap_ht, ppg_pap_wd, ppg_ornt, popt_src_fltr, popt_pr_1, popt_sp_2, popt_hs_3, popt_hc_4, popt_sn_5, popt_co_6, popt_sa_7, pco_font, pco_alignment, pac_font, pac_alignment, preptype_font, preptype_alignment, preptype_text, pbody_font, pheader_font, pheader_alignment, pheader_text, prep_DetailSumm, pPrintCompAddr, pPrintMstComp, pPrintSubComp, pLetterFormat, pCurrComp, pGroup1, pGroup2, pHeight, pGroupChar, pPrintLineGrp1, pPrintGrp1Type, pPrintGrp2Type, pOrderBy, pWhereClause, pLetterHeader, pLetterFooter);
END$$

DROP PROCEDURE IF EXISTS `Insert_rep_dsg_child`$$
CREATE PROCEDURE `Insert_rep_dsg_child`(IN ptrnid INT,
  IN prep_id INT,
  IN pfld_name VARCHAR(150),
  IN pcol_head VARCHAR(255),
  IN pcol_wdth VARCHAR(255),
  IN pshow_sum VARCHAR(255),
  IN ptxt_align VARCHAR(255),
  IN pcol_position VARCHAR(255),
  IN pdb_fldname VARCHAR(150),
  IN pdb_expr VARCHAR(255),
  IN pdbfldtype VARCHAR(20),
  IN pexpr_id INT,
  IN pquries VARCHAR(255),
  IN pgroups VARCHAR(255),
  IN pmasters VARCHAR(255),
  IN psuppress1 VARCHAR(255),
  IN psuppress2 VARCHAR(255),
  IN psummary VARCHAR(255),
  IN pRepParam VARCHAR(255),
  IN pShowCol VARCHAR(255),
  IN pVisible VARCHAR(255),
  IN pContSum VARCHAR(255),
  IN pAcGrp VARCHAR(255),
  IN pSelected VARCHAR(255),
  IN pOrgField VARCHAR(255),
  IN pMenuId VARCHAR(150))
BEGIN
  INSERT INTO `repdsg_child` (`trnasid`, `rep_id`, `fld_name`, `col_head`, `col_wdth`, `show_sum`, `txt_align`, `col_position`, `db_fldname`, `db_expr`, `dbfldtype`, `expr_id`, `quries`, `groups`, `masters`, `suppress1`, `suppress2`, `summary`, `repparam`, `showcol`, `visible`, `contsum`, `acgrp`, `selected`, `orgfield`, `menuid`)
  VALUES (ptrnid, prep_id, pfld_name, pcol_head, pcol_wdth, pshow_sum, ptxt_align, pcol_position, pdb_fldname, pdb_expr, pdbfldtype, pexpr_id, pquries, pgroups, pmasters, psuppress1, psuppress2, psummary, pRepParam, pShowCol, pVisible, pContSum, pAcGrp, pSelected, pOrgField, pMenuId);
END$$

DROP PROCEDURE IF EXISTS `Insert_rep_master`$$
CREATE PROCEDURE `Insert_rep_master`(IN pTrnasID INT,
  IN prep_id INT,
  IN prep_name VARCHAR(150),
  IN pBOOK VARCHAR(150),
  IN pGROUP_1 VARCHAR(255),
  IN pGROUP_2 VARCHAR(255),
  IN pGROUP_3 VARCHAR(255),
  IN pSUMMARY VARCHAR(255),
  IN pREC_TYPE VARCHAR(20))
BEGIN
  INSERT INTO `rep_master` (`trnasid`, `rep_id`, `rep_name`, `book`, `group_1`, `group_2`, `group_3`, `summary`, `rec_type`)
  VALUES (pTrnasID, prep_id, prep_name, pBOOK, pGROUP_1, pGROUP_2, pGROUP_3, pSUMMARY, pREC_TYPE);
END$$

DROP PROCEDURE IF EXISTS `Insert_rep_setup`$$
CREATE PROCEDURE `Insert_rep_setup`(IN prep_id INT,
  IN prep_frm_id INT,
  IN prep_name VARCHAR(150),
  IN pcol_name VARCHAR(150),
  IN pcol_caption VARCHAR(255),
  IN pcol_visible VARCHAR(255),
  IN pcol_summ VARCHAR(255),
  IN pcol_dtype VARCHAR(20),
  IN pcol_index VARCHAR(255),
  IN pcol_width VARCHAR(255),
  IN pcol_formula VARCHAR(255),
  IN pcol_exp_index INT,
  IN pcol_formula_f VARCHAR(255),
  IN pcol_omit_flag VARCHAR(150),
  IN pcol_repeat VARCHAR(150))
BEGIN
  INSERT INTO `rep_setup` (`rep_id`, `rep_frm_id`, `rep_name`, `col_name`, `col_caption`, `col_visible`, `col_summ`, `col_dtype`, `col_index`, `col_width`, `col_formula`, `col_exp_index`, `col_formula_f`, `col_omit_flag`, `col_repeat`)
  VALUES (prep_id, prep_frm_id, prep_name, pcol_name, pcol_caption, pcol_visible, pcol_summ, pcol_dtype, pcol_index, pcol_width, pcol_formula, pcol_exp_index, pcol_formula_f, pcol_omit_flag, pcol_repeat);
END$$

DROP PROCEDURE IF EXISTS `Insert_smssend`$$
CREATE PROCEDURE `Insert_smssend`(IN pTrnasID INT,
  IN puserid INT,
  IN pacyear VARCHAR(255),
  IN pcoid INT,
  IN pid INT,
  IN pmenutype INT,
  IN pmobile VARCHAR(150),
  IN pmsg VARCHAR(150),
  IN pacid INT,
  IN pacname VARCHAR(150),
  IN pfstamp DATETIME,
  IN pmstat VARCHAR(150),
  IN pemail VARCHAR(150),
  IN ptrtype VARCHAR(150))
BEGIN
  INSERT INTO `smssend` (`trnasid`, `userid`, `acyear`, `coid`, `id`, `menutype`, `mobile`, `msg`, `acid`, `acname`, `fstamp`, `mstat`, `email`, `trtype`)
  VALUES (pTrnasID, puserid, pacyear, pcoid, pid, pmenutype, pmobile, pmsg, pacid, pacname, pfstamp, pmstat, pemail, ptrtype);
END$$

DROP PROCEDURE IF EXISTS `Insert_sysparam`$$
CREATE PROCEDURE `Insert_sysparam`(IN pparname VARCHAR(150),
  IN pparvalue VARCHAR(150),
  IN ppardesc VARCHAR(150))
BEGIN
  INSERT INTO `sysparam` (`parname`, `parvalue`, `pardesc`)
  VALUES (pparname, pparvalue, ppardesc);
END$$

DROP PROCEDURE IF EXISTS `Insert_usermster`$$
CREATE PROCEDURE `Insert_usermster`(IN puid INT,
  IN puname VARCHAR(150),
  IN pulogname VARCHAR(150),
  IN pulogpass VARCHAR(150),
  IN puimage VARCHAR(150),
  IN putype VARCHAR(150),
  IN psysuser VARCHAR(150))
BEGIN
  INSERT INTO `usermster` (`uid`, `uname`, `ulogname`, `ulogpass`, `uimage`, `utype`, `sysuser`)
  VALUES (puid, puname, pulogname, pulogpass, puimage, putype, psysuser);
END$$

DROP PROCEDURE IF EXISTS `Insert_usersub`$$
CREATE PROCEDURE `Insert_usersub`(IN pTrnasID INT,
  IN puid INT,
  IN pkeyid INT,
  IN paddnew DECIMAL(15,3),
  IN pedit DECIMAL(15,3),
  IN premove DECIMAL(15,3),
  IN ptrtype VARCHAR(150))
BEGIN
  INSERT INTO `usersub` (`trnasid`, `uid`, `keyid`, `addnew`, `edit`, `remove`, `trtype`)
  VALUES (pTrnasID, puid, pkeyid, paddnew, pedit, premove, ptrtype);
END$$

DROP PROCEDURE IF EXISTS `Update_usermster`$$
CREATE PROCEDURE `Update_usermster`(IN puid INT,
  IN puname VARCHAR(150),
  IN pulogname VARCHAR(150),
  IN pulogpass VARCHAR(150),
  IN puimage VARCHAR(150),
  IN putype VARCHAR(150))
BEGIN
  UPDATE `usermster` SET `uname` = puname,
      `ulogname` = pulogname,
      `ulogpass` = pulogpass,
      `uimage` = puimage,
      `utype` = putype
  WHERE `uid` = puid;
END$$

DELIMITER ;
SET SQL_MODE = @OLD_SQL_MODE;
