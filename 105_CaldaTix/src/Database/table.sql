-- Year database garretra<YYYY><YYYY+1>: every table the code's SQL uses there,
-- with the keys the code relies on, the views it reads and the rows a new company's year needs.
-- Loaded into the new year database by table.bat (mysql <db> < table.sql); no CREATE DATABASE/USE.


CREATE TABLE IF NOT EXISTS `billmaster` (
  `idle_weight` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `slips` VARCHAR(150) NOT NULL DEFAULT '',
  `tallied` VARCHAR(150) NOT NULL DEFAULT '',
  `accode` VARCHAR(20) NOT NULL DEFAULT '',
  `account` VARCHAR(255) NULL,
  `act_recamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `actrnasid` INT NOT NULL DEFAULT 0,
  `actualnetamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `addamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `alias` VARCHAR(150) NOT NULL DEFAULT '',
  `alias_add` VARCHAR(150) NOT NULL DEFAULT '',
  `alias_add2` VARCHAR(150) NOT NULL DEFAULT '',
  `alias_add3` VARCHAR(150) NOT NULL DEFAULT '',
  `alias_mobile` VARCHAR(150) NOT NULL DEFAULT '',
  `auto_post` VARCHAR(150) NOT NULL DEFAULT '',
  `bardan` VARCHAR(255) NULL,
  `bethan` VARCHAR(255) NULL,
  `bill` VARCHAR(150) NOT NULL DEFAULT '',
  `bill_id` INT NOT NULL DEFAULT 0,
  `billdate` DATE NULL,
  `billid` INT NOT NULL DEFAULT 0,
  `billno` INT NOT NULL DEFAULT 0,
  `billtransid` INT NOT NULL DEFAULT 0,
  `bremark` VARCHAR(150) NOT NULL DEFAULT '',
  `brkchlnid` INT NOT NULL DEFAULT 0,
  `brokercode` INT NOT NULL DEFAULT 0,
  `caseno` VARCHAR(150) NOT NULL DEFAULT '',
  `cat_pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cat_qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `catid` VARCHAR(150) NOT NULL DEFAULT '',
  `catype` VARCHAR(150) NOT NULL DEFAULT '',
  `ce1form` VARCHAR(255) NULL,
  `cgst_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cgst_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `challn` VARCHAR(150) NOT NULL DEFAULT '',
  `chattai` VARCHAR(255) NULL,
  `chdt` DATE NULL,
  `checkdt` DATE NULL,
  `checker` VARCHAR(150) NOT NULL DEFAULT '',
  `chksum` VARCHAR(150) NOT NULL DEFAULT '',
  `chq_ret` VARCHAR(150) NOT NULL DEFAULT '',
  `cng_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cng_date` DATE NULL,
  `cng_remak` VARCHAR(150) NOT NULL DEFAULT '',
  `coid` INT NOT NULL DEFAULT 0,
  `comment` VARCHAR(150) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `conpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `conqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `createdon` DATETIME NULL,
  `db` VARCHAR(255) NULL,
  `dcnote` VARCHAR(150) NOT NULL DEFAULT '',
  `delivery` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `destination` VARCHAR(150) NOT NULL DEFAULT '',
  `detach_flg` VARCHAR(150) NOT NULL DEFAULT '',
  `dhara` VARCHAR(255) NULL,
  `disc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `discper` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dos_type` VARCHAR(20) NOT NULL DEFAULT '',
  `duedate` DATE NULL,
  `eptid` INT NOT NULL DEFAULT 0,
  `esrno` VARCHAR(150) NOT NULL DEFAULT '',
  `eway_gen` VARCHAR(150) NOT NULL DEFAULT '0',
  `ex_al_total` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `excng_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `excng_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `exp_info` VARCHAR(150) NOT NULL DEFAULT '',
  `freight` VARCHAR(150) NOT NULL DEFAULT '',
  `g2b_flg` VARCHAR(150) NOT NULL DEFAULT '',
  `gamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `gcode` VARCHAR(20) NOT NULL DEFAULT '',
  `godown` VARCHAR(150) NOT NULL DEFAULT '',
  `gst_cess` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `hamali` VARCHAR(255) NULL,
  `hastecode` VARCHAR(20) NOT NULL DEFAULT '',
  `igst_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `igst_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `inv_type` VARCHAR(150) NOT NULL DEFAULT '',
  `irn` VARCHAR(255) NULL DEFAULT '',
  `lotno` VARCHAR(150) NOT NULL DEFAULT '',
  `lr_recd_dt` DATE NOT NULL DEFAULT '1979-05-26',
  `lrdate` DATE NULL,
  `lrnumber` VARCHAR(150) NOT NULL DEFAULT '',
  `lrupddt` VARCHAR(150) NOT NULL DEFAULT '',
  `mailed` VARCHAR(20) NOT NULL DEFAULT '0',
  `s_mail` VARCHAR(20) NOT NULL DEFAULT '0',
  `a_mail` VARCHAR(20) NOT NULL DEFAULT '0',
  `menutype` INT NOT NULL DEFAULT 0,
  `mnuactransid` INT NOT NULL DEFAULT 0,
  `mnutype` VARCHAR(20) NOT NULL DEFAULT '',
  `mukadami` VARCHAR(255) NULL,
  `netamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `noofcases` VARCHAR(150) NOT NULL DEFAULT '',
  `old_billid` INT NOT NULL DEFAULT 0,
  `old_year` VARCHAR(255) NULL,
  `orderdate` DATE NULL,
  `orderno` VARCHAR(150) NOT NULL DEFAULT '',
  `ortime` VARCHAR(150) NOT NULL DEFAULT '',
  `others` VARCHAR(255) NULL DEFAULT '0',
  `packing` VARCHAR(255) NULL,
  `packrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pacrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `patti` VARCHAR(255) NULL,
  `paydays` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `plastic` VARCHAR(255) NULL,
  `postage` VARCHAR(255) NULL,
  `printed` VARCHAR(150) NOT NULL DEFAULT '0',
  `py_menu` INT NOT NULL DEFAULT 0,
  `py_recd_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rate_lvl` INT NOT NULL DEFAULT 0,
  `rcm` VARCHAR(255) NULL DEFAULT '0',
  `recd_amt_div` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `recd_chq` VARCHAR(150) NOT NULL DEFAULT '',
  `recd_dt` DATE NULL DEFAULT '1979-05-26',
  `recd_vh` VARCHAR(255) NULL,
  `recpayamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `refacid` INT NOT NULL DEFAULT 0,
  `remarks` VARCHAR(150) NOT NULL DEFAULT '',
  `remv_flg` VARCHAR(150) NOT NULL DEFAULT '0',
  `rg_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rg_billno` VARCHAR(150) NOT NULL DEFAULT '',
  `rg_paid` INT NOT NULL DEFAULT 0,
  `rgbillids` VARCHAR(150) NOT NULL DEFAULT '',
  `rgmstid` INT NOT NULL DEFAULT 0,
  `rmvtime` DATETIME NULL,
  `salesman` VARCHAR(150) NOT NULL DEFAULT '',
  `scode` VARCHAR(20) NOT NULL DEFAULT '',
  `sgst_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `sgst_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `shfted` INT NOT NULL DEFAULT 0,
  `signrecd` VARCHAR(20) NOT NULL DEFAULT '0',
  `slipvoucher` INT NOT NULL DEFAULT 0,
  `sms` VARCHAR(150) NOT NULL DEFAULT '0',
  `state_id` INT NOT NULL DEFAULT 0,
  `sync_id` INT NOT NULL DEFAULT 0,
  `takacleared` VARCHAR(150) NOT NULL DEFAULT '0',
  `tarifno` VARCHAR(150) NOT NULL DEFAULT '',
  `tax_type` VARCHAR(150) NOT NULL DEFAULT '',
  `taxble_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `taxperc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `terms` VARCHAR(150) NOT NULL DEFAULT '',
  `tot_al` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tot_pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tot_qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tranportrcode` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `upd` VARCHAR(150) NOT NULL DEFAULT '0',
  `updatedon` DATETIME NULL,
  `updateduser` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  `voucherno` INT NOT NULL DEFAULT 0,
  `weight` VARCHAR(150) NOT NULL DEFAULT '',
  `withbox` VARCHAR(150) NOT NULL DEFAULT '',
  `woff_jv_entry` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `accountmaster` (
  `aadhaar` VARCHAR(150) NOT NULL DEFAULT '',
  `ac_tr_type` VARCHAR(150) NOT NULL DEFAULT '',
  `acalias` VARCHAR(150) NOT NULL DEFAULT '',
  `acbrokercode` VARCHAR(150) NOT NULL DEFAULT '0',
  `accode` VARCHAR(150) NOT NULL DEFAULT '',
  `accramt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `accsttin` VARCHAR(150) NOT NULL DEFAULT '',
  `acd_num` VARCHAR(255) NULL,
  `acdays` VARCHAR(150) NOT NULL DEFAULT '',
  `acdhara` VARCHAR(150) NOT NULL DEFAULT '',
  `acdramt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `acemail` VARCHAR(150) NOT NULL DEFAULT '',
  `acexiseno` VARCHAR(150) NOT NULL DEFAULT '',
  `acfax` VARCHAR(150) NOT NULL DEFAULT '',
  `acflatno` VARCHAR(150) NOT NULL DEFAULT '',
  `acgpname` VARCHAR(150) NOT NULL DEFAULT '',
  `acgptype` VARCHAR(150) NOT NULL DEFAULT '',
  `acgrpid` INT NOT NULL DEFAULT 0,
  `acgsttin` VARCHAR(150) NOT NULL DEFAULT '',
  `aclimit` VARCHAR(150) NOT NULL DEFAULT '',
  `aclpage` INT NOT NULL DEFAULT 0,
  `acname` VARCHAR(150) NOT NULL DEFAULT '',
  `acno` VARCHAR(150) NOT NULL DEFAULT '',
  `acno2` VARCHAR(150) NOT NULL DEFAULT '',
  `acothers` VARCHAR(150) NOT NULL DEFAULT '',
  `acpan` VARCHAR(150) NOT NULL DEFAULT '',
  `acperson` VARCHAR(150) NOT NULL DEFAULT '',
  `acphone` VARCHAR(150) NOT NULL DEFAULT '',
  `acpin` VARCHAR(150) NOT NULL DEFAULT '',
  `acsdays` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `acstate` VARCHAR(150) NOT NULL DEFAULT '',
  `acstreetrd` VARCHAR(150) NOT NULL DEFAULT '',
  `actan` VARCHAR(150) NOT NULL DEFAULT '',
  `actds` VARCHAR(150) NOT NULL DEFAULT '0',
  `acterms` VARCHAR(150) NOT NULL DEFAULT '',
  `actype` INT NOT NULL DEFAULT 0,
  `actypegrpid` INT NOT NULL DEFAULT 0,
  `acupd` VARCHAR(150) NOT NULL DEFAULT '',
  `ag_comm_on` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `areacode` VARCHAR(150) NOT NULL DEFAULT '',
  `balance` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `bank` VARCHAR(150) NOT NULL DEFAULT '',
  `bank2` VARCHAR(150) NOT NULL DEFAULT '',
  `box_less` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `broker` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `bus_mode` VARCHAR(150) NOT NULL DEFAULT '',
  `business_type` VARCHAR(20) NOT NULL DEFAULT '0',
  `citycode` VARCHAR(150) NOT NULL DEFAULT '',
  `cityname` VARCHAR(150) NOT NULL DEFAULT '',
  `coid_agncy` VARCHAR(150) NOT NULL DEFAULT '',
  `com_mode` VARCHAR(150) NOT NULL DEFAULT '0',
  `comm` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0,
  `courier` VARCHAR(150) NOT NULL DEFAULT '',
  `createdon` DATETIME NULL,
  `cust_type` VARCHAR(20) NOT NULL DEFAULT '0',
  `destination` VARCHAR(150) NOT NULL DEFAULT '',
  `dhara` VARCHAR(150) NOT NULL DEFAULT '',
  `district` VARCHAR(150) NOT NULL DEFAULT '',
  `dlmit` VARCHAR(150) NOT NULL DEFAULT '',
  `doc_by` VARCHAR(150) NOT NULL DEFAULT '',
  `dos_ac_code` VARCHAR(150) NOT NULL DEFAULT '',
  `ecomerce` VARCHAR(255) NULL DEFAULT '0',
  `exp_comm_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `foldrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `gcode` VARCHAR(20) NOT NULL DEFAULT '',
  `grper` VARCHAR(150) NOT NULL DEFAULT '',
  `gst_compo` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `hastecode` VARCHAR(150) NOT NULL DEFAULT '',
  `ifccode` VARCHAR(150) NOT NULL DEFAULT '',
  `ifccode2` VARCHAR(150) NOT NULL DEFAULT '',
  `incstax` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `int_perc` VARCHAR(150) NOT NULL DEFAULT '',
  `inv_layout` VARCHAR(150) NOT NULL DEFAULT '',
  `item` VARCHAR(150) NOT NULL DEFAULT '',
  `levels` VARCHAR(150) NOT NULL DEFAULT '',
  `locked` VARCHAR(255) NULL DEFAULT '0',
  `menu_type` INT NOT NULL DEFAULT 0,
  `mobile` VARCHAR(150) NOT NULL DEFAULT '',
  `msme_dt` DATE NULL DEFAULT '1979-05-26',
  `msme_no` VARCHAR(150) NOT NULL DEFAULT '',
  `msme_type` VARCHAR(20) NOT NULL DEFAULT '0',
  `nat_trade` VARCHAR(150) NOT NULL DEFAULT '',
  `obal_acid` INT NOT NULL DEFAULT 0,
  `opening` VARCHAR(255) NULL,
  `owner_name` VARCHAR(150) NOT NULL DEFAULT '',
  `packrate` VARCHAR(150) NOT NULL DEFAULT '',
  `pdisc` VARCHAR(150) NOT NULL DEFAULT '',
  `percentage` VARCHAR(150) NOT NULL DEFAULT '',
  `persn_ag` VARCHAR(150) NOT NULL DEFAULT '',
  `pstatus` VARCHAR(150) NOT NULL DEFAULT '',
  `rd_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `reference` VARCHAR(150) NOT NULL DEFAULT '',
  `remark` VARCHAR(150) NOT NULL DEFAULT '',
  `resi_add` VARCHAR(150) NOT NULL DEFAULT '',
  `retailtype` VARCHAR(20) NOT NULL DEFAULT '0',
  `setlmnt_dt` DATE NULL DEFAULT '1979-05-26',
  `setlmnt_perc` VARCHAR(150) NOT NULL DEFAULT '',
  `sms` VARCHAR(255) NULL DEFAULT '0',
  `smsdays` VARCHAR(150) NOT NULL DEFAULT '',
  `sp_disc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `stk_cal_mod` VARCHAR(150) NOT NULL DEFAULT '',
  `stktype` VARCHAR(150) NOT NULL DEFAULT '0',
  `studnt_id` INT NOT NULL DEFAULT 0,
  `tcs_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tran` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `trnsprtrcode` VARCHAR(150) NOT NULL DEFAULT '',
  `userid` INT NOT NULL DEFAULT 0,
  `wappmob` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `btrans` (
  `brand` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Brand ',
  `carton_no` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Carton No ',
  `colorcode` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Color Code ',
  `pcs` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Pcs ',
  `qty` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Qty ',
  `jchallan` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Job Challan ',
  `bcd` VARCHAR(255) NOT NULL DEFAULT '' COMMENT 'B Code ',
  `acc_value` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Assessable Value ',
  `acc_value_hsn` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Assessable Value Hsn ',
  `acitemrate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Account Item Rate ',
  `amount` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Amount ',
  `barcode` VARCHAR(20) NOT NULL DEFAULT '' COMMENT 'Barcode ',
  `batchno` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Batch No ',
  `bil_header` VARCHAR(255) NULL COMMENT 'Bill Header*',
  `billdt` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Bill Date*',
  `billid` INT NOT NULL DEFAULT 0 COMMENT 'Bill Id*',
  `billtransid` INT NOT NULL DEFAULT 0 COMMENT 'Bill Trans Id*',
  `bundle` VARCHAR(255) NULL COMMENT 'Bundle ',
  `cat` VARCHAR(255) NULL COMMENT 'Catalog ',
  `catid` INT NOT NULL DEFAULT 0 COMMENT 'Catalog Id*',
  `ccd` VARCHAR(20) NOT NULL DEFAULT '' COMMENT 'C Code ',
  `cgst_amt` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Cgst Amount ',
  `cgst_amt_hsn` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Cgst Amount Hsn ',
  `cgst_rate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Cgst Rate ',
  `cgst_rate_hsn` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Cgst Rate Hsn ',
  `cha` VARCHAR(255) NULL COMMENT 'Cha*',
  `color` VARCHAR(255) NULL COMMENT 'Color ',
  `colorno` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Color No ',
  `companyid` INT NOT NULL DEFAULT 0 COMMENT 'Company Id*',
  `conpcs` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Con Pcs ',
  `conqty` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Con Qty ',
  `cpcs` DOUBLE NOT NULL DEFAULT 0 COMMENT 'C Pcs ',
  `cqty` DOUBLE NOT NULL DEFAULT 0 COMMENT 'C Qty ',
  `cut` VARCHAR(255) NULL COMMENT 'Cut ',
  `dat` VARCHAR(255) NULL COMMENT 'Dat*',
  `dcd` VARCHAR(20) NOT NULL DEFAULT '' COMMENT 'D Code ',
  `desc1` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Description 1 ',
  `desc2` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Description 2 ',
  `desg` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Design ',
  `desg_type` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Design Type ',
  `design_id` INT NOT NULL DEFAULT 0 COMMENT 'Design Id*',
  `design_img` VARCHAR(255) NULL COMMENT 'Design Image ',
  `detach_flg` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Detach Flag*',
  `disper` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Discount Percent ',
  `dou` VARCHAR(255) NULL COMMENT 'Dou*',
  `dpcs` DOUBLE NOT NULL DEFAULT 0 COMMENT 'D Pcs ',
  `dqty` DOUBLE NOT NULL DEFAULT 0 COMMENT 'D Qty ',
  `full` VARCHAR(255) NULL COMMENT 'Full*',
  `godown` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Godown ',
  `grossamt` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Gross Amount ',
  `grpname` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Group Name ',
  `gst_cess` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Gst Cess ',
  `gst_cess_hsn` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Gst Cess Hsn ',
  `gst_cess_rate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Gst Cess Rate ',
  `gst_cess_rate_hsn` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Gst Cess Rate Hsn ',
  `gst_percentage` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Gst Percentage ',
  `gst_sgr` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Gst Sgr ',
  `hsn_type` VARCHAR(20) NOT NULL DEFAULT '' COMMENT 'Hsn Type ',
  `hsncode` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Hsn Code ',
  `igst_amt` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Igst Amount ',
  `igst_amt_hsn` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Igst Amount Hsn ',
  `igst_rate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Igst Rate ',
  `igst_rate_hsn` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Igst Rate Hsn ',
  `in_bill_id` INT NOT NULL DEFAULT 0 COMMENT 'In Bill Id*',
  `in_itm_uid` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'In Item Uid*',
  `inw_itm_name` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Inward Item Name ',
  `itcode` VARCHAR(20) NOT NULL DEFAULT '' COMMENT 'Item Short Code ',
  `item` VARCHAR(255) NULL COMMENT 'Item ',
  `item_print_name` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Item Print Name ',
  `item_screen_name` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Item Screen Name ',
  `itemcode` INT NOT NULL DEFAULT 0 COMMENT 'Item Code*',
  `itemsalerate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Item Sale Rate ',
  `itemvatper` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Item Vat Percent ',
  `itm_amount` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Itm Amount ',
  `itm_batchno` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Itm Batch No ',
  `itm_desg` VARCHAR(255) NULL COMMENT 'Itm Design ',
  `itm_grossamt` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Itm Gross Amount ',
  `itm_grpname` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Itm Group Name ',
  `itm_hsncode` VARCHAR(20) NOT NULL DEFAULT '' COMMENT 'Itm Hsn Code ',
  `itm_lotno` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Itm Lot No ',
  `itm_pcs` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Itm Pcs ',
  `itm_per` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Itm Per ',
  `itm_qty` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Itm Qty ',
  `itm_rate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Itm Rate ',
  `itm_rshort` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Itm R Short ',
  `itm_shrt_per` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Itm Short Percent ',
  `itm_sub_grp` VARCHAR(255) NULL COMMENT 'Itm Sub Group ',
  `itm_vatamt` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Itm Vat Amount ',
  `itm_vatpercentage` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Itm Vat Percentage ',
  `itmdisc` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Item Discount ',
  `itmnetamt` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Item Net Amount ',
  `jcl` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Job Cl ',
  `jfresh` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Job Fresh ',
  `jobchno` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Job Challan No ',
  `jplain` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Job Plain ',
  `jrange` VARCHAR(255) NULL COMMENT 'Job Range ',
  `jrf` VARCHAR(255) NULL COMMENT 'Job Rf ',
  `jrremark` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Job Remark ',
  `jsecond` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Job Second ',
  `jtype` VARCHAR(20) NOT NULL DEFAULT '' COMMENT 'Job Type ',
  `jwork` VARCHAR(255) NULL COMMENT 'Job Work ',
  `kfc_acid` INT NOT NULL DEFAULT 0 COMMENT 'Kfc Account Id*',
  `kgdiff` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Kg Difference ',
  `kind` VARCHAR(255) NULL COMMENT 'Kind ',
  `lotno` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Lot No ',
  `machineno` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Machine No ',
  `menu_type` INT NOT NULL DEFAULT 0 COMMENT 'Menu Type*',
  `month_header` VARCHAR(255) NULL COMMENT 'Month Header*',
  `months` VARCHAR(255) NULL COMMENT 'Months*',
  `move_next` VARCHAR(255) NULL COMMENT 'Move Next*',
  `move_previous` VARCHAR(255) NULL COMMENT 'Move Previous*',
  `mrp` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Mrp ',
  `netrate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Net Rate ',
  `out_bill_id` INT NOT NULL DEFAULT 0 COMMENT 'Out Bill Id*',
  `p` VARCHAR(255) NULL COMMENT 'P*',
  `pack` VARCHAR(255) NULL COMMENT 'Pack ',
  `party` VARCHAR(255) NULL COMMENT 'Party ',
  `party_ch` VARCHAR(255) NULL COMMENT 'Party Challan ',
  `party_id` INT NOT NULL DEFAULT 0 COMMENT 'Party Id*',
  `pbill_id` INT NOT NULL DEFAULT 0 COMMENT 'P Bill Id*',
  `pdt` VARCHAR(255) NULL COMMENT 'Purchase Date ',
  `per` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Per ',
  `ppcs` DOUBLE NOT NULL DEFAULT 0 COMMENT 'P Pcs ',
  `pqty` DOUBLE NOT NULL DEFAULT 0 COMMENT 'P Qty ',
  `prate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'P Rate ',
  `pur_bill_id` INT NOT NULL DEFAULT 0 COMMENT 'Purchase Bill Id*',
  `pur_voucher` VARCHAR(255) NULL COMMENT 'Purchase Voucher ',
  `qcd` VARCHAR(20) NOT NULL DEFAULT '' COMMENT 'Q Code ',
  `qgr` VARCHAR(255) NULL COMMENT 'Qgr ',
  `qname` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Quality Name ',
  `rate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Rate ',
  `rateincvat` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Rate Inc Vat ',
  `recuniq` VARCHAR(255) NULL COMMENT 'Record Unique*',
  `remark` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Remark ',
  `rg_amt` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Rg Amount ',
  `rg_paid` INT NOT NULL DEFAULT 0 COMMENT 'Rg Paid ',
  `rpcs` DOUBLE NOT NULL DEFAULT 0 COMMENT 'R Pcs ',
  `rqty` DOUBLE NOT NULL DEFAULT 0 COMMENT 'R Qty ',
  `rrate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'R Rate ',
  `rshort` DOUBLE NOT NULL DEFAULT 0 COMMENT 'R Short ',
  `sano` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Sa No ',
  `sbno` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Sb No ',
  `sgst_amt` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Sgst Amount ',
  `sgst_amt_hsn` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Sgst Amount Hsn ',
  `sgst_rate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Sgst Rate ',
  `sgst_rate_hsn` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Sgst Rate Hsn ',
  `short` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Short ',
  `shrt_per` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Short Percent ',
  `sizes` VARCHAR(255) NULL COMMENT 'Sizes ',
  `sman` VARCHAR(255) NULL COMMENT 'Salesman ',
  `smancode` VARCHAR(20) NOT NULL DEFAULT '' COMMENT 'Salesman Code ',
  `spcs` DOUBLE NOT NULL DEFAULT 0 COMMENT 'S Pcs ',
  `sqty` DOUBLE NOT NULL DEFAULT 0 COMMENT 'S Qty ',
  `srate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'S Rate ',
  `srno` INT NOT NULL DEFAULT 0 COMMENT 'Sr No*',
  `stdbarcd` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Standard Barcode ',
  `stock` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Stock ',
  `suit` VARCHAR(255) NULL COMMENT 'Suit ',
  `taka` INT NULL DEFAULT 0 COMMENT 'Taka ',
  `takatransid` INT NOT NULL DEFAULT 0 COMMENT 'Taka Trans Id*',
  `tin` VARCHAR(255) NULL COMMENT 'Tin*',
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Trans Id*',
  `ubar` VARCHAR(255) NULL COMMENT 'U Bar ',
  `uid` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Uid*',
  `var` VARCHAR(255) NULL COMMENT 'Var*',
  `vatamt` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Vat Amount ',
  `vatpercentage` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Vat Percentage ',
  `voucher` VARCHAR(255) NULL COMMENT 'Voucher ',
  `waste` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Waste ',
  `weight` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Weight ',
  `wrate` DOUBLE NOT NULL DEFAULT 0 COMMENT 'W Rate ',
  `wtshrt` DOUBLE NOT NULL DEFAULT 0 COMMENT 'Weight Short ',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `companymaster` (
  `a` VARCHAR(255) NULL,
  `accode` VARCHAR(150) NOT NULL DEFAULT '',
  `auto_pretn` VARCHAR(255) NULL,
  `b` VARCHAR(255) NULL,
  `bnk_detail1` VARCHAR(150) NOT NULL DEFAULT '',
  `bnk_detail2` VARCHAR(150) NOT NULL DEFAULT '',
  `ca_mob` VARCHAR(255) NULL,
  `caladat` VARCHAR(255) NULL,
  `cin` VARCHAR(150) NOT NULL DEFAULT '',
  `cityname` VARCHAR(150) NOT NULL DEFAULT '',
  `closed` VARCHAR(150) NOT NULL DEFAULT '',
  `coayear` VARCHAR(150) NOT NULL DEFAULT '',
  `cocentraltin` VARCHAR(150) NOT NULL DEFAULT '',
  `cocitycode` VARCHAR(20) NOT NULL DEFAULT '',
  `coemail` VARCHAR(150) NOT NULL DEFAULT '',
  `coexciseno` VARCHAR(150) NOT NULL DEFAULT '',
  `cofactadd` VARCHAR(150) NOT NULL DEFAULT '',
  `comobile` VARCHAR(150) NOT NULL DEFAULT '',
  `coname` VARCHAR(150) NOT NULL DEFAULT '',
  `conaturebuss` INT NOT NULL DEFAULT 0,
  `coothers` VARCHAR(150) NOT NULL DEFAULT '',
  `copan` VARCHAR(150) NOT NULL DEFAULT '',
  `coperson` VARCHAR(150) NOT NULL DEFAULT '',
  `cophone` VARCHAR(150) NOT NULL DEFAULT '',
  `copin` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `coshopno` VARCHAR(150) NOT NULL DEFAULT '',
  `coshtname` VARCHAR(150) NOT NULL DEFAULT '',
  `costate` VARCHAR(150) NOT NULL DEFAULT '',
  `costatetin` VARCHAR(150) NOT NULL DEFAULT '',
  `costreetrd` VARCHAR(150) NOT NULL DEFAULT '',
  `cotan` VARCHAR(150) NOT NULL DEFAULT '',
  `cotype` VARCHAR(20) NOT NULL DEFAULT '',
  `createdon` DATETIME NULL,
  `decimals` VARCHAR(150) NOT NULL DEFAULT '',
  `destination` VARCHAR(150) NOT NULL DEFAULT '',
  `fromdt` DATE NULL,
  `groupname` VARCHAR(150) NOT NULL DEFAULT '',
  `hindex` VARCHAR(150) NOT NULL DEFAULT '',
  `mastercoid` INT NOT NULL DEFAULT 0,
  `msme_dt` VARCHAR(150) NOT NULL DEFAULT '',
  `msme_no` VARCHAR(150) NOT NULL DEFAULT '',
  `msme_type` VARCHAR(150) NOT NULL DEFAULT '',
  `owner_mob` VARCHAR(255) NULL,
  `py_sale` VARCHAR(255) NULL,
  `showasmasterco` VARCHAR(150) NOT NULL DEFAULT '',
  `sms_key` VARCHAR(150) NOT NULL DEFAULT '',
  `sms_sdr_id` VARCHAR(150) NOT NULL DEFAULT '',
  `sms_uid` VARCHAR(150) NOT NULL DEFAULT '',
  `stax` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `todate` DATE NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  `visible` TINYINT(1) NOT NULL DEFAULT 1,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `itemmaster` (
  `addless_ac_id` INT NOT NULL DEFAULT 0,
  `addless_desc` VARCHAR(150) NOT NULL DEFAULT '',
  `addless_id` INT NOT NULL DEFAULT 0,
  `albehavior` VARCHAR(255) NULL,
  `aldescptn` VARCHAR(150) NOT NULL DEFAULT '',
  `batchno` VARCHAR(150) NOT NULL DEFAULT '',
  `brand` VARCHAR(150) NOT NULL DEFAULT '',
  `cal_bill_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cdnum` VARCHAR(255) NULL,
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `colour` VARCHAR(150) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `cut` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `desg` VARCHAR(150) NOT NULL DEFAULT '',
  `enable_vat` VARCHAR(150) NOT NULL DEFAULT '',
  `gces_alid` INT NOT NULL DEFAULT 0,
  `gpname` VARCHAR(150) NOT NULL DEFAULT '',
  `gst_sgr` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `hsncode` VARCHAR(150) NOT NULL DEFAULT '',
  `image` VARCHAR(150) NOT NULL DEFAULT '',
  `itcode` VARCHAR(150) NOT NULL DEFAULT '',
  `itemdesc` VARCHAR(150) NOT NULL DEFAULT '',
  `itemgpid` VARCHAR(150) NOT NULL DEFAULT '',
  `itemname` VARCHAR(150) NOT NULL DEFAULT '',
  `itemrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `itemsalerate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `itemvatper` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `kfc_alid` INT NOT NULL DEFAULT 0,
  `kind` VARCHAR(255) NULL,
  `lengths` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `mtrdtail` VARCHAR(150) NOT NULL DEFAULT '',
  `pack` INT NOT NULL DEFAULT 0,
  `per` VARCHAR(150) NOT NULL DEFAULT '',
  `post` VARCHAR(150) NOT NULL DEFAULT '',
  `qname` VARCHAR(150) NOT NULL DEFAULT '',
  `rateincofvat` VARCHAR(150) NOT NULL DEFAULT '',
  `retail_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rl_01` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rl_02` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rl_03` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rl_04` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rl_05` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rl_scrn1` VARCHAR(255) NULL,
  `rl_scrn2` VARCHAR(255) NULL,
  `rl_scrn3` VARCHAR(255) NULL,
  `rl_scrn4` VARCHAR(255) NULL,
  `rl_scrn5` VARCHAR(255) NULL,
  `rlperc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `sel` TINYINT(1) NOT NULL DEFAULT 0,
  `sizes` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `stock` INT NOT NULL DEFAULT 0,
  `subgrpid` INT NOT NULL DEFAULT 0,
  `subitm_id` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `use_batch` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `vatpercentage` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `width` DECIMAL(15,3) NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `menumaster` (
  `trnasid` INT NOT NULL DEFAULT 0,
  `menudesc` VARCHAR(150) NOT NULL DEFAULT '',
  `actrnasid` INT NOT NULL DEFAULT 0,
  `catlgorder` VARCHAR(255) NULL DEFAULT '0',
  `chkacp` VARCHAR(255) NULL,
  `companyid` INT NOT NULL DEFAULT 0,
  `designwise` VARCHAR(255) NULL,
  `ewaygen` VARCHAR(150) NOT NULL DEFAULT '',
  `menu_for` VARCHAR(150) NOT NULL DEFAULT '',
  `menutype` INT NOT NULL DEFAULT 0,
  `mtype` VARCHAR(20) NOT NULL DEFAULT '',
  `out_after_purch` VARCHAR(255) NULL,
  `parantmenu` VARCHAR(150) NOT NULL DEFAULT '',
  `ref_account` INT NOT NULL DEFAULT 0,
  `shortentry` VARCHAR(20) NOT NULL DEFAULT '0',
  `showasmenu` VARCHAR(255) NULL DEFAULT '1',
  `stktypes` VARCHAR(255) NULL,
  `sw_gstr1` VARCHAR(150) NOT NULL DEFAULT '0',
  `taka_wise` VARCHAR(255) NULL DEFAULT '0',
  `templateid` INT NOT NULL DEFAULT 0,
  `trans_type` VARCHAR(150) NOT NULL DEFAULT '',
  `tultip` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `garretra` (
  `godown` VARCHAR(150) NOT NULL DEFAULT '',
  `accheck` INT NOT NULL DEFAULT 0,
  `acdate` DATE NULL,
  `actrnasid` INT NOT NULL DEFAULT 0,
  `acyear` VARCHAR(255) NULL,
  `al_type` VARCHAR(150) NOT NULL DEFAULT '',
  `alcode` INT NOT NULL DEFAULT 0,
  `alonamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `alrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `bcd` VARCHAR(20) NOT NULL DEFAULT '0',
  `bill` VARCHAR(150) NOT NULL DEFAULT '',
  `billid` INT NOT NULL DEFAULT 0,
  `chequedate` DATE NULL,
  `chequeno` VARCHAR(150) NOT NULL DEFAULT '',
  `clearingdate` DATE NULL,
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `cramount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dd` VARCHAR(255) NULL,
  `dramount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `eptid` INT NOT NULL DEFAULT 0,
  `gcode` VARCHAR(20) NOT NULL DEFAULT '',
  `lessqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `menutype` INT NOT NULL DEFAULT 0,
  `mm` VARCHAR(255) NULL,
  `partystatus` VARCHAR(150) NOT NULL DEFAULT '',
  `paydays` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `postingdate` DATE NULL,
  `rectype` INT NOT NULL DEFAULT 0,
  `refactrnasid` INT NOT NULL DEFAULT 0,
  `refgcode` VARCHAR(20) NOT NULL DEFAULT '',
  `remarks` VARCHAR(150) NOT NULL DEFAULT '',
  `rpbills` VARCHAR(255) NULL,
  `slip_rmk` VARCHAR(255) NULL,
  `slips` VARCHAR(150) NOT NULL DEFAULT '',
  `studnt_id` INT NOT NULL DEFAULT 0,
  `tallied` VARCHAR(150) NOT NULL DEFAULT '',
  `tdschaldt` DATE NULL,
  `tdschalno` VARCHAR(150) NOT NULL DEFAULT '',
  `totalpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `totalqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  `voucherno` VARCHAR(150) NOT NULL DEFAULT '',
  `yyyy` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `recdtrn` (
  `acalias` VARCHAR(150) NOT NULL DEFAULT '',
  `actransid` INT NOT NULL DEFAULT 0,
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `auto_post` VARCHAR(150) NOT NULL DEFAULT '',
  `bank` VARCHAR(150) NOT NULL DEFAULT '',
  `bno` VARCHAR(150) NOT NULL DEFAULT '',
  `chq_dt` DATE NULL,
  `chq_no` VARCHAR(150) NOT NULL DEFAULT '',
  `chq_ret` VARCHAR(150) NOT NULL DEFAULT '0',
  `chqret_vhid` INT NOT NULL DEFAULT 0,
  `clg_dt` DATE NULL,
  `coid` INT NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0,
  `createdon` DATETIME NULL,
  `fees_frm` VARCHAR(255) NULL,
  `fees_to` VARCHAR(255) NULL,
  `gcode` VARCHAR(20) NOT NULL DEFAULT '',
  `instdate` VARCHAR(150) NOT NULL DEFAULT '',
  `jrnl_id` INT NOT NULL DEFAULT 0,
  `mnuactransid` INT NOT NULL DEFAULT 0,
  `mnutype` VARCHAR(20) NOT NULL DEFAULT '',
  `old_trn_id` INT NOT NULL DEFAULT 0,
  `org_vhno` VARCHAR(150) NOT NULL DEFAULT '',
  `partentry` VARCHAR(150) NOT NULL DEFAULT '',
  `pr_std` VARCHAR(255) NULL,
  `qtr` VARCHAR(255) NULL,
  `remarks` VARCHAR(150) NOT NULL DEFAULT '',
  `row_id` INT NOT NULL DEFAULT 0,
  `slip` VARCHAR(255) NULL,
  `slipno` VARCHAR(150) NOT NULL DEFAULT '',
  `studnt_id` INT NOT NULL DEFAULT 0,
  `transdate` DATE NULL,
  `transid` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `txntype` VARCHAR(150) NOT NULL DEFAULT '',
  `upd` VARCHAR(150) NOT NULL DEFAULT '0',
  `userid` INT NOT NULL DEFAULT 0,
  `voucherno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `acgroupmaster` (
  `show` VARCHAR(20) NOT NULL DEFAULT '',
  `accd` VARCHAR(20) NOT NULL DEFAULT '',
  `acgpname` VARCHAR(150) NOT NULL DEFAULT '',
  `acgptype` INT NOT NULL DEFAULT 0,
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `grpcode` VARCHAR(20) NOT NULL DEFAULT '',
  `obal_acid` INT NOT NULL DEFAULT 0,
  `p_id` INT NOT NULL DEFAULT 0,
  `party` VARCHAR(255) NULL,
  `schedule` INT NOT NULL DEFAULT 0,
  `showsumery` VARCHAR(255) NULL,
  `transporter` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `statemaster` (
  `st_code` VARCHAR(20) NOT NULL DEFAULT '',
  `stcode` VARCHAR(20) NOT NULL DEFAULT '',
  `stname` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `bill_add_less_trans` (
  `actransid` INT NOT NULL DEFAULT 0,
  `aloutput` VARCHAR(255) NULL,
  `altransid` INT NOT NULL DEFAULT 0,
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `behavior` VARCHAR(150) NOT NULL DEFAULT '',
  `billtransid` INT NOT NULL DEFAULT 0,
  `calwithbill` VARCHAR(255) NULL,
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `cyadj` VARCHAR(150) NOT NULL DEFAULT '0',
  `description` VARCHAR(150) NOT NULL DEFAULT '',
  `expression` VARCHAR(255) NULL,
  `gst_cess` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `onamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `outputamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `postinaccount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rateamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `recpay_id` INT NOT NULL DEFAULT 0,
  `remark` VARCHAR(150) NOT NULL DEFAULT '',
  `rg_id` INT NOT NULL DEFAULT 0,
  `sourcevalue` VARCHAR(150) NOT NULL DEFAULT '',
  `srno` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `ttype` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `recdtrn_trans` (
  `alaccid` INT NOT NULL DEFAULT 0,
  `alamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `albehavior` VARCHAR(150) NOT NULL DEFAULT '',
  `alexpression` VARCHAR(150) NOT NULL DEFAULT '',
  `alkind` VARCHAR(150) NOT NULL DEFAULT '',
  `aloutput` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `altransid` INT NOT NULL DEFAULT 0,
  `amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `balance` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `bankname` VARCHAR(150) NOT NULL DEFAULT '',
  `bcd` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `billid` INT NOT NULL DEFAULT 0,
  `billno` VARCHAR(150) NOT NULL DEFAULT '',
  `billorcheqno` VARCHAR(150) NOT NULL DEFAULT '',
  `billorchqdate` DATE NULL,
  `bremark` VARCHAR(150) NOT NULL DEFAULT '',
  `broker` VARCHAR(150) NOT NULL DEFAULT '',
  `comision` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cramount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dcnote` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dharadays` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dramount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `intdisamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `intperoronamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `menutype` INT NOT NULL DEFAULT 0,
  `oldslipno` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `recd_chq` VARCHAR(255) NULL,
  `recd_dt` DATE NULL,
  `recd_vh` VARCHAR(255) NULL,
  `recdtrnid` INT NOT NULL DEFAULT 0,
  `remarks` VARCHAR(150) NOT NULL DEFAULT '',
  `sdorrateamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `slip` VARCHAR(150) NOT NULL DEFAULT '',
  `slipid` VARCHAR(150) NOT NULL DEFAULT '',
  `srno` INT NOT NULL DEFAULT 0,
  `tdsamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `totaldays` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `totalpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `totalqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` VARCHAR(20) NOT NULL DEFAULT '',
  `typeid` INT NOT NULL DEFAULT 0,
  `typeitem` VARCHAR(150) NOT NULL DEFAULT '',
  `voucherno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `transportermaster` (
  `userid` INT NOT NULL DEFAULT 0,
  `createdon` DATE NULL,
  `gstin` VARCHAR(150) NOT NULL DEFAULT '',
  `tcode` VARCHAR(20) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `trnsname` VARCHAR(150) NOT NULL DEFAULT '',
  `trnsphone` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `garretra_agency` (
  `slipno` INT NOT NULL DEFAULT 0,
  `upd` VARCHAR(20) NOT NULL DEFAULT '',
  `acdate` DATE NULL,
  `actrnasid` INT NOT NULL DEFAULT 0,
  `acyear` VARCHAR(150) NOT NULL DEFAULT '',
  `alcode` INT NOT NULL DEFAULT 0,
  `alonamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `alrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `bcd` VARCHAR(20) NOT NULL DEFAULT '',
  `bill` VARCHAR(150) NOT NULL DEFAULT '',
  `billid` INT NOT NULL DEFAULT 0,
  `chequedate` DATE NULL,
  `chequeno` VARCHAR(150) NOT NULL DEFAULT '',
  `clearingdate` DATE NULL,
  `companyid` INT NOT NULL DEFAULT 0,
  `cramount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `createdon` DATETIME NULL,
  `detach_flg` VARCHAR(150) NOT NULL DEFAULT '',
  `dramount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `eptid` INT NOT NULL DEFAULT 0,
  `gcode` VARCHAR(20) NOT NULL DEFAULT '',
  `lessqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `lrno` VARCHAR(150) NOT NULL DEFAULT '',
  `menutype` INT NOT NULL DEFAULT 0,
  `old_billid` INT NOT NULL DEFAULT 0,
  `partystatus` VARCHAR(150) NOT NULL DEFAULT '',
  `paydays` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `postingdate` DATE NULL,
  `py_menu` VARCHAR(255) NULL,
  `rectype` INT NOT NULL DEFAULT 0,
  `refactrnasid` INT NOT NULL DEFAULT 0,
  `refgcode` VARCHAR(20) NOT NULL DEFAULT '',
  `remarks` VARCHAR(150) NOT NULL DEFAULT '',
  `rpbills` VARCHAR(255) NULL,
  `slip` VARCHAR(255) NULL,
  `slipid` INT NOT NULL DEFAULT 0,
  `slips` VARCHAR(150) NOT NULL DEFAULT '',
  `tallied` VARCHAR(150) NOT NULL DEFAULT '',
  `totalpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `totalqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  `voucherno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `citymaster` (
  `cityname` VARCHAR(150) NOT NULL DEFAULT '',
  `createdon` VARCHAR(150) NOT NULL DEFAULT '',
  `distance` VARCHAR(255) NULL,
  `name` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `ctrans` (
  `acitemrate` DOUBLE NOT NULL DEFAULT 0,
  `amount` DOUBLE NOT NULL DEFAULT 0,
  `bal` DOUBLE NOT NULL DEFAULT 0,
  `batchno` VARCHAR(150) NOT NULL DEFAULT '',
  `billdt` VARCHAR(255) NULL,
  `billtransid` VARCHAR(150) NOT NULL DEFAULT '',
  `brand` VARCHAR(150) NOT NULL DEFAULT '',
  `cartno` VARCHAR(150) NOT NULL DEFAULT '',
  `carton_no` VARCHAR(150) NOT NULL DEFAULT '',
  `cat` VARCHAR(255) NULL,
  `catid` INT NOT NULL DEFAULT 0,
  `cha` VARCHAR(255) NULL,
  `colorcode` VARCHAR(150) NOT NULL DEFAULT '',
  `colorno` VARCHAR(150) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `cqty` DOUBLE NOT NULL DEFAULT 0,
  `cut` VARCHAR(255) NULL,
  `dat` VARCHAR(255) NULL,
  `desc1` VARCHAR(150) NOT NULL DEFAULT '',
  `desc2` VARCHAR(150) NOT NULL DEFAULT '',
  `desg` VARCHAR(255) NULL,
  `desg_type` VARCHAR(150) NOT NULL DEFAULT '',
  `design_img` VARCHAR(255) NULL,
  `disper` DOUBLE NOT NULL DEFAULT 0,
  `dou` VARCHAR(255) NULL,
  `dsublst` VARCHAR(255) NULL,
  `godown` VARCHAR(255) NULL,
  `gqty` DOUBLE NOT NULL DEFAULT 0,
  `grpname` VARCHAR(150) NOT NULL DEFAULT '',
  `gst_cess` DOUBLE NOT NULL DEFAULT 0,
  `hsncode` VARCHAR(20) NOT NULL DEFAULT '',
  `in_bill_id` INT NOT NULL DEFAULT 0,
  `itcode` VARCHAR(20) NOT NULL DEFAULT '',
  `item_dsgnno_id` INT NOT NULL DEFAULT 0,
  `item_print_name` VARCHAR(150) NOT NULL DEFAULT '',
  `item_screen_name` VARCHAR(150) NOT NULL DEFAULT '',
  `itemcode` VARCHAR(20) NOT NULL DEFAULT '',
  `kfc_amt` DOUBLE NOT NULL DEFAULT 0,
  `kfc_rate` DOUBLE NOT NULL DEFAULT 0,
  `lotno` VARCHAR(150) NOT NULL DEFAULT '',
  `menu_type` INT NOT NULL DEFAULT 0,
  `mrp` VARCHAR(255) NULL,
  `party` VARCHAR(255) NULL,
  `party_ch` VARCHAR(255) NULL,
  `party_disc` DOUBLE NOT NULL DEFAULT 0,
  `party_id` INT NOT NULL DEFAULT 0,
  `pcs` DOUBLE NOT NULL DEFAULT 0,
  `per` DOUBLE NOT NULL DEFAULT 0,
  `ppcs` DOUBLE NOT NULL DEFAULT 0,
  `pqty` DOUBLE NOT NULL DEFAULT 0,
  `prate` DOUBLE NOT NULL DEFAULT 0,
  `pur_bill_id` INT NOT NULL DEFAULT 0,
  `qty` DOUBLE NOT NULL DEFAULT 0,
  `qname` VARCHAR(150) NOT NULL DEFAULT '',
  `rate` DOUBLE NOT NULL DEFAULT 0,
  `rateincvat` DOUBLE NOT NULL DEFAULT 0,
  `rrate` DOUBLE NOT NULL DEFAULT 0,
  `scs` VARCHAR(255) NULL,
  `short` DOUBLE NOT NULL DEFAULT 0,
  `size_m` VARCHAR(255) NULL,
  `sizedesc` VARCHAR(150) NOT NULL DEFAULT '',
  `sman` VARCHAR(255) NULL,
  `smancode` VARCHAR(20) NOT NULL DEFAULT '',
  `spcs` DOUBLE NOT NULL DEFAULT 0,
  `sqty` DOUBLE NOT NULL DEFAULT 0,
  `srate` DOUBLE NOT NULL DEFAULT 0,
  `srno` INT NOT NULL DEFAULT 0,
  `stock` DOUBLE NOT NULL DEFAULT 0,
  `taka` VARCHAR(255) NULL,
  `tin` VARCHAR(255) NULL,
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  `uid` VARCHAR(150) NOT NULL DEFAULT '',
  `var` VARCHAR(255) NULL,
  `vatpercentage` DOUBLE NOT NULL DEFAULT 0,
  `weight` DOUBLE NOT NULL DEFAULT 0,
  `wrate` DOUBLE NOT NULL DEFAULT 0,
  `wtshrt` DOUBLE NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `addless_master` (
  `actrnasid` INT NOT NULL DEFAULT 0,
  `alacposting` VARCHAR(150) NOT NULL DEFAULT '',
  `albehavior` VARCHAR(150) NOT NULL DEFAULT '',
  `alcalwithbillamt` VARCHAR(20) NOT NULL DEFAULT '0',
  `aldescptn` VARCHAR(150) NOT NULL DEFAULT '',
  `alformula` VARCHAR(150) NOT NULL DEFAULT '',
  `aloutput` VARCHAR(150) NOT NULL DEFAULT '',
  `alremark` VARCHAR(150) NOT NULL DEFAULT '',
  `alsourceval` VARCHAR(150) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `rateamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rmddesml` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rndmode` VARCHAR(150) NOT NULL DEFAULT '',
  `showorder` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `recdtrn_trans_ag` (
  `alaccid` INT NOT NULL DEFAULT 0,
  `alamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `albehavior` VARCHAR(150) NOT NULL DEFAULT '',
  `alcalwithbillamt` VARCHAR(150) NOT NULL DEFAULT '',
  `alexpression` VARCHAR(150) NOT NULL DEFAULT '',
  `alkind` VARCHAR(150) NOT NULL DEFAULT '',
  `aloutput` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `altransid` INT NOT NULL DEFAULT 0,
  `balance` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `bankid` INT NOT NULL DEFAULT 0,
  `billid` INT NOT NULL DEFAULT 0,
  `billno` VARCHAR(150) NOT NULL DEFAULT '',
  `billorcheqno` VARCHAR(150) NOT NULL DEFAULT '',
  `billorchqdate` DATE NULL,
  `broker` VARCHAR(150) NOT NULL DEFAULT '',
  `chq_issued` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `chq_srno` INT NOT NULL DEFAULT 0,
  `cramount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `detach_flg` VARCHAR(150) NOT NULL DEFAULT '',
  `dharadays` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dramount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `esrno` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `expayupd` VARCHAR(150) NOT NULL DEFAULT '',
  `intdisamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `intperoronamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `lrno` VARCHAR(150) NOT NULL DEFAULT '',
  `old_trnsid` INT NOT NULL DEFAULT 0,
  `oldslipno` VARCHAR(150) NOT NULL DEFAULT '',
  `recd_amt_div` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `remarks` VARCHAR(150) NOT NULL DEFAULT '',
  `rg_issued` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rgdispid` INT NOT NULL DEFAULT 0,
  `rgpvhid` INT NOT NULL DEFAULT 0,
  `sdorrateamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `slipid` INT NOT NULL DEFAULT 0,
  `srno` INT NOT NULL DEFAULT 0,
  `tdsamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `totaldays` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `totalpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `totalqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `transprt` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `trnspid` INT NOT NULL DEFAULT 0,
  `typeid` INT NOT NULL DEFAULT 0,
  `typeitem` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `recdtrn_ag` (
  `actransid` INT NOT NULL DEFAULT 0,
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `auto_post` VARCHAR(255) NULL,
  `avgdays` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `balance` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `brkchlnid` INT NOT NULL DEFAULT 0,
  `brkdate` DATE NULL,
  `brok` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `brok_remk` VARCHAR(150) NOT NULL DEFAULT '',
  `brokamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `brokcomp` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `brokper` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `comm_frm_cust` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `comm_mode` VARCHAR(150) NOT NULL DEFAULT '',
  `companycode` VARCHAR(20) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `createdon` DATETIME NULL,
  `ddadjamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `ddamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `ddbalamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dddate` DATE NULL,
  `ddno` VARCHAR(150) NOT NULL DEFAULT '',
  `deducted` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `detach_flg` VARCHAR(150) NOT NULL DEFAULT '',
  `discamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `fullpaid` VARCHAR(150) NOT NULL DEFAULT '',
  `gcode` VARCHAR(20) NOT NULL DEFAULT '',
  `gst_perc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `gstamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `mnuactransid` INT NOT NULL DEFAULT 0,
  `mnutype` INT NOT NULL DEFAULT 0,
  `old_billid` INT NOT NULL DEFAULT 0,
  `old_trnsid` INT NOT NULL DEFAULT 0,
  `other_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `partentry` VARCHAR(255) NULL,
  `paytime` TIME NULL,
  `person` VARCHAR(255) NULL,
  `py_menu` VARCHAR(255) NULL,
  `recived` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `remarks` VARCHAR(150) NOT NULL DEFAULT '',
  `rgadv_voucher` VARCHAR(255) NULL,
  `rgdisp_id` INT NOT NULL DEFAULT 0,
  `selectedbillno` VARCHAR(150) NOT NULL DEFAULT '',
  `slip` VARCHAR(255) NULL,
  `slipno` VARCHAR(150) NOT NULL DEFAULT '',
  `transdate` DATE NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  `voucherno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `designmaster` (
  `acid` INT NOT NULL DEFAULT 0,
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `balance` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `barctag` VARCHAR(150) NOT NULL DEFAULT '',
  `btmcolr` VARCHAR(150) NOT NULL DEFAULT '',
  `cattype` VARCHAR(150) NOT NULL DEFAULT '',
  `costrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cut` VARCHAR(150) NOT NULL DEFAULT '',
  `description` VARCHAR(150) NOT NULL DEFAULT '',
  `design` VARCHAR(150) NOT NULL DEFAULT '',
  `dptacolr` VARCHAR(150) NOT NULL DEFAULT '',
  `dtype` VARCHAR(150) NOT NULL DEFAULT '',
  `dwork` VARCHAR(150) NOT NULL DEFAULT '',
  `fbrc_type` VARCHAR(150) NOT NULL DEFAULT '',
  `hndwk_cost` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `image` VARCHAR(150) NOT NULL DEFAULT '',
  `inward` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `itmrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `lrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `margin` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `misc_cost` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `opbal` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `outward` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pack` VARCHAR(150) NOT NULL DEFAULT '',
  `per` VARCHAR(150) NOT NULL DEFAULT '',
  `quality` VARCHAR(150) NOT NULL DEFAULT '',
  `qualityid` VARCHAR(150) NOT NULL DEFAULT '',
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `sel` VARCHAR(255) NULL,
  `stich_cst` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `stock` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tpcolr` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `subitemgrp` (
  `add1` VARCHAR(255) NULL,
  `add1p` VARCHAR(255) NULL,
  `add2p` VARCHAR(255) NULL,
  `add3p` VARCHAR(255) NULL,
  `gcode` VARCHAR(150) NOT NULL DEFAULT '',
  `gname` VARCHAR(150) NOT NULL DEFAULT '',
  `gpname` VARCHAR(150) NOT NULL DEFAULT '',
  `les1` VARCHAR(255) NULL,
  `les1p` VARCHAR(255) NULL,
  `les2p` VARCHAR(255) NULL,
  `les3p` VARCHAR(255) NULL,
  `size` VARCHAR(255) NULL,
  `subgpname` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `hastemaster` (
  `hastedesc` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `takas` (
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `billid` VARCHAR(150) NOT NULL DEFAULT '',
  `billtransid` INT NOT NULL DEFAULT 0,
  `bsrno` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `btran_unique_id` INT NOT NULL DEFAULT 0,
  `chkkg` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `chkmtrs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `contakarow` VARCHAR(150) NOT NULL DEFAULT '',
  `cpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `itemcode` VARCHAR(150) NOT NULL DEFAULT '',
  `itmcode` VARCHAR(20) NOT NULL DEFAULT '',
  `kgdiff` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `lotno` VARCHAR(150) NOT NULL DEFAULT '',
  `machineid` VARCHAR(150) NOT NULL DEFAULT '',
  `mtrsdiff` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pchaln` VARCHAR(150) NOT NULL DEFAULT '',
  `pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `ppcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `purtrid` INT NOT NULL DEFAULT 0,
  `qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rowno` INT NOT NULL DEFAULT 0,
  `short` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `shrt_per` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `spcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `sqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `taka` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `takano` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `takarow` VARCHAR(255) NULL,
  `tp` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tp_desc` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `trtype` VARCHAR(150) NOT NULL DEFAULT '',
  `ubillid` INT NOT NULL DEFAULT 0,
  `uid` VARCHAR(20) NOT NULL DEFAULT '',
  `waste` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `weight` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `wtshrt` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `journaltrn` (
  `acgrpid` INT NOT NULL DEFAULT 0,
  `amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `auto_post` VARCHAR(150) NOT NULL DEFAULT '',
  `billcheq` VARCHAR(255) NULL,
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `companyid` VARCHAR(150) NOT NULL DEFAULT '',
  `mnutype` INT NOT NULL DEFAULT 0,
  `rmk` VARCHAR(255) NULL,
  `slip` VARCHAR(150) NOT NULL DEFAULT '',
  `slipno` VARCHAR(150) NOT NULL DEFAULT '',
  `transdate` DATE NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  `voucherno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `journaltrn_trans` (
  `alcode` VARCHAR(20) NOT NULL DEFAULT '',
  `alonamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `alrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `bbalance` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `billid` INT NOT NULL DEFAULT 0,
  `chqno` VARCHAR(150) NOT NULL DEFAULT '',
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `crremark` VARCHAR(150) NOT NULL DEFAULT '',
  `debit` VARCHAR(150) NOT NULL DEFAULT '',
  `mac` VARCHAR(255) NULL,
  `macamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `macdc` VARCHAR(255) NULL,
  `mainacid` INT NOT NULL DEFAULT 0,
  `mastertransid` INT NOT NULL DEFAULT 0,
  `partyacid` INT NOT NULL DEFAULT 0,
  `remarks` VARCHAR(150) NOT NULL DEFAULT '',
  `rowid` INT NOT NULL DEFAULT 0,
  `srno` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `student` (
  `actypegrpid` INT NOT NULL DEFAULT 0,
  `add1` VARCHAR(255) NULL,
  `add2` VARCHAR(255) NULL,
  `admn_strd` VARCHAR(255) NULL,
  `caste` VARCHAR(255) NULL,
  `city` VARCHAR(150) NOT NULL DEFAULT '',
  `code` VARCHAR(20) NOT NULL DEFAULT '',
  `com` VARCHAR(255) NULL,
  `com_date` DATE NOT NULL DEFAULT '1979-05-26',
  `date_o_adm` DATE NULL,
  `date_o_brt` DATE NULL,
  `division` VARCHAR(255) NULL,
  `dos_code` VARCHAR(20) NOT NULL DEFAULT '',
  `email` VARCHAR(150) NOT NULL DEFAULT '',
  `fathr_name` VARCHAR(150) NOT NULL DEFAULT '',
  `fees_date` DATE NOT NULL DEFAULT '1979-05-26',
  `fr_occuptn` VARCHAR(255) NULL,
  `fr_qualfcn` VARCHAR(255) NULL,
  `gender` VARCHAR(255) NULL,
  `gr_no` VARCHAR(150) NOT NULL DEFAULT '',
  `gurdn_name` VARCHAR(150) NOT NULL DEFAULT '',
  `img_name` VARCHAR(150) NOT NULL DEFAULT '',
  `lst_schl` VARCHAR(255) NULL,
  `lst_slp_dt` DATE NOT NULL DEFAULT '1979-05-26',
  `mob` VARCHAR(255) NULL,
  `mothr_name` VARCHAR(150) NOT NULL DEFAULT '',
  `mothr_tng` VARCHAR(255) NULL,
  `mtr_occuptn` VARCHAR(150) NOT NULL DEFAULT '',
  `mtr_qualfc` VARCHAR(150) NOT NULL DEFAULT '',
  `phone` VARCHAR(150) NOT NULL DEFAULT '',
  `place_brth` VARCHAR(255) NULL,
  `pr_std` VARCHAR(150) NOT NULL DEFAULT '',
  `relation` VARCHAR(255) NULL,
  `religion` VARCHAR(255) NULL,
  `roll_no` VARCHAR(150) NOT NULL DEFAULT '',
  `st_name` VARCHAR(150) NOT NULL DEFAULT '',
  `sub_caste` VARCHAR(255) NULL,
  `surname` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `van` VARCHAR(255) NULL,
  `van_date` DATE NOT NULL DEFAULT '1979-05-26',
  `vh_type` VARCHAR(20) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `takatrans` (
  `out_millcode` VARCHAR(20) NOT NULL DEFAULT '',
  `out_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `out_date` DATE NULL,
  `pur_utn` INT NOT NULL DEFAULT 0,
  `pur_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pur_date` DATE NULL,
  `pur_direct` VARCHAR(10) NOT NULL DEFAULT '',
  `trn_rowno` INT NOT NULL DEFAULT 0,
  `chkmtrs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `mtrsdiff` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `weight` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `chkkg` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `kgdiff` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pur_shortage` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pur_shortage_perc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `weavercode` VARCHAR(20) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `conpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `conqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `in_billid` INT NOT NULL DEFAULT 0,
  `in_millid` INT NOT NULL DEFAULT 0,
  `in_recev_mtrs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `in_recev_pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `itemcode` VARCHAR(20) NOT NULL DEFAULT '',
  `mtrs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `ok` VARCHAR(150) NOT NULL DEFAULT '',
  `out_bal_mtrs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `out_bal_pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `out_billid` INT NOT NULL DEFAULT 0,
  `out_direct` VARCHAR(150) NOT NULL DEFAULT '',
  `out_millid` INT NOT NULL DEFAULT 0,
  `out_mtrs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `out_pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `out_taka_trans_id` INT NOT NULL DEFAULT 0,
  `out_utn` VARCHAR(255) NULL,
  `pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pur_balmtrs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pur_balpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pur_billid` INT NOT NULL DEFAULT 0,
  `pur_taka_trans_id` INT NOT NULL DEFAULT 0,
  `short` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `weaverid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `catlog` (
  `cat` VARCHAR(150) NOT NULL DEFAULT '',
  `catype` VARCHAR(150) NOT NULL DEFAULT '',
  `disgid` INT NOT NULL DEFAULT 0,
  `itmwise` VARCHAR(150) NOT NULL DEFAULT '',
  `sel` TINYINT(1) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `areamaster` (
  `areaname` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `productionmst` (
  `actransid` INT NOT NULL DEFAULT 0,
  `billchldetid` INT NOT NULL DEFAULT 0,
  `billchlid` INT NOT NULL DEFAULT 0,
  `boxno` VARCHAR(150) NOT NULL DEFAULT '',
  `colorid` INT NOT NULL DEFAULT 0,
  `colorno` VARCHAR(150) NOT NULL DEFAULT '',
  `colour` VARCHAR(150) NOT NULL DEFAULT '',
  `crtwght` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `denier` VARCHAR(150) NOT NULL DEFAULT '',
  `entrydate` DATE NULL,
  `grosswt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `itemid` INT NOT NULL DEFAULT 0,
  `lotno` VARCHAR(150) NOT NULL DEFAULT '',
  `netwt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `party` VARCHAR(150) NOT NULL DEFAULT '',
  `prodid` INT NOT NULL DEFAULT 0,
  `provhno` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tareperc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tarewt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  `twist` VARCHAR(150) NOT NULL DEFAULT '',
  `units` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `upd` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `stktype` (
  `acids` VARCHAR(255) NOT NULL DEFAULT '',
  `module` VARCHAR(150) NOT NULL DEFAULT '',
  `p_id` INT NOT NULL DEFAULT 0,
  `party` VARCHAR(255) NULL,
  `stktypes` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `colormst` (
  `color` VARCHAR(150) NOT NULL DEFAULT '',
  `colorno` VARCHAR(150) NOT NULL DEFAULT '',
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `inputdesign_master` (
  `companyid` INT NOT NULL DEFAULT 0,
  `rndoff_net` VARCHAR(255) NULL COMMENT 'Round Off Net Amount:The net amount of a bill is rounded off:YES+NO',
  `desp` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'Despatch Details:Despatch details are asked with the bill:YES+NO',
  `barcode` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'Barcode Entry:Items are entered by their barcode:YES+NO',
  `mergerow` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'Merge Similar Rows:Rows of the same item are merged into one:YES+NO',
  `partywise_item` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'Party Wise Items:Items are listed and kept party wise:YES+NO',
  `autocating` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'Account Auto Casting:Accounts are cast automatically:YES+NO',
  `rep_party_ac` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'Repeat Party Account:The party of the last bill is repeated in the next one:YES+NO',
  `menutype` INT NOT NULL DEFAULT 0,
  `naturecode` VARCHAR(20) NOT NULL DEFAULT '',
  `no` VARCHAR(150) NOT NULL DEFAULT '',
  `padname` VARCHAR(150) NOT NULL DEFAULT '',
  `pvalue` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `singlepost` VARCHAR(255) NULL COMMENT 'Single Account Posting:The whole bill is posted to one account:YES+NO',
  `sourcetransmenuname` VARCHAR(150) NOT NULL DEFAULT '',
  `showtrans` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'Show Transaction Details:The details of the transaction are shown:YES+NO',
  `enbleaddless` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'Enable Add Less:Add and less entries are allowed on the bill:YES+NO',
  `ac_post` VARCHAR(20) NOT NULL DEFAULT '1' COMMENT 'Account Posting:The bill is posted to the accounts:YES+NO',
  `gst_def_perc` DECIMAL(15,3) NOT NULL DEFAULT 0 COMMENT 'Default Gst Percent:The GST percent taken when an item has none:',
  `itmgst` VARCHAR(20) NOT NULL DEFAULT '0' COMMENT 'Item Wise Gst:GST is taken item wise:YES+NO',
  `prnmode` VARCHAR(20) NOT NULL DEFAULT 'WINDOWS' COMMENT 'Print Mode:How the bill is printed:WINDOWS+DOS',
  `style` VARCHAR(50) NOT NULL DEFAULT 'DEFAULT' COMMENT 'Entry Style:Layout of the entry window:DEFAULT+DESIGN SUBLIST',
  `transtype` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Saving Table:Table the entries are posted to:BTRANS+CTRANS',
  `trans_get_type` VARCHAR(150) NOT NULL DEFAULT '' COMMENT 'Getting Table:Table the saved entries are read from:BTRANS+CTRANS',
  `itmlistertype` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'Item Lister:Kind of list offered in the item column:DEFAULT+CODE LIST+ITEM AND DESIGN+CCARD',
  `tr_sale_sublst_mode` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'Sub List Detail Style:How the pieces of a line are typed in its sub list (NONE for no sub list):NONE|+|,',
  `tr_sale_sublst_cal_mode` VARCHAR(50) NOT NULL DEFAULT '' COMMENT 'Sub List Calculation:How each entry of a sub list is counted:NONE+ROUND',
  `itmwisevat` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'Item Wise Vat:VAT is calculated item wise:YES+NO',
  `rep_itm_row` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'Repeat Item Row:The item row above is repeated in a new row:YES+NO',
  `co_auto_addless` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'Auto Add Less:The add and less entries of the company are added by themselves:YES+NO',
  `rep_items` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'Repeat Items:The same item may be entered again in a bill:YES+NO',
  `item_sum` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'Item Sum:Quantities of the same item are summed:YES+NO',
  `save_stcode` VARCHAR(10) NOT NULL DEFAULT '0' COMMENT 'Save State Code:The state code of the party is saved with the bill:YES+NO',
  `trnasid` INT NOT NULL DEFAULT 0,
  `yes` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `barcodes` (
  `barcode` VARCHAR(150) NOT NULL DEFAULT '',
  `bcode` VARCHAR(20) NOT NULL DEFAULT '',
  `billdt` VARCHAR(255) NULL,
  `billtransid` INT NOT NULL DEFAULT 0,
  `bilno` VARCHAR(150) NOT NULL DEFAULT '',
  `brand` VARCHAR(150) NOT NULL DEFAULT '',
  `catlog` VARCHAR(150) NOT NULL DEFAULT '',
  `colour` VARCHAR(150) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `cut` VARCHAR(255) NULL,
  `desc1` VARCHAR(150) NOT NULL DEFAULT '',
  `desc2` VARCHAR(150) NOT NULL DEFAULT '',
  `desg` VARCHAR(150) NOT NULL DEFAULT '',
  `grpname` VARCHAR(150) NOT NULL DEFAULT '',
  `itemid` INT NOT NULL DEFAULT 0,
  `mrp` VARCHAR(255) NULL,
  `mtrdtail` VARCHAR(150) NOT NULL DEFAULT '',
  `party` VARCHAR(255) NULL,
  `prate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `qcode` VARCHAR(150) NOT NULL DEFAULT '',
  `qname` VARCHAR(150) NOT NULL DEFAULT '',
  `rsymbl` VARCHAR(150) NOT NULL DEFAULT '',
  `sale_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `srate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  `ubar` VARCHAR(255) NULL,
  KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `eway` (
  `ackdt` VARCHAR(255) NULL,
  `ackno` VARCHAR(150) NOT NULL DEFAULT '',
  `airway_dt` VARCHAR(150) NOT NULL DEFAULT '',
  `airway_no` VARCHAR(150) NOT NULL DEFAULT '',
  `billid` INT NOT NULL DEFAULT 0,
  `distance` VARCHAR(255) NULL,
  `doc_type` VARCHAR(20) NOT NULL DEFAULT '',
  `eway_dt` VARCHAR(150) NOT NULL DEFAULT '',
  `eway_mode` VARCHAR(150) NOT NULL DEFAULT '',
  `eway_no` VARCHAR(150) NOT NULL DEFAULT '',
  `eway_vlid_dt` VARCHAR(150) NOT NULL DEFAULT '',
  `hsn_codes` VARCHAR(255) NULL,
  `irn` VARCHAR(255) NULL,
  `signedqrcode` TEXT NULL,
  `sub_type` VARCHAR(20) NOT NULL DEFAULT '',
  `sup_type` VARCHAR(20) NOT NULL DEFAULT '',
  `transtype` VARCHAR(20) NOT NULL DEFAULT '',
  `vheclno` VARCHAR(150) NOT NULL DEFAULT '',
  `vhecltyp` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `gstslbmst` (
  `slab` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `settings` (
  -- print settings per menu; frmPrefSettings reads by position: 0 Trnasid, 2 menu_descr,
  -- 3 Print (format names, comma list), 4 CompanyId, 5 Type (comma list)
  `Trnasid` INT NOT NULL DEFAULT 0,
  `menutype` INT NOT NULL DEFAULT 0,
  `menu_descr` VARCHAR(150) NOT NULL DEFAULT '',
  `Print` VARCHAR(255) NOT NULL DEFAULT '',
  `CompanyId` INT NOT NULL DEFAULT 0,
  `Type` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`Trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `brokerage` (
  `billid` INT NOT NULL DEFAULT 0,
  `brok_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `brok_dt` VARCHAR(20) NULL,
  `brok_on` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `brok_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `page` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `salesman` (
  `scode` VARCHAR(20) NOT NULL DEFAULT '',
  `sname` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `yarnproduction` (
  `chease` VARCHAR(255) NULL,
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `colorid` INT NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0,
  `danierid` INT NOT NULL DEFAULT 0,
  `edate` DATE NULL,
  `machine` VARCHAR(255) NULL,
  `netwt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `partyid` INT NOT NULL DEFAULT 0,
  `shadeno` VARCHAR(150) NOT NULL DEFAULT '',
  `srno` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `upd` VARCHAR(150) NOT NULL DEFAULT '0',
  `voucher` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `bankmst` (
  `bank` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `catlogtrans` (
  `catid` INT NOT NULL DEFAULT 0,
  `costrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `disgid` INT NOT NULL DEFAULT 0,
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `sel` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `sizemst` (
  `add1` VARCHAR(255) NULL,
  `add1p` VARCHAR(255) NULL,
  `add2p` VARCHAR(255) NULL,
  `add3p` VARCHAR(255) NULL,
  `gpid` INT NOT NULL DEFAULT 0,
  `les1` VARCHAR(255) NULL,
  `les1p` VARCHAR(255) NULL,
  `les2p` VARCHAR(255) NULL,
  `les3p` VARCHAR(255) NULL,
  `size` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `btransub` (
  `billid` INT NOT NULL DEFAULT 0,
  `coid` INT NOT NULL DEFAULT 0,
  `desgid` INT NOT NULL DEFAULT 0,
  `item_row` VARCHAR(255) NULL,
  `itmsrno` VARCHAR(150) NOT NULL DEFAULT '',
  `menutype` INT NOT NULL DEFAULT 0,
  `pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `ppcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `spcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `srno` INT NOT NULL DEFAULT 0,
  `taka` VARCHAR(255) NULL,
  -- the design inward (033) inserts its lines without a key and leaves it to the table
  `trnasid` INT NOT NULL AUTO_INCREMENT,
  `vhdt` VARCHAR(255) NULL,
  `vhno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `cutting` (
  `bilid` INT NOT NULL DEFAULT 0,
  `bookid` INT NOT NULL DEFAULT 0,
  `box` VARCHAR(255) NULL,
  `cardno` VARCHAR(150) NOT NULL DEFAULT '',
  `coid` INT NOT NULL DEFAULT 0,
  `cst_basic` VARCHAR(255) NULL,
  `cst_rate_mtr` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cst_rate_pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cut` VARCHAR(255) NULL,
  `cut_chrge` VARCHAR(255) NULL,
  `cutchrg` VARCHAR(255) NULL,
  `cutshrt` VARCHAR(255) NULL,
  `dates` DATE NULL,
  `design` VARCHAR(255) NULL,
  `dhara` VARCHAR(255) NULL,
  `flg` INT NOT NULL DEFAULT 0,
  `gdisc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `greyitmid` INT NOT NULL DEFAULT 0,
  `greyqual` VARCHAR(255) NULL,
  `gry_disc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `gry_gamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `gry_mtr` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `gry_netamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `gry_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `interest` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `itmid` INT NOT NULL DEFAULT 0,
  `lotno` VARCHAR(150) NOT NULL DEFAULT '',
  `menutype` INT NOT NULL DEFAULT 0,
  `mrgin` VARCHAR(255) NULL,
  `net_income` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `packing` VARCHAR(255) NULL,
  `partyid` INT NOT NULL DEFAULT 0,
  `pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pdisc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pro_disc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pro_gamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pro_mtr` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pro_netamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pro_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `sale_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `screen` VARCHAR(255) NULL,
  `secd_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `secd_pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `secd_rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `sndrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `vhno` VARCHAR(150) NOT NULL DEFAULT '',
  `weaverid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `ddretmst_ag` (
  `bank` VARCHAR(255) NULL,
  `bilid` INT NOT NULL DEFAULT 0,
  `bno` VARCHAR(150) NOT NULL DEFAULT '',
  `clear` VARCHAR(150) NOT NULL DEFAULT '0',
  `coid` INT NOT NULL DEFAULT 0,
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `com_paid_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `commpaid` INT NOT NULL DEFAULT 0,
  `custid` INT NOT NULL DEFAULT 0,
  `ddamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dddt` VARCHAR(255) NULL,
  `ddno` VARCHAR(150) NOT NULL DEFAULT '',
  `ddtoparty` VARCHAR(255) NULL,
  `etype` VARCHAR(20) NOT NULL DEFAULT '',
  `payrecd_id` INT NOT NULL DEFAULT 0,
  `payvhid` INT NOT NULL DEFAULT 0,
  `payvhno` VARCHAR(150) NOT NULL DEFAULT '',
  `reason` VARCHAR(255) NULL,
  `remark` VARCHAR(150) NOT NULL DEFAULT '',
  `smanac` VARCHAR(255) NULL,
  `suppid` INT NOT NULL DEFAULT 0,
  `tdate` DATE NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `upd` VARCHAR(255) NULL,
  `user_id` INT NOT NULL DEFAULT 0,
  `vhno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `inputdesign_child` (
  `colcombo` VARCHAR(255) NULL,
  `coldatatype` VARCHAR(20) NOT NULL DEFAULT '',
  `coldbfield` VARCHAR(255) NULL,
  `colformula` VARCHAR(255) NULL,
  `colorder` VARCHAR(255) NULL,
  `coltext` VARCHAR(150) NOT NULL DEFAULT '',
  `coltype` VARCHAR(150) NOT NULL DEFAULT '',
  `colwidth_800` VARCHAR(255) NULL,
  `colwidth_other` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `decimals` VARCHAR(255) NULL,
  `editable` VARCHAR(255) NULL,
  `MasterTransID` INT NOT NULL DEFAULT 0,
  `showinbill` VARCHAR(255) NULL,
  `showingformula` VARCHAR(255) NULL,
  `showsum` VARCHAR(255) NULL,
  `skip` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `logs` (
  `actdttime` VARCHAR(255) NULL,
  `actiondt` VARCHAR(255) NULL,
  `actiontype` VARCHAR(150) NOT NULL DEFAULT '',
  `coid` INT NOT NULL DEFAULT 0,
  `coname` VARCHAR(150) NOT NULL DEFAULT '',
  `docdt` VARCHAR(255) NULL,
  `menuname` VARCHAR(150) NOT NULL DEFAULT '',
  `menutype` INT NOT NULL DEFAULT 0,
  `parentmenu` VARCHAR(255) NULL,
  `pcname` VARCHAR(150) NOT NULL DEFAULT '',
  `reason` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  `username` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `postreg` (
  `bank` VARCHAR(255) NULL,
  `bno` VARCHAR(150) NOT NULL DEFAULT '',
  `chqamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `chqdt` VARCHAR(255) NULL,
  `chqno` VARCHAR(150) NOT NULL DEFAULT '',
  `courier` VARCHAR(255) NULL,
  `courierno` VARCHAR(150) NOT NULL DEFAULT '',
  `edate` VARCHAR(150) NOT NULL DEFAULT '',
  `partyid` INT NOT NULL DEFAULT 0,
  `paybookno` VARCHAR(150) NOT NULL DEFAULT '',
  `payid` INT NOT NULL DEFAULT 0,
  `remark` VARCHAR(150) NOT NULL DEFAULT '',
  `supplierid` INT NOT NULL DEFAULT 0,
  `tags` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `dyeingmstr` (
  `mname` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `final` (
  `cap_acid` INT NOT NULL DEFAULT 0,
  `cl_acid` INT NOT NULL DEFAULT 0,
  `co_id` INT NOT NULL DEFAULT 0,
  `pl_acid` INT NOT NULL DEFAULT 0,
  `stock` VARCHAR(255) NULL,
  `tm_acid` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `itemopeningmst` (
  `acdate` VARCHAR(150) NOT NULL DEFAULT '',
  `acyear` VARCHAR(150) NOT NULL DEFAULT '',
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0,
  `itemid` INT NOT NULL DEFAULT 0,
  `opmeters` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `oppieces` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `weight` DECIMAL(15,3) NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `openingmst` (
  `account` VARCHAR(255) NULL,
  `companyid` INT NOT NULL DEFAULT 0,
  `finish` VARCHAR(255) NULL,
  `grey` VARCHAR(255) NULL,
  `mill` VARCHAR(255) NULL,
  `opamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `opening` VARCHAR(255) NULL,
  `opmeters` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `oppcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `quality` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `party_item_trans` (
  `acgrpid` INT NOT NULL DEFAULT 0,
  `acid` INT NOT NULL DEFAULT 0,
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `cut` VARCHAR(255) NULL,
  `dis_perc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `itcode` VARCHAR(20) NOT NULL DEFAULT '',
  `itemcode` VARCHAR(20) NOT NULL DEFAULT '',
  `itemname` VARCHAR(150) NOT NULL DEFAULT '',
  `per` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rates` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `purchermst` (
  `perc` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pname` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `billrg` (
  `companyid` INT NOT NULL DEFAULT 0,
  `billid` INT NOT NULL DEFAULT 0,
  `billno` VARCHAR(150) NOT NULL DEFAULT '',
  `caption` VARCHAR(255) NULL,
  `rg_paid` INT NOT NULL DEFAULT 0,
  `rgp_dt` DATE NULL,
  `rgvhid` INT NOT NULL DEFAULT 0,
  `text` VARCHAR(150) NOT NULL DEFAULT '',
  `tr_type` VARCHAR(20) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `item_sub_entry` (
  `billtransid` INT NOT NULL DEFAULT 0,
  `color` VARCHAR(255) NULL,
  `color_id` INT NOT NULL DEFAULT 0,
  `design` VARCHAR(150) NOT NULL DEFAULT '',
  `itemcode` VARCHAR(20) NOT NULL DEFAULT '',
  `ppcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `spcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `sqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `srno` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `purcher_trans` (
  `acid` INT NOT NULL DEFAULT 0,
  `flg` VARCHAR(150) NOT NULL DEFAULT '',
  `frmdt` VARCHAR(255) NULL,
  `pusrmstid` INT NOT NULL DEFAULT 0,
  `todt` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `reportsetting` (
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `letterfooter` VARCHAR(255) NULL,
  `letterheader` VARCHAR(255) NULL,
  `rptcaption` VARCHAR(150) NOT NULL DEFAULT '',
  `srno` INT NOT NULL DEFAULT 0,
  `title` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `visible` VARCHAR(255) NULL,
  `width` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `rg_dispatch` (
  `adjrg` VARCHAR(150) NOT NULL DEFAULT '',
  `balpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `coid` INT NOT NULL DEFAULT 0,
  `custid` INT NOT NULL DEFAULT 0,
  `dlr_bilid` INT NOT NULL DEFAULT 0,
  `dlr_lrdt` DATE NULL,
  `dlr_lrno` VARCHAR(150) NOT NULL DEFAULT '',
  `dlr_trnsp_id` INT NOT NULL DEFAULT 0,
  `expamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `extramt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `remark` VARCHAR(150) NOT NULL DEFAULT '',
  `rgamt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rgbillid` INT NOT NULL DEFAULT 0,
  `rgpaid` INT NOT NULL DEFAULT 0,
  `rgvhid` INT NOT NULL DEFAULT 0,
  `suppid` INT NOT NULL DEFAULT 0,
  `title` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `upd` VARCHAR(255) NULL,
  `userid` INT NOT NULL DEFAULT 0,
  `vhdt` DATE NULL,
  `vhno` VARCHAR(150) NOT NULL DEFAULT '',
  `vtype` VARCHAR(20) NOT NULL DEFAULT '',
  `wofexrta` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `notepad` (
  `coid` INT NOT NULL DEFAULT 0,
  `header` VARCHAR(255) NULL,
  `letter` VARCHAR(255) NULL,
  `partyid` INT NOT NULL DEFAULT 0,
  `tdate` DATE NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `vhno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `printmaster` (
  `company` VARCHAR(255) NULL,
  `companyaddr` VARCHAR(150) NOT NULL DEFAULT '',
  `doubleprint` VARCHAR(255) NULL,
  `imagehorz` VARCHAR(255) NULL,
  `imagepath` VARCHAR(150) NOT NULL DEFAULT '',
  `imagevert` VARCHAR(255) NULL,
  `itemprint` VARCHAR(255) NULL,
  `itemprinthoriz` VARCHAR(255) NULL,
  `landspace` VARCHAR(255) NULL,
  `leaveitemspace` VARCHAR(255) NULL,
  `pageeject` VARCHAR(255) NULL,
  `print` VARCHAR(255) NULL,
  `printaddless0` VARCHAR(255) NULL,
  `printname` VARCHAR(150) NOT NULL DEFAULT '',
  `richtext` TEXT NULL,
  `printdocument` VARCHAR(5) NULL,
  `billdet` VARCHAR(5) NULL,
  `leaveitemdetailsspace` VARCHAR(5) NULL,
  `alltrim` VARCHAR(5) NULL,
  `addlesstype` VARCHAR(20) NULL,
  `size` VARCHAR(255) NULL,
  `subitemprinthorz` VARCHAR(255) NULL,
  `subitemprintvert` VARCHAR(255) NULL,
  `sumaftereachaddless` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `terms_ag` (
  `cust_id` INT NOT NULL DEFAULT 0,
  `sup_id` INT NOT NULL DEFAULT 0,
  `terms` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `billreservation` (
  `billid` INT NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0,
  `drvserial` VARCHAR(150) NOT NULL DEFAULT '',
  `mnutype` VARCHAR(20) NOT NULL DEFAULT '',
  `pcname` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `chequemaster` (
  `accountno` VARCHAR(150) NOT NULL DEFAULT '',
  `bankacid` INT NOT NULL DEFAULT 0,
  `cheqmax` VARCHAR(255) NULL,
  `chq_serial_ends` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `chq_serial_starts` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0,
  `current_chq_no` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `getvourcherno` (
  `billno` VARCHAR(150) NOT NULL DEFAULT '',
  `coid` INT NOT NULL DEFAULT 0,
  `drvserial` VARCHAR(150) NOT NULL DEFAULT '',
  `menutype` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `vouchrno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `godown` (
  `godown` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `gstr2b_xl` (
  `b2_dt` DATE NULL,
  `b2doc_dt` DATE NULL,
  `b2doc_no` VARCHAR(150) NOT NULL DEFAULT '',
  `b2taxbleval` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `b2taxval` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cess` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `cgst` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `co_gstin` VARCHAR(150) NOT NULL DEFAULT '',
  `coid` INT NOT NULL DEFAULT 0,
  `db` VARCHAR(255) NULL,
  `doc_dt` DATE NULL,
  `doc_no` VARCHAR(150) NOT NULL DEFAULT '',
  `doc_type` VARCHAR(20) NOT NULL DEFAULT '',
  `fdate` DATE NULL,
  `flg` VARCHAR(150) NOT NULL DEFAULT '',
  `gstin` VARCHAR(150) NOT NULL DEFAULT '',
  `igst` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `lname` VARCHAR(150) NOT NULL DEFAULT '',
  `menutype` INT NOT NULL DEFAULT 0,
  `mnth` VARCHAR(255) NULL,
  `mnthno` VARCHAR(150) NOT NULL DEFAULT '',
  `sgst` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `sheet` VARCHAR(255) NULL,
  `taxbleval` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `taxperiod` VARCHAR(150) NOT NULL DEFAULT '',
  `taxval` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_employi` (
  `catog` VARCHAR(255) NULL,
  `catog_id` INT NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0,
  `depart_id` INT NOT NULL DEFAULT 0,
  `desig_id` INT NOT NULL DEFAULT 0,
  `dt_join` DATE NULL,
  `dt_leave` DATE NULL,
  `ecode` VARCHAR(20) NOT NULL DEFAULT '',
  `email` VARCHAR(150) NOT NULL DEFAULT '',
  `experiance` VARCHAR(255) NULL,
  `img_name` VARCHAR(150) NOT NULL DEFAULT '',
  `pf_code` VARCHAR(20) NOT NULL DEFAULT '',
  `prem_ad` VARCHAR(255) NULL,
  `prem_cell` VARCHAR(255) NULL,
  `prem_city` VARCHAR(150) NOT NULL DEFAULT '',
  `prem_ph` VARCHAR(255) NULL,
  `prem_state_id` INT NOT NULL DEFAULT 0,
  `pres_ad` VARCHAR(255) NULL,
  `pres_cell` VARCHAR(255) NULL,
  `pres_city` VARCHAR(150) NOT NULL DEFAULT '',
  `pres_ph` VARCHAR(255) NULL,
  `pres_state_id` INT NOT NULL DEFAULT 0,
  `reject` VARCHAR(255) NULL,
  `sname` VARCHAR(150) NOT NULL DEFAULT '',
  `sname2` VARCHAR(150) NOT NULL DEFAULT '',
  `sname3` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `use_padd_mail` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `sms` (
  `mobno` VARCHAR(150) NOT NULL DEFAULT '',
  `modemname` VARCHAR(150) NOT NULL DEFAULT '',
  `msg` VARCHAR(150) NOT NULL DEFAULT '',
  `ok` VARCHAR(150) NOT NULL DEFAULT '',
  `port` VARCHAR(150) NOT NULL DEFAULT '',
  `sndtoid` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `cutting_trans` (
  `bilid` INT NOT NULL DEFAULT 0,
  `contakarow` VARCHAR(255) NULL,
  `cut` VARCHAR(255) NULL,
  `cutpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `fmtrs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `fold` VARCHAR(255) NULL,
  `fpcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `gpid` INT NOT NULL DEFAULT 0,
  `mshort` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `outcut` VARCHAR(255) NULL,
  `outid` INT NOT NULL DEFAULT 0,
  `pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `seconds` VARCHAR(255) NULL,
  `shrt_per` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `srno` INT NOT NULL DEFAULT 0,
  `takarow` VARCHAR(255) NULL,
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `item_rlvl` (
  `itemcode` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `mrp` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `per` VARCHAR(150) NOT NULL DEFAULT '',
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rlevel` VARCHAR(150) NOT NULL DEFAULT '',
  `screen` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `item_stran` (
  `balance` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `clo_stock` VARCHAR(255) NULL,
  `co_id` INT NOT NULL DEFAULT 0,
  `itemcode` VARCHAR(20) NOT NULL DEFAULT '',
  `ope_stock` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `machine_master` (
  `balance_beam` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `balance_weft` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `beam_in_prod` VARCHAR(255) NULL,
  `beam_no` VARCHAR(150) NOT NULL DEFAULT '',
  `beam_qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `design_no` VARCHAR(150) NOT NULL DEFAULT '',
  `efficacy` VARCHAR(255) NULL,
  `input_date` DATE NULL,
  `machine_no` VARCHAR(150) NOT NULL DEFAULT '',
  `master_name` VARCHAR(150) NOT NULL DEFAULT '',
  `operator1` VARCHAR(255) NULL,
  `operator2` VARCHAR(255) NULL,
  `operator3` VARCHAR(255) NULL,
  `output_date` DATE NULL,
  `pick` VARCHAR(255) NULL,
  `prod_qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `quality` VARCHAR(255) NULL,
  `shift_prod` VARCHAR(255) NULL,
  `total_shift_prod` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  `wastage` VARCHAR(255) NULL,
  `weft_matching` VARCHAR(255) NULL,
  `weft_qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `ppfab_pro_trans` (
  `amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `batch` VARCHAR(255) NULL,
  `con_row_id` INT NOT NULL DEFAULT 0,
  `etype` INT NOT NULL DEFAULT 0,
  `item_id` INT NOT NULL DEFAULT 0,
  `parent_item_id` INT NOT NULL DEFAULT 0,
  `parent_row_id` INT NOT NULL DEFAULT 0,
  `parent_trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  `per` VARCHAR(150) NOT NULL DEFAULT '',
  `pkg` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pro_mst_id` INT NOT NULL DEFAULT 0,
  `pro_row_id` INT NOT NULL DEFAULT 0,
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rmks` VARCHAR(255) NULL,
  `skg` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `sqty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `srno` INT NOT NULL DEFAULT 0,
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_desig` (
  `banks` VARCHAR(255) NULL,
  `branches` VARCHAR(255) NULL,
  `catog_id` INT NOT NULL DEFAULT 0,
  `desig` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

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

CREATE TABLE IF NOT EXISTS `pcktrans` (
  `billdt` VARCHAR(255) NULL,
  `billtransid` INT NOT NULL DEFAULT 0,
  `colorcode` VARCHAR(20) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `cut` VARCHAR(255) NULL,
  `desc1` VARCHAR(150) NOT NULL DEFAULT '',
  `itemcode` VARCHAR(20) NOT NULL DEFAULT '',
  `menu_type` INT NOT NULL DEFAULT 0,
  `party_id` INT NOT NULL DEFAULT 0,
  `pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `uid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `reservevh_agency` (
  `drvserial` VARCHAR(150) NOT NULL DEFAULT '',
  `menutype` INT NOT NULL DEFAULT 0,
  `pcname` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  `vhdate` DATE NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `smsfrm` (
  `colname` VARCHAR(150) NOT NULL DEFAULT '',
  `dcol` VARCHAR(255) NULL,
  `dtype` VARCHAR(150) NOT NULL DEFAULT '',
  `lfeed` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `text1` VARCHAR(150) NOT NULL DEFAULT '',
  `text2` VARCHAR(150) NOT NULL DEFAULT '',
  `yes` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `tdslimit` (
  `actrid` INT NOT NULL DEFAULT 0,
  `certno` VARCHAR(150) NOT NULL DEFAULT '',
  `companyid` INT NOT NULL DEFAULT 0,
  `tdamount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tdfromdate` DATE NULL,
  `tdrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tdtodate` DATE NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `unitmst` (
  `actrnasid` INT NOT NULL DEFAULT 0,
  `maxnum` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `unit` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `acmst_sub` (
  `acid` INT NOT NULL DEFAULT 0,
  `ddefa` VARCHAR(255) NULL,
  `drate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pdefa` VARCHAR(255) NULL,
  `prate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `billsub` (
  `billid` INT NOT NULL DEFAULT 0,
  `vhrbillid` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `hsnmst` (
  `desc1` VARCHAR(150) NOT NULL DEFAULT '',
  `hsn` VARCHAR(150) NOT NULL DEFAULT '',
  `hsndesc` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `uqc` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `imp_acctrans` (
  `accid` INT NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `item_sub` (
  `companyid` INT NOT NULL DEFAULT 0,
  `item_id` INT NOT NULL DEFAULT 0,
  `itemname` VARCHAR(150) NOT NULL DEFAULT '',
  `itemrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `parent_itm_id` INT NOT NULL DEFAULT 0,
  `pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `per` VARCHAR(150) NOT NULL DEFAULT '',
  `qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `user_id` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `lables` (
  `desc1` VARCHAR(150) NOT NULL DEFAULT '',
  `desc2` VARCHAR(150) NOT NULL DEFAULT '',
  `desc3` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `ppfab_pro_mst` (
  `coid` INT NOT NULL DEFAULT 0,
  `con_acid` INT NOT NULL DEFAULT 0,
  `menutype` INT NOT NULL DEFAULT 0,
  `pro_acid` INT NOT NULL DEFAULT 0,
  `refno` VARCHAR(150) NOT NULL DEFAULT '',
  `rmks` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `vhdt` VARCHAR(255) NULL,
  `vhno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `ppfab_pro_rolls` (
  `avg_gram` VARCHAR(255) NULL,
  `avg_kg` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `batch` VARCHAR(255) NULL,
  `coid` INT NOT NULL DEFAULT 0,
  `con_row_id` INT NOT NULL DEFAULT 0,
  `gr_weight` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `item` VARCHAR(255) NULL,
  `item_id` INT NOT NULL DEFAULT 0,
  `kg` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `loom_no` VARCHAR(150) NOT NULL DEFAULT '',
  `net_weight` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `per` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `pro_mst_id` INT NOT NULL DEFAULT 0,
  `pro_row_id` INT NOT NULL DEFAULT 0,
  `qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rmks` VARCHAR(255) NULL,
  `roll` VARCHAR(255) NULL,
  `rollno` VARCHAR(150) NOT NULL DEFAULT '',
  `sizes` VARCHAR(255) NULL,
  `srno` INT NOT NULL DEFAULT 0,
  `tr_weight` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  `unit` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_payments` (
  `basic` VARCHAR(255) NULL,
  `emp_id` INT NOT NULL DEFAULT 0,
  `pf_id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `slabs` (
  `acid` INT NOT NULL DEFAULT 0,
  `coid` INT NOT NULL DEFAULT 0,
  `fgram` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `tgram` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `stktype_trans` (
  `companyid` INT NOT NULL DEFAULT 0,
  `op_amt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `op_pcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `op_qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `stkt_id` INT NOT NULL DEFAULT 0,
  `stockdata` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `sync` (
  `coid` INT NOT NULL DEFAULT 0,
  `emode` VARCHAR(150) NOT NULL DEFAULT '',
  `menutype` INT NOT NULL DEFAULT 0,
  `sync_id` INT NOT NULL DEFAULT 0,
  `tble` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `vhno` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `billrgmast` (
  `companyid` INT NOT NULL DEFAULT 0,
  `btrid` INT NOT NULL DEFAULT 0,
  `tr_type` VARCHAR(20) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `design_stran` (
  `balance` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `clo_stock` VARCHAR(255) NULL,
  `co_id` INT NOT NULL DEFAULT 0,
  `design` VARCHAR(255) NULL,
  `ope_stock` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `lables_tran` (
  `desc1` VARCHAR(150) NOT NULL DEFAULT '',
  `desc2` VARCHAR(150) NOT NULL DEFAULT '',
  `desc3` VARCHAR(150) NOT NULL DEFAULT '',
  `dsgmenustk` VARCHAR(255) NULL,
  `imagefile` VARCHAR(255) NULL,
  `prodyarn` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `party_gwht` (
  `acid` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `ppfab_con_rolls` (
  `avg_gram` VARCHAR(255) NULL,
  `avg_kg` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `coid` INT NOT NULL DEFAULT 0,
  `con_row_id` INT NOT NULL DEFAULT 0,
  `gr_weight` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `item_id` INT NOT NULL DEFAULT 0,
  `loom_no` VARCHAR(150) NOT NULL DEFAULT '',
  `net_weight` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `parent_item_id` INT NOT NULL DEFAULT 0,
  `parent_trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  `pro_mst_id` INT NOT NULL DEFAULT 0,
  `pro_row_id` INT NOT NULL DEFAULT 0,
  `qty` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `rmks` VARCHAR(255) NULL,
  `roll` VARCHAR(255) NULL,
  `rollno` VARCHAR(150) NOT NULL DEFAULT '',
  `sizes` VARCHAR(255) NULL,
  `srno` INT NOT NULL DEFAULT 0,
  `tr_weight` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  `unit` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_others` (
  `bank` VARCHAR(150) NOT NULL DEFAULT '',
  `branch` VARCHAR(150) NOT NULL DEFAULT '',
  `emp_ac_id` INT NOT NULL DEFAULT 0,
  `emp_id` INT NOT NULL DEFAULT 0,
  `sub_con_id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `repdesgnr_master` (
  `bottommargin` VARCHAR(255) NULL,
  `header` VARCHAR(255) NULL,
  `landscape` VARCHAR(255) NULL,
  `leftmargin` VARCHAR(255) NULL,
  `reporttype` VARCHAR(20) NOT NULL DEFAULT '',
  `reptitle` VARCHAR(150) NOT NULL DEFAULT '',
  `rightmargin` VARCHAR(255) NULL,
  `templname` VARCHAR(150) NOT NULL DEFAULT '',
  `topmargin` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `sub_transactions` (
  `actrnasid` INT NOT NULL DEFAULT 0,
  `balance` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0,
  `crbal` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `drbal` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `openingbalance` DECIMAL(15,3) NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `xlimpstruc` (
  `hdrow` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `iheader` VARCHAR(150) NOT NULL DEFAULT '',
  `itable` VARCHAR(255) NULL,
  `myfield` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `xlfield` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `accgrpmst` (
  `ac_grpname` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `accmst` (
  `ac_name` VARCHAR(150) NOT NULL DEFAULT '',
  `custgrpaccmst` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `config` (
  `coid` INT NOT NULL DEFAULT 0,
  `tagid` INT NOT NULL DEFAULT 0,
  `tagname` VARCHAR(150) NOT NULL DEFAULT '',
  `tagvalue` VARCHAR(255) NOT NULL DEFAULT '',
  `tagcaption` VARCHAR(255) NOT NULL DEFAULT '',
  `module` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `diag_items` (
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dcd` VARCHAR(20) NOT NULL DEFAULT '',
  `diag` VARCHAR(255) NULL,
  `disgnoid` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `diagnosis` (
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `bookid` INT NOT NULL DEFAULT 0,
  `cancel` VARCHAR(255) NULL,
  `coid` INT NOT NULL DEFAULT 0,
  `crdid` INT NOT NULL DEFAULT 0,
  `disgnoid` INT NOT NULL DEFAULT 0,
  `foc` VARCHAR(255) NULL,
  `slipdt` VARCHAR(255) NULL,
  `slipno` VARCHAR(150) NOT NULL DEFAULT '',
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `diagtrans` (
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `diagid` INT NOT NULL DEFAULT 0,
  `diagslpid` INT NOT NULL DEFAULT 0,
  `disgnoid` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `estmst` (
  `id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `gstrates` (
  `cdate` DATE NULL,
  `nrate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `orate` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `masters` (
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `menu_run` (
  -- column order matters: frmPrefSettings reads Item(0) as the id and Item(2) as the caption;
  -- the report designer (046 Designer.LoadReportTypes) lists q_desc/Rep_Id of rows 4002-4098
  `TrnasID` INT NOT NULL DEFAULT 0,
  `menu_parent` INT NOT NULL DEFAULT 0,
  `menu_descr` VARCHAR(150) NOT NULL DEFAULT '',
  `q_desc` VARCHAR(150) NOT NULL DEFAULT '',
  `Rep_Id` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TrnasID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `mncs` (
  `circle` VARCHAR(255) NULL,
  `mcc` VARCHAR(150) NOT NULL DEFAULT '',
  `mnc` VARCHAR(150) NOT NULL DEFAULT '',
  `operator` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `pcard` (
  `add1` VARCHAR(255) NULL,
  `age` VARCHAR(255) NULL,
  `amount` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `bookid` INT NOT NULL DEFAULT 0,
  `cancel` VARCHAR(255) NULL,
  `cddt` VARCHAR(255) NULL,
  `cdno` VARCHAR(150) NOT NULL DEFAULT '',
  `coid` INT NOT NULL DEFAULT 0,
  `docid` INT NOT NULL DEFAULT 0,
  `etypes` VARCHAR(255) NULL,
  `foc` VARCHAR(255) NULL,
  `gender` VARCHAR(255) NULL,
  `mobile` VARCHAR(150) NOT NULL DEFAULT '',
  `patient` VARCHAR(255) NULL,
  `pcaseno` VARCHAR(150) NOT NULL DEFAULT '',
  `pcdaycnt` VARCHAR(255) NULL,
  `pcdt` VARCHAR(255) NULL,
  `psrno` VARCHAR(150) NOT NULL DEFAULT '',
  `self_doc` VARCHAR(255) NULL,
  `todate` DATE NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  `userid` INT NOT NULL DEFAULT 0,
  `valdays` DECIMAL(15,3) NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `pdf_merge` (
  `fname` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_allowance` (
  `allowance` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_attendace` (
  `adate` DATE NULL,
  `coid` INT NOT NULL DEFAULT 0,
  `emp_id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_catog` (
  `catog` VARCHAR(255) NULL,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `recd_alias` (
  `acalias` VARCHAR(150) NOT NULL DEFAULT '',
  `acid` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `reconciliation` (
  `acid` INT NOT NULL DEFAULT 0,
  `coid` INT NOT NULL DEFAULT 0,
  `cramt` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `dramt` DECIMAL(15,3) NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `repdesgnr_child` (
  `colhead` VARCHAR(255) NULL,
  `colorder` VARCHAR(255) NULL,
  `colwidth` VARCHAR(255) NULL,
  `db_expression` VARCHAR(255) NULL,
  `dbfieldname` VARCHAR(150) NOT NULL DEFAULT '',
  `expression` VARCHAR(255) NULL,
  `mastertrnasid` INT NOT NULL DEFAULT 0,
  `showtotal` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `textalign` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `unicodetxt` (
  `etypr` VARCHAR(255) NULL,
  `id` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  `txt` VARCHAR(255) NULL,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

-- The account list of the entry pads (Fetch.GetAccountMasterForLister): the accounts by name
-- (Reference) with their group, address and the fields the pads copy into a bill.
CREATE OR REPLACE VIEW `accountlister` AS
  SELECT a.`acname` AS `Reference`, CONCAT(a.`acflatno`, ' ', a.`acstreetrd`, ' ', a.`acothers`) AS `Address`, a.`acgpname` AS `GroupName`,
    IFNULL(ar.`areaname`, '') AS `Areas`, a.`cityname` AS `City`, IFNULL(st.`stname`, a.`acstate`) AS `State`, a.`acpan` AS `PAN`,
    a.`actds` AS `TDS`, a.`acperson` AS `Person`, a.`acsdays` AS `AcSDays`, a.`trnasid` AS `TrnasID`, a.`actypegrpid` AS `AcTypeGrpID`,
    a.`actype` AS `AcType`, a.`companyid` AS `CompanyID`
  FROM `accountmaster` a LEFT JOIN `areamaster` ar ON (ar.`trnasid` = a.`areacode`) LEFT JOIN `statemaster` st ON (st.`trnasid` = a.`acstate`);

CREATE TABLE IF NOT EXISTS `acmst_trans` (
  `acid` INT NOT NULL DEFAULT 0,
  `coid` INT NOT NULL DEFAULT 0,
  `tbcheck` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `addlessmst` (
  `billid` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `bprt` (
  -- no columns seen in code (SELECT * only or dynamic)
  `TrnasID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TrnasID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `brokermaster` (
  `TrnasID` INT NOT NULL DEFAULT 0,
  `hastedesc` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `btransaddless` (
  `billid` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `companymst` (
  `companyname` VARCHAR(150) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `custgrpaccmst` (
  `ac_name` VARCHAR(150) NOT NULL DEFAULT '',
  `accmst` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `eng_manpower` (
  -- no columns seen in code (SELECT * only or dynamic)
  `TrnasID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TrnasID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `garretra_opt` (
  `companyid` INT NOT NULL DEFAULT 0,
  `iscomp` VARCHAR(255) NULL,
  `optdesc` VARCHAR(150) NOT NULL DEFAULT '',
  `optname` VARCHAR(150) NOT NULL DEFAULT '',
  `optval` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `holidays` (
  -- 034 verify matches hday/hmonth (unpadded day and month) and shows hdesc
  `TrnasID` INT NOT NULL DEFAULT 0,
  `hday` INT NOT NULL DEFAULT 0,
  `hmonth` INT NOT NULL DEFAULT 0,
  `hdesc` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`TrnasID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `imp_addlesstrans` (
  `addlessid` INT NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `import_excel_master` (
  `menutypeid` INT NOT NULL DEFAULT 0,
  `menu` VARCHAR(255) NULL,
  `menutype` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `ims_biltrans` (
  `itemcode` VARCHAR(20) NOT NULL DEFAULT '',
  `ppcs` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `spcs` DECIMAL(15,3) NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `jourdet` (
  `mastertransid` INT NOT NULL DEFAULT 0,
  `srno` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `opbaltmp` (
  `drvserial` VARCHAR(150) NOT NULL DEFAULT '',
  `fromdt` DATE NULL,
  `ldgruniqid` VARCHAR(150) NOT NULL DEFAULT '',
  `startyear` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `pgrgsub` (
  -- no columns seen in code (SELECT * only or dynamic)
  `TrnasID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TrnasID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_allowance_trans` (
  `allowance_id` INT NOT NULL DEFAULT 0,
  `emp_id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_children` (
  `age` VARCHAR(255) NULL,
  `emp_id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_dependants` (
  `dname` VARCHAR(150) NOT NULL DEFAULT '',
  `emp_id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_personal` (
  `emp_id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_physcal` (
  `emp_id` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_quali_ac` (
  `emp_id` INT NOT NULL DEFAULT 0,
  `passyr` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_quali_tech` (
  `emp_id` INT NOT NULL DEFAULT 0,
  `passyr` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `prol_remarks` (
  `emp_id` INT NOT NULL DEFAULT 0,
  `rem_date` DATE NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `quality_subtransaction` (
  `closingstock` DECIMAL(15,3) NOT NULL DEFAULT 0,
  `companyid` INT NOT NULL DEFAULT 0,
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `recpaymst` (
  `trnasid` VARCHAR(150) NOT NULL DEFAULT '',
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `sasoptions` (
  -- no columns seen in code (SELECT * only or dynamic)
  `TrnasID` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`TrnasID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `sysdef` (
  `ato_backup_dir` VARCHAR(255) NULL,
  `lst_backup_dir` VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `takadetails` (
  `itemcode` VARCHAR(20) NOT NULL DEFAULT '',
  `pur_billid` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `tax_addless` (
  `trnasid` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`trnasid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8;

CREATE TABLE IF NOT EXISTS `tdsdetail` (
  `companyid` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8;


-- ======================= keys the code relies on =======================
-- 025 SyncSchema.CreateIndex (year database)
ALTER TABLE `accountmaster` ADD INDEX IF NOT EXISTS `gstin` (`acexiseno`);
ALTER TABLE `billmaster` ADD INDEX IF NOT EXISTS `chksum` (`chksum`);
ALTER TABLE `itemmaster` ADD INDEX IF NOT EXISTS `itemname` (`itemname`);
ALTER TABLE `garretra` ADD INDEX IF NOT EXISTS `fledger` (`billid`,`actrnasid`,`companyid`);
ALTER TABLE `logs` ADD INDEX IF NOT EXISTS `coid` (`coid`), ADD INDEX IF NOT EXISTS `menutype` (`menutype`),
  ADD INDEX IF NOT EXISTS `userid` (`userid`), ADD INDEX IF NOT EXISTS `actiondt` (`actiondt`),
  ADD INDEX IF NOT EXISTS `actiontype` (`actiontype`);
-- the joins the code makes most (bill lines to bills, bills to parties)
ALTER TABLE `btrans` ADD INDEX IF NOT EXISTS `billtransid` (`billtransid`), ADD INDEX IF NOT EXISTS `itemcode` (`itemcode`);
ALTER TABLE `billmaster` ADD INDEX IF NOT EXISTS `actrnasid` (`actrnasid`), ADD INDEX IF NOT EXISTS `menutype` (`menutype`);
ALTER TABLE `garretra` ADD INDEX IF NOT EXISTS `refactrnasid` (`refactrnasid`), ADD INDEX IF NOT EXISTS `acdate` (`acdate`);
ALTER TABLE `takatrans` ADD INDEX IF NOT EXISTS `pur_billid` (`pur_billid`), ADD INDEX IF NOT EXISTS `out_billid` (`out_billid`),
  ADD INDEX IF NOT EXISTS `in_billid` (`in_billid`);

-- ======================= views =======================
-- Read with SELECT * by the report designer (104 Fetch.GetReportTypeSchema, report types 4015-4040),
-- whose where clauses and layouts name the columns. They follow the designer's convention:
-- `@XX_NAME` for a shown name and XX_CODE for its id (AG = party, AC = book/account, IT = item,
-- CO = company, TR = transporter, SM = salesman), as the Rpt_AccountStage query reads billtrans_view.

-- bill lines with party (AG), book (AC) and item (IT)
CREATE OR REPLACE VIEW `billtrans_view` AS
SELECT b.`TrnasID` AS `TRANS_ID`, b.`MenuType` AS `MENU_TYPE`, b.`VoucherNo` AS `VOUCHERNO`, b.`BillNo` AS `BILLNO`,
  b.`BillDate` AS `BILLDATE`, b.`CoID` AS `CO_CODE`,
  p.`AcName` AS `@AG_REFNAME`, b.`AcTrnasID` AS `AG_CODE`, k.`AcName` AS `@AC_NAME`, b.`MnuAcTransID` AS `AC_CODE`,
  i.`ItemName` AS `@IT_ITEMNAME`, t.`ItemCode` AS `IT_CODE`, t.`Pcs` AS `PCS`, t.`Qty` AS `QTY`, t.`Rate` AS `RATE`,
  t.`Amount` AS `AMOUNT`, b.`NetAmount` AS `NETAMOUNT`, b.`Challn` AS `CHALLAN`, b.`Remarks` AS `REMARKS`
FROM `billmaster` b
JOIN `btrans` t ON t.`BillTransID` = b.`TrnasID`
LEFT JOIN `accountmaster` p ON p.`TrnasID` = b.`AcTrnasID`
LEFT JOIN `accountmaster` k ON k.`TrnasID` = b.`MnuAcTransID`
LEFT JOIN `itemmaster` i ON i.`TrnasID` = t.`ItemCode`;

CREATE OR REPLACE VIEW `challantrans_view` AS
SELECT * FROM `billtrans_view` WHERE `CHALLAN` <> '';

CREATE OR REPLACE VIEW `jobwork_view` AS
SELECT v.*, t.`JobChNo` AS `JOBCHNO`, t.`JWork` AS `JWORK`, t.`JType` AS `JTYPE`
FROM `billtrans_view` v JOIN `btrans` t ON t.`BillTransID` = v.`TRANS_ID` AND t.`ItemCode` = v.`IT_CODE`
WHERE t.`JobChNo` <> '';

-- party x item totals
CREATE OR REPLACE VIEW `dealing_view` AS
SELECT `@AG_REFNAME`, `AG_CODE`, `@IT_ITEMNAME`, `IT_CODE`, `MENU_TYPE`, SUM(`PCS`) AS `PCS`, SUM(`QTY`) AS `QTY`,
  SUM(`AMOUNT`) AS `AMOUNT`
FROM `billtrans_view` GROUP BY `@AG_REFNAME`, `AG_CODE`, `@IT_ITEMNAME`, `IT_CODE`, `MENU_TYPE`;

-- bills not yet fully received/paid
CREATE OR REPLACE VIEW `newpendinglist_view` AS
SELECT b.`TrnasID` AS `TRANS_ID`, b.`MenuType` AS `MENU_TYPE`, b.`BillNo` AS `BILLNO`, b.`BillDate` AS `BILLDATE`,
  b.`DueDate` AS `DUEDATE`, p.`AcName` AS `@AG_REFNAME`, b.`AcTrnasID` AS `AG_CODE`, br.`AcName` AS `@BR_BROKERNAME`,
  b.`BrokerCode` AS `BR_CODE`, b.`NetAmount` AS `NETAMOUNT`, b.`RecPayAmount` AS `RECPAYAMOUNT`,
  b.`NetAmount` - b.`RecPayAmount` AS `PENDING`, DATEDIFF(CURDATE(), b.`BillDate`) AS `DAYS`
FROM `billmaster` b
LEFT JOIN `accountmaster` p ON p.`TrnasID` = b.`AcTrnasID`
LEFT JOIN `accountmaster` br ON br.`TrnasID` = b.`BrokerCode`
WHERE b.`NetAmount` - b.`RecPayAmount` <> 0;

CREATE OR REPLACE VIEW `agencypendinglist_view` AS
SELECT * FROM `newpendinglist_view` WHERE `BR_CODE` <> 0;

CREATE OR REPLACE VIEW `transporter_view` AS
SELECT b.`TrnasID` AS `TRANS_ID`, b.`MenuType` AS `MENU_TYPE`, b.`BillNo` AS `BILLNO`, b.`BillDate` AS `BILLDATE`,
  p.`AcName` AS `@AG_REFNAME`, b.`AcTrnasID` AS `AG_CODE`, tr.`TrnsName` AS `@TR_TRANSPORTER`, b.`TranportrCode` AS `TR_CODE`,
  b.`LRNumber` AS `LRNUMBER`, b.`LRDate` AS `LRDATE`, b.`NoOfCases` AS `NOOFCASES`, b.`Weight` AS `WEIGHT`,
  b.`Freight` AS `FREIGHT`, b.`NetAmount` AS `NETAMOUNT`
FROM `billmaster` b
LEFT JOIN `accountmaster` p ON p.`TrnasID` = b.`AcTrnasID`
LEFT JOIN `transportermaster` tr ON tr.`TrnasID` = b.`TranportrCode`;

CREATE OR REPLACE VIEW `team_view` AS
SELECT b.`MenuType` AS `MENU_TYPE`, s.`SName` AS `@SM_SALESMAN`, b.`Salesman` AS `SM_CODE`, COUNT(*) AS `BILLS`,
  SUM(b.`Tot_Pcs`) AS `PCS`, SUM(b.`Tot_Qty`) AS `QTY`, SUM(b.`NetAmount`) AS `NETAMOUNT`
FROM `billmaster` b LEFT JOIN `salesman` s ON s.`TrnasID` = b.`Salesman`
GROUP BY b.`MenuType`, s.`SName`, b.`Salesman`;

CREATE OR REPLACE VIEW `accountmaster_view` AS
SELECT a.`TrnasID` AS `AC_CODE`, a.`AcName` AS `@AC_NAME`, g.`AcGpName` AS `@GR_GROUP`, a.`AcGrpID` AS `GR_CODE`,
  a.`AcFlatNo` AS `ACFLATNO`, a.`AcStreetRd` AS `ACSTREETRD`, c.`CityName` AS `@CT_CITY`, a.`CityCode` AS `CT_CODE`,
  s.`StName` AS `@ST_STATE`, a.`AcState` AS `ST_CODE`, a.`AcPin` AS `ACPIN`, a.`AcPhone` AS `ACPHONE`, a.`Mobile` AS `MOBILE`,
  a.`AcEmail` AS `ACEMAIL`, a.`AcGSTTin` AS `ACGSTTIN`, a.`AcPAN` AS `ACPAN`, a.`Opening` AS `OPENING`
FROM `accountmaster` a
LEFT JOIN `acgroupmaster` g ON g.`TrnasID` = a.`AcGrpID`
LEFT JOIN `citymaster` c ON c.`TrnasID` = a.`CityCode`
LEFT JOIN `statemaster` s ON s.`TrnasID` = a.`AcState`;

-- ledger postings with the account (AC) and the other side (AG)
CREATE OR REPLACE VIEW `cash_view` AS
SELECT g.`TrnasID` AS `TRANS_ID`, g.`MenuType` AS `MENU_TYPE`, g.`VoucherNo` AS `VOUCHERNO`, g.`AcDate` AS `ACDATE`,
  a.`AcName` AS `@AC_NAME`, g.`AcTrnasID` AS `AC_CODE`, r.`AcName` AS `@AG_REFNAME`, g.`RefAcTrnasID` AS `AG_CODE`,
  g.`DrAmount` AS `DRAMOUNT`, g.`CrAmount` AS `CRAMOUNT`, g.`ChequeNo` AS `CHEQUENO`, g.`ChequeDate` AS `CHEQUEDATE`,
  g.`RecType` AS `RECTYPE`, g.`Remarks` AS `REMARKS`, g.`CompanyID` AS `CO_CODE`
FROM `garretra` g
LEFT JOIN `accountmaster` a ON a.`TrnasID` = g.`AcTrnasID`
LEFT JOIN `accountmaster` r ON r.`TrnasID` = g.`RefAcTrnasID`;

CREATE OR REPLACE VIEW `dailypayment_view` AS
SELECT `ACDATE`, `@AC_NAME`, `AC_CODE`, `MENU_TYPE`, SUM(`DRAMOUNT`) AS `DRAMOUNT`, SUM(`CRAMOUNT`) AS `CRAMOUNT`
FROM `cash_view` GROUP BY `ACDATE`, `@AC_NAME`, `AC_CODE`, `MENU_TYPE`;

CREATE OR REPLACE VIEW `totalpayment_view` AS
SELECT `@AG_REFNAME`, `AG_CODE`, `MENU_TYPE`, SUM(`DRAMOUNT`) AS `DRAMOUNT`, SUM(`CRAMOUNT`) AS `CRAMOUNT`
FROM `cash_view` GROUP BY `@AG_REFNAME`, `AG_CODE`, `MENU_TYPE`;

CREATE OR REPLACE VIEW `trail_view` AS
SELECT r.`AcName` AS `@AC_NAME`, g.`RefAcTrnasID` AS `AC_CODE`, gp.`AcGpName` AS `@GR_GROUP`, r.`AcGrpID` AS `GR_CODE`,
  SUM(g.`DrAmount`) AS `DRAMOUNT`, SUM(g.`CrAmount`) AS `CRAMOUNT`, SUM(g.`DrAmount`) - SUM(g.`CrAmount`) AS `BALANCE`
FROM `garretra` g
LEFT JOIN `accountmaster` r ON r.`TrnasID` = g.`RefAcTrnasID`
LEFT JOIN `acgroupmaster` gp ON gp.`TrnasID` = r.`AcGrpID`
GROUP BY r.`AcName`, g.`RefAcTrnasID`, gp.`AcGpName`, r.`AcGrpID`;

CREATE OR REPLACE VIEW `accountanaylsis_view` AS
SELECT `@AG_REFNAME`, `AG_CODE`, `@AC_NAME`, `AC_CODE`, `ACDATE`, `VOUCHERNO`, `DRAMOUNT`, `CRAMOUNT`,
  DATEDIFF(CURDATE(), `ACDATE`) AS `DAYS`
FROM `cash_view`;

CREATE OR REPLACE VIEW `tdsregister_view` AS
SELECT * FROM `cash_view` c WHERE EXISTS (SELECT 1 FROM `garretra` g WHERE g.`TrnasID` = c.`TRANS_ID` AND g.`TdsChalNo` <> '');

-- taka (grey piece) movements: bought (pur_billid), sent to mill (out_billid), received (in_billid)
CREATE OR REPLACE VIEW `greypurview` AS
SELECT b.`TrnasID` AS `TRANS_ID`, b.`BillNo` AS `BILLNO`, b.`BillDate` AS `BILLDATE`, p.`AcName` AS `@AG_REFNAME`,
  b.`AcTrnasID` AS `AG_CODE`, i.`ItemName` AS `@IT_ITEMNAME`, t.`ItemCode` AS `IT_CODE`, t.`Pcs` AS `PCS`, t.`Mtrs` AS `MTRS`,
  t.`Pur_BalPcs` AS `BAL_PCS`, t.`Pur_BalMtrs` AS `BAL_MTRS`
FROM `takatrans` t JOIN `billmaster` b ON b.`TrnasID` = t.`Pur_BillID`
LEFT JOIN `accountmaster` p ON p.`TrnasID` = b.`AcTrnasID`
LEFT JOIN `itemmaster` i ON i.`TrnasID` = t.`ItemCode`;

CREATE OR REPLACE VIEW `milloutwarddetailview` AS
SELECT b.`TrnasID` AS `TRANS_ID`, b.`BillNo` AS `BILLNO`, b.`BillDate` AS `BILLDATE`, p.`AcName` AS `@AG_REFNAME`,
  t.`Out_MillID` AS `AG_CODE`, i.`ItemName` AS `@IT_ITEMNAME`, t.`ItemCode` AS `IT_CODE`, t.`Out_Pcs` AS `PCS`,
  t.`Out_Mtrs` AS `MTRS`, t.`Out_Bal_Pcs` AS `BAL_PCS`, t.`Out_Bal_Mtrs` AS `BAL_MTRS`,
  DATEDIFF(CURDATE(), b.`BillDate`) AS `DAYS`
FROM `takatrans` t JOIN `billmaster` b ON b.`TrnasID` = t.`Out_BillID`
LEFT JOIN `accountmaster` p ON p.`TrnasID` = t.`Out_MillID`
LEFT JOIN `itemmaster` i ON i.`TrnasID` = t.`ItemCode`;

CREATE OR REPLACE VIEW `millinwarddetailview` AS
SELECT b.`TrnasID` AS `TRANS_ID`, b.`BillNo` AS `BILLNO`, b.`BillDate` AS `BILLDATE`, p.`AcName` AS `@AG_REFNAME`,
  t.`In_MillID` AS `AG_CODE`, i.`ItemName` AS `@IT_ITEMNAME`, t.`ItemCode` AS `IT_CODE`, t.`ConPcs` AS `PCS`,
  t.`ConQty` AS `MTRS`, t.`Short` AS `SHORT`
FROM `takatrans` t JOIN `billmaster` b ON b.`TrnasID` = t.`In_BillID`
LEFT JOIN `accountmaster` p ON p.`TrnasID` = t.`In_MillID`
LEFT JOIN `itemmaster` i ON i.`TrnasID` = t.`ItemCode`;

CREATE OR REPLACE VIEW `milltaka_view` AS
SELECT * FROM `milloutwarddetailview` WHERE `BAL_PCS` <> 0 OR `BAL_MTRS` <> 0;

CREATE OR REPLACE VIEW `agening_view` AS
SELECT * FROM `milltaka_view`;

CREATE OR REPLACE VIEW `summilltaka_view` AS
SELECT `@AG_REFNAME`, `AG_CODE`, `@IT_ITEMNAME`, `IT_CODE`, SUM(`PCS`) AS `PCS`, SUM(`MTRS`) AS `MTRS`,
  SUM(`BAL_PCS`) AS `BAL_PCS`, SUM(`BAL_MTRS`) AS `BAL_MTRS`
FROM `milloutwarddetailview` GROUP BY `@AG_REFNAME`, `AG_CODE`, `@IT_ITEMNAME`, `IT_CODE`;

CREATE OR REPLACE VIEW `greystock_view` AS
SELECT `@IT_ITEMNAME`, `IT_CODE`, SUM(`BAL_PCS`) AS `PCS`, SUM(`BAL_MTRS`) AS `MTRS`
FROM `greypurview` GROUP BY `@IT_ITEMNAME`, `IT_CODE`;

CREATE OR REPLACE VIEW `finishstk_view` AS
SELECT `@IT_ITEMNAME`, `IT_CODE`, SUM(`PCS`) AS `PCS`, SUM(`MTRS`) AS `MTRS`, SUM(`SHORT`) AS `SHORT`
FROM `millinwarddetailview` GROUP BY `@IT_ITEMNAME`, `IT_CODE`;

-- Day books and registers of the report designer (report types 4003, 4011, 4013, 4004, 4023) and
-- the T-shape ledger (046 RptTShapeLedger): one row per posting, account as AG, contra as AC,
-- plus one 'OP' row per account with its opening balance.
CREATE OR REPLACE VIEW `register` AS
SELECT g.`VoucherNo` AS `VOUCHER_NO`, g.`Bill` AS `BILLS`, g.`AcDate` AS `BILLDATE`, r.`AcName` AS `@AC_NAME`,
  g.`RefAcTrnasID` AS `AC_CODE`, a.`AcName` AS `@AG_REFNAME`, g.`AcTrnasID` AS `AG_CODE`, g.`CrAmount` AS `CR_AMT`,
  g.`DrAmount` AS `DR_AMT`, CAST(g.`MenuType` AS CHAR) AS `MENU_TYPE`, g.`CompanyID` AS `CO_CODE`, g.`Remarks` AS `REMARKS`
FROM `garretra` g
LEFT JOIN `accountmaster` a ON a.`TrnasID` = g.`AcTrnasID`
LEFT JOIN `accountmaster` r ON r.`TrnasID` = g.`RefAcTrnasID`
UNION ALL
SELECT 0, '', NULL, '', 0, a.`AcName`, a.`TrnasID`, a.`AcCrAmt`, a.`AcDrAmt`, 'OP', a.`CompanyID`, ''
FROM `accountmaster` a;

CREATE OR REPLACE VIEW `agencyregister` AS
SELECT g.`VoucherNo` AS `VOUCHER_NO`, g.`Bill` AS `BILLS`, g.`AcDate` AS `BILLDATE`, r.`AcName` AS `@AC_NAME`,
  g.`RefAcTrnasID` AS `AC_CODE`, a.`AcName` AS `@AG_REFNAME`, g.`AcTrnasID` AS `AG_CODE`, g.`CrAmount` AS `CR_AMT`,
  g.`DrAmount` AS `DR_AMT`, CAST(g.`MenuType` AS CHAR) AS `MENU_TYPE`, g.`CompanyID` AS `CO_CODE`, g.`Remarks` AS `REMARKS`
FROM `garretra_agency` g
LEFT JOIN `accountmaster` a ON a.`TrnasID` = g.`AcTrnasID`
LEFT JOIN `accountmaster` r ON r.`TrnasID` = g.`RefAcTrnasID`;

CREATE OR REPLACE VIEW `vatregister` AS
SELECT b.`TrnasID` AS `TRANS_ID`, b.`MenuType` AS `MENU_TYPE`, b.`BillNo` AS `BILLNO`, b.`BillDate` AS `BILLDATE`,
  p.`AcName` AS `@AG_REFNAME`, b.`AcTrnasID` AS `AG_CODE`, p.`AcGSTTin` AS `GSTIN`, b.`Taxble_Amt` AS `TAXABLE_AMT`,
  b.`CGST_Amt` AS `CGST_AMT`, b.`SGST_Amt` AS `SGST_AMT`, b.`IGST_Amt` AS `IGST_AMT`, b.`NetAmount` AS `NETAMOUNT`
FROM `billmaster` b LEFT JOIN `accountmaster` p ON p.`TrnasID` = b.`AcTrnasID`;

CREATE OR REPLACE VIEW `pendinglist` AS SELECT * FROM `newpendinglist_view`;
CREATE OR REPLACE VIEW `agencypendinglist` AS SELECT * FROM `agencypendinglist_view`;

-- Month-wise bill totals per party (AG) and book (AC): report type 4012 (Register Summary).
CREATE OR REPLACE VIEW `monthlyamtrpt1` AS
SELECT p.`AcName` AS `@AG_REFNAME`, b.`AcTrnasID` AS `AG_Code`, k.`AcName` AS `@AC_NAME`, b.`MnuAcTransID` AS `AC_CODE`,
  b.`MenuType` AS `MENU_TYPE`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 4 THEN b.`NetAmount` ELSE 0 END) AS `AprlAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 5 THEN b.`NetAmount` ELSE 0 END) AS `MayAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 6 THEN b.`NetAmount` ELSE 0 END) AS `JunAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 7 THEN b.`NetAmount` ELSE 0 END) AS `JulAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 8 THEN b.`NetAmount` ELSE 0 END) AS `AugAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 9 THEN b.`NetAmount` ELSE 0 END) AS `SepAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 10 THEN b.`NetAmount` ELSE 0 END) AS `OctAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 11 THEN b.`NetAmount` ELSE 0 END) AS `NovAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 12 THEN b.`NetAmount` ELSE 0 END) AS `DecAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 1 THEN b.`NetAmount` ELSE 0 END) AS `JanAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 2 THEN b.`NetAmount` ELSE 0 END) AS `FebAmt`,
  SUM(CASE WHEN MONTH(b.`BillDate`) = 3 THEN b.`NetAmount` ELSE 0 END) AS `MarAmt`
FROM `billmaster` b
LEFT JOIN `accountmaster` p ON p.`TrnasID` = b.`AcTrnasID`
LEFT JOIN `accountmaster` k ON k.`TrnasID` = b.`MnuAcTransID`
GROUP BY p.`AcName`, b.`AcTrnasID`, k.`AcName`, b.`MnuAcTransID`, b.`MenuType`;

-- Field lists of the DOS print-format designer (044 PrintSamples reads their columns through
-- Fetch.GetSchema): taka inward/outward lines, receipt/payment lines, bill item summary.
CREATE OR REPLACE VIEW `takainwarddet_view` AS
SELECT t.`TrnasID` AS `SRNO`, t.`In_BillID` AS `BILLID`, b.`BillNo` AS `BILLNO`, b.`BillDate` AS `BILLDATE`,
  i.`ItemName` AS `ITEMNAME`, t.`ConPcs` AS `PCS`, t.`ConQty` AS `MTRS`, t.`Short` AS `SHORT`, t.`Pcs` AS `GREY_PCS`,
  t.`Mtrs` AS `GREY_MTRS`
FROM `takatrans` t JOIN `billmaster` b ON b.`TrnasID` = t.`In_BillID`
LEFT JOIN `itemmaster` i ON i.`TrnasID` = t.`ItemCode`;

CREATE OR REPLACE VIEW `takaoutwarddet_view` AS
SELECT t.`TrnasID` AS `SRNO`, t.`Out_BillID` AS `BILLID`, b.`BillNo` AS `BILLNO`, b.`BillDate` AS `BILLDATE`,
  i.`ItemName` AS `ITEMNAME`, t.`Out_Pcs` AS `PCS`, t.`Out_Mtrs` AS `MTRS`, t.`Pcs` AS `GREY_PCS`, t.`Mtrs` AS `GREY_MTRS`
FROM `takatrans` t JOIN `billmaster` b ON b.`TrnasID` = t.`Out_BillID`
LEFT JOIN `itemmaster` i ON i.`TrnasID` = t.`ItemCode`;

CREATE OR REPLACE VIEW `recdtrn_trans_view` AS
SELECT rt.`SlipID` AS `SLIPID`, rt.`SrNo` AS `SRNO`, rt.`BillNo` AS `BILLNO`, rt.`BillOrChqDate` AS `BILLORCHQDATE`,
  rt.`BillOrCheqNo` AS `BILLORCHEQNO`, rt.`BankName` AS `BANKNAME`, rt.`DrAmount` AS `DRAMOUNT`, rt.`CrAmount` AS `CRAMOUNT`,
  rt.`TdsAmount` AS `TDSAMOUNT`, rt.`Remarks` AS `REMARKS`, r.`VoucherNo` AS `VOUCHERNO`, r.`TransDate` AS `TRANSDATE`,
  a.`AcName` AS `PARTY`
FROM `recdtrn_trans` rt
LEFT JOIN `recdtrn` r ON r.`TrnasID` = rt.`SlipID`
LEFT JOIN `accountmaster` a ON a.`TrnasID` = r.`AcTransID`;

CREATE OR REPLACE VIEW `salepurchsumdet` AS
SELECT t.`BillTransID` AS `BILLID`, i.`ItemName` AS `ITEMNAME`, i.`HSNCode` AS `HSNCODE`, SUM(t.`Pcs`) AS `PCS`,
  SUM(t.`Qty`) AS `QTY`, t.`Rate` AS `RATE`, SUM(t.`Amount`) AS `AMOUNT`
FROM `btrans` t LEFT JOIN `itemmaster` i ON i.`TrnasID` = t.`ItemCode`
GROUP BY t.`BillTransID`, i.`ItemName`, i.`HSNCode`, t.`Rate`;

-- ======================= rows a new company's year database holds =======================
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

-- Default city and units, as 063 ucCleanData leaves a cleaned year database.
INSERT IGNORE INTO `citymaster` (`TrnasID`,`CityName`,`UserID`,`CreatedOn`) VALUES (1,'SURAT',0,CURDATE());
INSERT IGNORE INTO `unitmst` (`TrnasID`,`UNIT`) VALUES (1,'PCS'),(2,'MTS'),(3,'KGS');
-- The GST slabs the product master and the work order's GST(%) column list (no window writes
-- gstslbmst): each id is its rate, as itemmaster.gst_sgr, the slab id the product master keeps,
-- is read as the GST percent.
INSERT IGNORE INTO `gstslbmst` (`trnasid`,`slab`) VALUES (0,'0'),(5,'5'),(12,'12'),(18,'18'),(28,'28');

-- Menu heads for the preference settings tree (frmPrefSettings: menu_parent 0, '&Transaction' /
-- '&Inventory'), and the report types of the report designer: the ids and names of the cases in
-- 104 Fetch.GetReportTypeSchema.
INSERT IGNORE INTO `menu_run` (`TrnasID`,`menu_parent`,`menu_descr`,`q_desc`,`Rep_Id`) VALUES
  (1,0,'&Transaction','',0),
  (2,0,'&Inventory','',0),
  (4002,4000,'ACCOUNTS','ACCOUNTS',4002),
  (4003,4000,'DAY BOOK','DAY BOOK',4003),
  (4004,4000,'PENDING LIST','PENDING LIST',4004),
  (4011,4000,'VAT REGISTER','VAT REGISTER',4011),
  (4012,4000,'REGISTER SUMMARY','REGISTER SUMMARY',4012),
  (4013,4000,'AGENCY DAY BOOK','AGENCY DAY BOOK',4013),
  (4015,4000,'GREY PURCHASE DETAIL','GREY PURCHASE DETAIL',4015),
  (4016,4000,'MILL OUTWARD DETAIL','MILL OUTWARD DETAIL',4016),
  (4017,4000,'MILL INWARD DETAIL','MILL INWARD DETAIL',4017),
  (4018,4000,'ACCOUNT STAGE','ACCOUNT STAGE',4018),
  (4019,4000,'CHALLAN','CHALLAN',4019),
  (4020,4000,'MILL TAKA','MILL TAKA',4020),
  (4021,4000,'ACCOUNT MASTER','ACCOUNT MASTER',4021),
  (4022,4000,'DAILY PAYMENT','DAILY PAYMENT',4022),
  (4023,4000,'AGENCY PENDING LIST','AGENCY PENDING LIST',4023),
  (4024,4000,'BILL TRANSACTIONS','BILL TRANSACTIONS',4024),
  (4025,4000,'STATEMENT OF ACCOUNTS','STATEMENT OF ACCOUNTS',4025),
  (4026,4000,'TDS REGISTER','TDS REGISTER',4026),
  (4027,4000,'MILL TAKA SUMMARY','MILL TAKA SUMMARY',4027),
  (4028,4000,'FINISH STOCK','FINISH STOCK',4028),
  (4029,4000,'GREY STOCK','GREY STOCK',4029),
  (4030,4000,'PROCESSING AGEING ANALYSIS','PROCESSING AGEING ANALYSIS',4030),
  (4031,4000,'CASH','CASH',4031),
  (4032,4000,'TRIAL','TRIAL',4032),
  (4033,4000,'JOB WORK CHALLAN','JOB WORK CHALLAN',4033),
  (4034,4000,'AGEING ANALYSIS','AGEING ANALYSIS',4034),
  (4035,4000,'TOTAL CHALLAN','TOTAL CHALLAN',4035),
  (4036,4000,'DEALING','DEALING',4036),
  (4037,4000,'PENDING LIST (NEW)','PENDING LIST (NEW)',4037),
  (4038,4000,'TRANSPORTER','TRANSPORTER',4038),
  (4039,4000,'TEAM','TEAM',4039),
  (4040,4000,'AGENCY PENDING LIST (NEW)','AGENCY PENDING LIST (NEW)',4040);


-- Stored procedures that the entry screens call by name (CommandType.StoredProcedure).
-- Parameters are named as the callers add them; an Insert_/Update_ procedure writes the column
-- that its parameter names. Routines keep the program's sql-mode less STRICT_TRANS_TABLES: the
-- screens send '' for empty numeric cells and fixed placeholder dates, which go in as 0/the date.
SET @OLD_SQL_MODE = @@SQL_MODE;
SET SQL_MODE = 'NO_AUTO_CREATE_USER,NO_ENGINE_SUBSTITUTION';
DELIMITER $$

DROP PROCEDURE IF EXISTS `Delete_Bill_Reservation`$$
CREATE PROCEDURE `Delete_Bill_Reservation`(IN pTrnasID INT,
  IN pdrvSerial VARCHAR(150),
  IN pmnuType VARCHAR(20))
BEGIN
  DELETE FROM `billreservation` WHERE `trnasid` = pTrnasID AND `drvserial` = pdrvSerial AND `mnutype` = pmnuType;
END$$

DROP PROCEDURE IF EXISTS `Delete_VoucherReservation`$$
CREATE PROCEDURE `Delete_VoucherReservation`(IN pTrnasID INT,
  IN pdrvSerial VARCHAR(150))
BEGIN
  DELETE FROM `getvourcherno` WHERE `trnasid` = pTrnasID AND `drvserial` = pdrvSerial;
END$$

DROP PROCEDURE IF EXISTS `edit_accountmaster`$$
CREATE PROCEDURE `edit_accountmaster`(IN ptrnasid INT,
  IN pacgrpid INT,
  IN pactypegrpid INT,
  IN pactype INT,
  IN pacname VARCHAR(150),
  IN pacflatno VARCHAR(150),
  IN pacstreetrd VARCHAR(150),
  IN pacothers VARCHAR(150),
  IN pcitycode VARCHAR(150),
  IN pacstate VARCHAR(150),
  IN pacpin VARCHAR(150),
  IN pacphone VARCHAR(150),
  IN pacbrokercode VARCHAR(150),
  IN pacdramt DECIMAL(15,3),
  IN paccramt DECIMAL(15,3),
  IN paclimit VARCHAR(150),
  IN pacdays VARCHAR(150),
  IN pactds VARCHAR(150),
  IN pacsdays DECIMAL(15,3),
  IN pacupd VARCHAR(150),
  IN pacperson VARCHAR(150),
  IN pacemail VARCHAR(150),
  IN pacfax VARCHAR(150),
  IN pacgsttin VARCHAR(150),
  IN paccsttin VARCHAR(150),
  IN pacpan VARCHAR(150),
  IN pactan VARCHAR(150),
  IN pacexiseno VARCHAR(150),
  IN pareacode VARCHAR(150),
  IN ptrnsprtrcode VARCHAR(150),
  IN phastecode VARCHAR(150),
  IN pcompanyid INT,
  IN puserid INT,
  IN pcreatedon DATETIME,
  IN pacdhara VARCHAR(150),
  IN ppercentage VARCHAR(150),
  IN pacgpname VARCHAR(150),
  IN pacgptype VARCHAR(150),
  IN pmobile VARCHAR(150),
  IN ppackrate VARCHAR(150),
  IN pdhara VARCHAR(150),
  IN plocked VARCHAR(255),
  IN paccode VARCHAR(150),
  IN ppstatus VARCHAR(150),
  IN pcoid_agncy VARCHAR(150),
  IN pcityname VARCHAR(150),
  IN pac_tr_type VARCHAR(150),
  IN pdos_ac_code VARCHAR(150),
  IN plevels VARCHAR(150),
  IN psms VARCHAR(255),
  IN pacd_num VARCHAR(255),
  IN pcourier VARCHAR(150),
  IN pdoc_by VARCHAR(150),
  IN pint_perc VARCHAR(150),
  IN pamt DECIMAL(15,3),
  IN pcomm DECIMAL(15,3),
  IN pcom_mode VARCHAR(150),
  IN psetlmnt_perc VARCHAR(150),
  IN psetlmnt_dt DATE,
  IN pdistrict VARCHAR(150),
  IN pincstax DECIMAL(15,3),
  IN pstktype VARCHAR(150),
  IN pstk_cal_mod VARCHAR(150),
  IN pacalias VARCHAR(150),
  IN ppdisc VARCHAR(150),
  IN pdlmit VARCHAR(150),
  IN ppersn_ag VARCHAR(150),
  IN pag_comm_on DECIMAL(15,3),
  IN pgrper VARCHAR(150),
  IN psmsdays VARCHAR(150),
  IN paadhaar VARCHAR(150),
  IN presi_add VARCHAR(150),
  IN pbus_mode VARCHAR(150),
  IN pnat_trade VARCHAR(150),
  IN pifccode VARCHAR(150),
  IN pifccode2 VARCHAR(150),
  IN pbank VARCHAR(150),
  IN pbank2 VARCHAR(150),
  IN pacno VARCHAR(150),
  IN pacno2 VARCHAR(150),
  IN pacterms VARCHAR(150),
  IN premark VARCHAR(150),
  IN preference VARCHAR(150),
  IN pitem VARCHAR(150),
  IN pgst_compo DECIMAL(15,3),
  IN prd_amt DECIMAL(15,3),
  IN psp_disc DECIMAL(15,3),
  IN powner_name VARCHAR(150),
  IN pecomerce VARCHAR(255),
  IN pfoldrate DECIMAL(15,3),
  IN pinv_layout VARCHAR(150),
  IN pmsme_no VARCHAR(150),
  IN pmsme_dt DATE,
  IN pbox_less DECIMAL(15,3),
  IN ptcs_rate DECIMAL(15,3),
  IN pwappmob VARCHAR(150),
  IN pdestination VARCHAR(150),
  IN pretailtype VARCHAR(20),
  IN pmsme_type VARCHAR(20),
  IN pbusiness_type VARCHAR(20),
  IN pcust_type VARCHAR(20),
  IN pexp_comm_rate DECIMAL(15,3))
BEGIN
  UPDATE `accountmaster` SET `acgrpid` = pacgrpid,
      `actypegrpid` = pactypegrpid,
      `actype` = pactype,
      `acname` = pacname,
      `acflatno` = pacflatno,
      `acstreetrd` = pacstreetrd,
      `acothers` = pacothers,
      `citycode` = pcitycode,
      `acstate` = pacstate,
      `acpin` = pacpin,
      `acphone` = pacphone,
      `acbrokercode` = pacbrokercode,
      `acdramt` = pacdramt,
      `accramt` = paccramt,
      `aclimit` = paclimit,
      `acdays` = pacdays,
      `actds` = pactds,
      `acsdays` = pacsdays,
      `acupd` = pacupd,
      `acperson` = pacperson,
      `acemail` = pacemail,
      `acfax` = pacfax,
      `acgsttin` = pacgsttin,
      `accsttin` = paccsttin,
      `acpan` = pacpan,
      `actan` = pactan,
      `acexiseno` = pacexiseno,
      `areacode` = pareacode,
      `trnsprtrcode` = ptrnsprtrcode,
      `hastecode` = phastecode,
      `companyid` = pcompanyid,
      `userid` = puserid,
      `createdon` = pcreatedon,
      `acdhara` = pacdhara,
      `percentage` = ppercentage,
      `acgpname` = pacgpname,
      `acgptype` = pacgptype,
      `mobile` = pmobile,
      `packrate` = ppackrate,
      `dhara` = pdhara,
      `locked` = plocked,
      `accode` = paccode,
      `pstatus` = ppstatus,
      `coid_agncy` = pcoid_agncy,
      `cityname` = pcityname,
      `ac_tr_type` = pac_tr_type,
      `dos_ac_code` = pdos_ac_code,
      `levels` = plevels,
      `sms` = psms,
      `acd_num` = pacd_num,
      `courier` = pcourier,
      `doc_by` = pdoc_by,
      `int_perc` = pint_perc,
      `amt` = pamt,
      `comm` = pcomm,
      `com_mode` = pcom_mode,
      `setlmnt_perc` = psetlmnt_perc,
      `setlmnt_dt` = psetlmnt_dt,
      `district` = pdistrict,
      `incstax` = pincstax,
      `stktype` = pstktype,
      `stk_cal_mod` = pstk_cal_mod,
      `acalias` = pacalias,
      `pdisc` = ppdisc,
      `dlmit` = pdlmit,
      `persn_ag` = ppersn_ag,
      `ag_comm_on` = pag_comm_on,
      `grper` = pgrper,
      `smsdays` = psmsdays,
      `aadhaar` = paadhaar,
      `resi_add` = presi_add,
      `bus_mode` = pbus_mode,
      `nat_trade` = pnat_trade,
      `ifccode` = pifccode,
      `ifccode2` = pifccode2,
      `bank` = pbank,
      `bank2` = pbank2,
      `acno` = pacno,
      `acno2` = pacno2,
      `acterms` = pacterms,
      `remark` = premark,
      `reference` = preference,
      `item` = pitem,
      `gst_compo` = pgst_compo,
      `rd_amt` = prd_amt,
      `sp_disc` = psp_disc,
      `owner_name` = powner_name,
      `ecomerce` = pecomerce,
      `foldrate` = pfoldrate,
      `inv_layout` = pinv_layout,
      `msme_no` = pmsme_no,
      `msme_dt` = pmsme_dt,
      `box_less` = pbox_less,
      `tcs_rate` = ptcs_rate,
      `wappmob` = pwappmob,
      `destination` = pdestination,
      `retailtype` = pretailtype,
      `msme_type` = pmsme_type,
      `business_type` = pbusiness_type,
      `cust_type` = pcust_type,
      `exp_comm_rate` = pexp_comm_rate
  WHERE `trnasid` = ptrnasid;
END$$

DROP PROCEDURE IF EXISTS `insert_account_grop`$$
CREATE PROCEDURE `insert_account_grop`(IN ptrnasid INT,
  IN pacgptype INT,
  IN pacgpname VARCHAR(150),
  IN paccd VARCHAR(20))
BEGIN
  INSERT INTO `acgroupmaster` (`trnasid`, `acgptype`, `acgpname`, `accd`)
  VALUES (ptrnasid, pacgptype, pacgpname, paccd);
END$$

DROP PROCEDURE IF EXISTS `Insert_addless_master`$$
CREATE PROCEDURE `Insert_addless_master`(IN pTrnasID INT,
  IN pALDescptn VARCHAR(150),
  IN pRateAmount DECIMAL(15,3),
  IN pALOutput VARCHAR(150),
  IN pALBehavior VARCHAR(150),
  IN pAcTrnasID INT,
  IN pALRemark VARCHAR(150),
  IN pALAcPosting VARCHAR(150),
  IN pALCalWithBillAmt VARCHAR(20),
  IN pALFormula VARCHAR(150),
  IN pALSourceVal VARCHAR(150),
  IN pShowOrder VARCHAR(255),
  IN pCompanyID INT,
  IN prndmode VARCHAR(150),
  IN prmddesml DECIMAL(15,3))
BEGIN
  INSERT INTO `addless_master` (`trnasid`, `aldescptn`, `rateamount`, `aloutput`, `albehavior`, `actrnasid`, `alremark`, `alacposting`, `alcalwithbillamt`, `alformula`, `alsourceval`, `showorder`, `companyid`, `rndmode`, `rmddesml`)
  VALUES (pTrnasID, pALDescptn, pRateAmount, pALOutput, pALBehavior, pAcTrnasID, pALRemark, pALAcPosting, pALCalWithBillAmt, pALFormula, pALSourceVal, pShowOrder, pCompanyID, prndmode, prmddesml);
END$$

DROP PROCEDURE IF EXISTS `Insert_bill_add_less_trans`$$
CREATE PROCEDURE `Insert_bill_add_less_trans`(IN pTrnasID INT,
  IN pBillTransID INT,
  IN pSrNo INT,
  IN pDescription VARCHAR(150),
  IN pRateAmount DECIMAL(15,3),
  IN pOnAmount DECIMAL(15,3),
  IN pAmount DECIMAL(15,3),
  IN pRemark VARCHAR(150),
  IN pOutPutAmount DECIMAL(15,3),
  IN pALTransID INT,
  IN pACTransID INT,
  IN pExpression VARCHAR(255),
  IN pBehavior VARCHAR(150),
  IN pCalWithBill VARCHAR(255),
  IN pSourceValue VARCHAR(150),
  IN pALOutPut VARCHAR(255),
  IN pCompanyID INT,
  IN pPostInAccount DECIMAL(15,3),
  IN pTTYPE VARCHAR(150),
  IN precpay_id INT)
BEGIN
  INSERT INTO `bill_add_less_trans` (`trnasid`, `billtransid`, `srno`, `description`, `rateamount`, `onamount`, `amount`, `remark`, `outputamount`, `altransid`, `actransid`, `expression`, `behavior`, `calwithbill`, `sourcevalue`, `aloutput`, `companyid`, `postinaccount`, `ttype`, `recpay_id`)
  VALUES (pTrnasID, pBillTransID, pSrNo, pDescription, pRateAmount, pOnAmount, pAmount, pRemark, pOutPutAmount, pALTransID, pACTransID, pExpression, pBehavior, pCalWithBill, pSourceValue, pALOutPut, pCompanyID, pPostInAccount, pTTYPE, precpay_id);
END$$

DROP PROCEDURE IF EXISTS `Insert_Bill_Master`$$
CREATE PROCEDURE `Insert_Bill_Master`(IN pTrnasID INT,
  IN pVoucherNo VARCHAR(150),
  IN pCoID INT,
  IN pMenuType INT,
  IN pAcTrnasID INT,
  IN pGCODE VARCHAR(20),
  IN pmnuAcTransID INT,
  IN pBill VARCHAR(150),
  IN pChalln VARCHAR(150),
  IN pBillDate DATE,
  IN pBrokerCode INT,
  IN pTranportrCode VARCHAR(150),
  IN pHasteCode VARCHAR(20),
  IN pLRNumber VARCHAR(150),
  IN pLRDate DATE,
  IN pCaseNo VARCHAR(150),
  IN pNoOfCases VARCHAR(150),
  IN pWeight VARCHAR(150),
  IN pFreight VARCHAR(150),
  IN pDhara VARCHAR(255),
  IN pPayDays DECIMAL(15,3),
  IN pRemarks VARCHAR(150),
  IN pNetAmount DECIMAL(15,3),
  IN pActualNetAmount DECIMAL(15,3),
  IN pOrderNo VARCHAR(150),
  IN pOrderDate DATE,
  IN pRecPayAmount DECIMAL(15,3),
  IN pUserID INT,
  IN pUpdatedUser INT,
  IN pCreatedOn DATETIME,
  IN pUpdatedOn DATETIME,
  IN pSlipVoucher INT,
  IN pUpd VARCHAR(150),
  IN pEPTID INT,
  IN pGAmt DECIMAL(15,3),
  IN pDelivery DECIMAL(15,3),
  IN pDestination VARCHAR(150),
  IN pduedate DATE,
  IN pbillno DECIMAL(15,3),
  IN pchecker VARCHAR(150),
  IN pchdt DATE,
  IN pcheckdt DATE,
  IN pgodown VARCHAR(150),
  IN plotno VARCHAR(150),
  IN pterms VARCHAR(150),
  IN ptot_pcs DECIMAL(15,3),
  IN ptot_qty DECIMAL(15,3),
  IN pEXCNG_AMT DECIMAL(15,3),
  IN pEXCNG_RATE DECIMAL(15,3),
  IN pTAX_TYPE VARCHAR(150),
  IN pINV_TYPE VARCHAR(150),
  IN pact_recamt DECIMAL(15,3))
BEGIN
  INSERT INTO `billmaster` (`trnasid`, `voucherno`, `coid`, `menutype`, `actrnasid`, `gcode`, `mnuactransid`, `bill`, `challn`, `billdate`, `brokercode`, `tranportrcode`, `hastecode`, `lrnumber`, `lrdate`, `caseno`, `noofcases`, `weight`, `freight`, `dhara`, `paydays`, `remarks`, `netamount`, `actualnetamount`, `orderno`, `orderdate`, `recpayamount`, `userid`, `updateduser`, `createdon`, `updatedon`, `slipvoucher`, `upd`, `eptid`, `gamt`, `delivery`, `destination`, `duedate`, `billno`, `checker`, `chdt`, `checkdt`, `godown`, `lotno`, `terms`, `tot_pcs`, `tot_qty`, `excng_amt`, `excng_rate`, `tax_type`, `inv_type`, `act_recamt`)
  VALUES (pTrnasID, pVoucherNo, pCoID, pMenuType, pAcTrnasID, pGCODE, pmnuAcTransID, pBill, pChalln, pBillDate, pBrokerCode, pTranportrCode, pHasteCode, pLRNumber, pLRDate, pCaseNo, pNoOfCases, pWeight, pFreight, pDhara, pPayDays, pRemarks, pNetAmount, pActualNetAmount, pOrderNo, pOrderDate, pRecPayAmount, pUserID, pUpdatedUser, pCreatedOn, pUpdatedOn, pSlipVoucher, pUpd, pEPTID, pGAmt, pDelivery, pDestination, pduedate, pbillno, pchecker, pchdt, pcheckdt, pgodown, plotno, pterms, ptot_pcs, ptot_qty, pEXCNG_AMT, pEXCNG_RATE, pTAX_TYPE, pINV_TYPE, pact_recamt);
END$$

DROP PROCEDURE IF EXISTS `Insert_Bill_Reservation`$$
CREATE PROCEDURE `Insert_Bill_Reservation`(IN pTrnasID INT,
  IN pBillID INT,
  IN pPCName VARCHAR(150),
  IN pdrvSerial VARCHAR(150),
  IN pUserID INT,
  IN pmnuType VARCHAR(20),
  IN pCompanyID INT)
BEGIN
  INSERT INTO `billreservation` (`trnasid`, `billid`, `pcname`, `drvserial`, `userid`, `mnutype`, `companyid`)
  VALUES (pTrnasID, pBillID, pPCName, pdrvSerial, pUserID, pmnuType, pCompanyID);
END$$

DROP PROCEDURE IF EXISTS `INSERT_BILL_TRANSFER`$$
CREATE PROCEDURE `INSERT_BILL_TRANSFER`(IN pTrnasID INT,
  IN pVoucherNo VARCHAR(150),
  IN pCoID INT,
  IN pMenuType INT,
  IN pmnuAcTransID INT,
  IN pAcTrnasID INT,
  IN pBill VARCHAR(150),
  IN pChalln VARCHAR(150),
  IN pchdt DATE,
  IN pBillDate DATE,
  IN pRemarks VARCHAR(150),
  IN pNetAmount DECIMAL(15,3),
  IN pActualNetAmount DECIMAL(15,3),
  IN pUserID INT,
  IN pCreatedOn DATETIME,
  IN pSlipVoucher INT,
  IN pEPTID INT,
  IN pGAmt DECIMAL(15,3),
  IN pbillno DECIMAL(15,3),
  IN pEXCNG_RATE DECIMAL(15,3))
BEGIN
  INSERT INTO `billmaster` (`trnasid`, `voucherno`, `coid`, `menutype`, `mnuactransid`, `actrnasid`, `bill`, `challn`, `chdt`, `billdate`, `remarks`, `netamount`, `actualnetamount`, `userid`, `createdon`, `slipvoucher`, `eptid`, `gamt`, `billno`, `excng_rate`)
  VALUES (pTrnasID, pVoucherNo, pCoID, pMenuType, pmnuAcTransID, pAcTrnasID, pBill, pChalln, pchdt, pBillDate, pRemarks, pNetAmount, pActualNetAmount, pUserID, pCreatedOn, pSlipVoucher, pEPTID, pGAmt, pbillno, pEXCNG_RATE);
END$$

DROP PROCEDURE IF EXISTS `Insert_btransub`$$
CREATE PROCEDURE `Insert_btransub`(IN pTRNASID INT,
  IN pBILLID INT,
  IN pITEM_ROW VARCHAR(255),
  IN pSRNO INT,
  IN pPCS DECIMAL(15,3),
  IN pQTY DECIMAL(15,3))
BEGIN
  INSERT INTO `btransub` (`trnasid`, `billid`, `item_row`, `srno`, `pcs`, `qty`)
  VALUES (pTRNASID, pBILLID, pITEM_ROW, pSRNO, pPCS, pQTY);
END$$

DROP PROCEDURE IF EXISTS `Insert_ChequeMaster`$$
CREATE PROCEDURE `Insert_ChequeMaster`(IN pTrnasID INT,
  IN pBankAcID INT,
  IN pAccountNo VARCHAR(150),
  IN pChq_Serial_Starts DECIMAL(15,3),
  IN pChq_Serial_Ends DECIMAL(15,3),
  IN pCurrent_Chq_No DECIMAL(15,3),
  IN pCompanyID INT)
BEGIN
  INSERT INTO `chequemaster` (`trnasid`, `bankacid`, `accountno`, `chq_serial_starts`, `chq_serial_ends`, `current_chq_no`, `companyid`)
  VALUES (pTrnasID, pBankAcID, pAccountNo, pChq_Serial_Starts, pChq_Serial_Ends, pCurrent_Chq_No, pCompanyID);
END$$

DROP PROCEDURE IF EXISTS `Insert_City`$$
CREATE PROCEDURE `Insert_City`(IN pTrnasID INT,
  IN pCityName VARCHAR(150),
  IN pUserID INT,
  IN pCreatedOn VARCHAR(150))
BEGIN
  INSERT INTO `citymaster` (`trnasid`, `cityname`, `userid`, `createdon`)
  VALUES (pTrnasID, pCityName, pUserID, pCreatedOn);
END$$

DROP PROCEDURE IF EXISTS `Insert_CompanyMaster`$$
CREATE PROCEDURE `Insert_CompanyMaster`(IN pTrnasID INT,
  IN pCoShtName VARCHAR(150),
  IN pCoName VARCHAR(150),
  IN pCoType VARCHAR(20),
  IN pCoShopNo VARCHAR(150),
  IN pCoStreetRd VARCHAR(150),
  IN pCoOthers VARCHAR(150),
  IN pCoCityCode VARCHAR(20),
  IN pCoState VARCHAR(150),
  IN pCoPhone VARCHAR(150),
  IN pCoNatureBuss INT,
  IN pCoPAN VARCHAR(150),
  IN pCoTAN VARCHAR(150),
  IN pCoStateTIN VARCHAR(150),
  IN pCoCentralTIN VARCHAR(150),
  IN pCoExciseNo VARCHAR(150),
  IN pCoAYear VARCHAR(150),
  IN pUserID INT,
  IN pCreatedOn DATETIME,
  IN pMasterCoID INT,
  IN pShowAsMasterCo VARCHAR(150),
  IN pCoPerson VARCHAR(150),
  IN pCoMobile VARCHAR(150),
  IN pCoEmail VARCHAR(150),
  IN pCoFactAdd VARCHAR(150),
  IN pdestination VARCHAR(150),
  IN pdecimals VARCHAR(150),
  IN paccode VARCHAR(150),
  IN pfromdt DATE,
  IN ptodate DATE,
  IN pCITYNAME VARCHAR(150),
  IN pGROUPNAME VARCHAR(150),
  IN pCIN VARCHAR(150),
  IN pBNK_DETAIL1 VARCHAR(150),
  IN pBNK_DETAIL2 VARCHAR(150),
  IN pSTAX DECIMAL(15,3),
  IN pCALADAT VARCHAR(255),
  IN pAUTO_PRETN VARCHAR(255),
  IN pCoPin DECIMAL(15,3),
  IN pSMS_UID VARCHAR(150),
  IN pSMS_SDR_ID VARCHAR(150),
  IN pSMS_KEY VARCHAR(150))
BEGIN
  INSERT INTO `companymaster` (`trnasid`, `coshtname`, `coname`, `cotype`, `coshopno`, `costreetrd`, `coothers`, `cocitycode`, `costate`, `cophone`, `conaturebuss`, `copan`, `cotan`, `costatetin`, `cocentraltin`, `coexciseno`, `coayear`, `userid`, `createdon`, `mastercoid`, `showasmasterco`, `coperson`, `comobile`, `coemail`, `cofactadd`, `destination`, `decimals`, `accode`, `fromdt`, `todate`, `cityname`, `groupname`, `cin`, `bnk_detail1`, `bnk_detail2`, `stax`, `caladat`, `auto_pretn`, `copin`, `sms_uid`, `sms_sdr_id`, `sms_key`)
  VALUES (pTrnasID, pCoShtName, pCoName, pCoType, pCoShopNo, pCoStreetRd, pCoOthers, pCoCityCode, pCoState, pCoPhone, pCoNatureBuss, pCoPAN, pCoTAN, pCoStateTIN, pCoCentralTIN, pCoExciseNo, pCoAYear, pUserID, pCreatedOn, pMasterCoID, pShowAsMasterCo, pCoPerson, pCoMobile, pCoEmail, pCoFactAdd, pdestination, pdecimals, paccode, pfromdt, ptodate, pCITYNAME, pGROUPNAME, pCIN, pBNK_DETAIL1, pBNK_DETAIL2, pSTAX, pCALADAT, pAUTO_PRETN, pCoPin, pSMS_UID, pSMS_SDR_ID, pSMS_KEY);
END$$

DROP PROCEDURE IF EXISTS `insert_designmaster`$$
CREATE PROCEDURE `insert_designmaster`(IN pTRNASID INT,
  IN pCATTYPE VARCHAR(150),
  IN pDESIGN VARCHAR(150),
  IN pCUT VARCHAR(150),
  IN pQUALITYID VARCHAR(150),
  IN pQUALITY VARCHAR(150),
  IN pPER VARCHAR(150),
  IN pDESCRIPTION VARCHAR(150),
  IN pRATE DECIMAL(15,3),
  IN pCOSTRATE DECIMAL(15,3),
  IN pPACK VARCHAR(150),
  IN pIMAGE VARCHAR(150),
  IN pBARCTAG VARCHAR(150),
  IN pLRATE DECIMAL(15,3),
  IN pOPBAL DECIMAL(15,3),
  IN pINWARD DECIMAL(15,3),
  IN pOUTWARD DECIMAL(15,3),
  IN pBALANCE DECIMAL(15,3),
  IN pAMOUNT DECIMAL(15,3),
  IN pdtype VARCHAR(150),
  IN pdwork VARCHAR(150),
  IN pTPCOLR VARCHAR(150),
  IN pBTMCOLR VARCHAR(150),
  IN pDPTACOLR VARCHAR(150),
  IN pACID INT,
  IN pITMRATE DECIMAL(15,3),
  IN pMARGIN DECIMAL(15,3),
  IN pSTICH_CST DECIMAL(15,3),
  IN pMISC_COST DECIMAL(15,3),
  IN pHNDWK_COST DECIMAL(15,3),
  IN pFBRC_TYPE VARCHAR(150),
  IN pSTOCK DECIMAL(15,3))
BEGIN
  INSERT INTO `designmaster` (`trnasid`, `cattype`, `design`, `cut`, `qualityid`, `quality`, `per`, `description`, `rate`, `costrate`, `pack`, `image`, `barctag`, `lrate`, `opbal`, `inward`, `outward`, `balance`, `amount`, `dtype`, `dwork`, `tpcolr`, `btmcolr`, `dptacolr`, `acid`, `itmrate`, `margin`, `stich_cst`, `misc_cost`, `hndwk_cost`, `fbrc_type`, `stock`)
  VALUES (pTRNASID, pCATTYPE, pDESIGN, pCUT, pQUALITYID, pQUALITY, pPER, pDESCRIPTION, pRATE, pCOSTRATE, pPACK, pIMAGE, pBARCTAG, pLRATE, pOPBAL, pINWARD, pOUTWARD, pBALANCE, pAMOUNT, pdtype, pdwork, pTPCOLR, pBTMCOLR, pDPTACOLR, pACID, pITMRATE, pMARGIN, pSTICH_CST, pMISC_COST, pHNDWK_COST, pFBRC_TYPE, pSTOCK);
END$$

DROP PROCEDURE IF EXISTS `Insert_garretra`$$
CREATE PROCEDURE `Insert_garretra`(IN pTrnasID INT,
  IN pRecType INT,
  IN pVoucherNo VARCHAR(150),
  IN pBillID INT,
  IN pBill VARCHAR(150),
  IN pCompanyID INT,
  IN pAcDate DATE,
  IN pMenuType INT,
  IN pAcTrnasID INT,
  IN pRefAcTrnasID INT,
  IN pGCODE VARCHAR(20),
  IN pRefGCODE VARCHAR(20),
  IN pDrAmount DECIMAL(15,3),
  IN pCrAmount DECIMAL(15,3),
  IN pRemarks VARCHAR(150),
  IN pTallied VARCHAR(150),
  IN pClearingDate DATE,
  IN pSlips VARCHAR(150),
  IN pPayDays DECIMAL(15,3),
  IN pChequeNo VARCHAR(150),
  IN pChequeDate DATE,
  IN pTotalPcs DECIMAL(15,3),
  IN pTotalQty DECIMAL(15,3),
  IN pLessQty DECIMAL(15,3),
  IN pUserID INT,
  IN pPostingDate DATE,
  IN pPartyStatus VARCHAR(150),
  IN pALCode INT,
  IN pALRate DECIMAL(15,3),
  IN pALOnAmount DECIMAL(15,3),
  IN pbcd VARCHAR(20),
  IN pEPTID INT,
  IN pAcYear VARCHAR(255),
  IN prpbills VARCHAR(255),
  IN pAL_TYPE VARCHAR(150),
  IN pGODOWN VARCHAR(150))
BEGIN
  INSERT INTO `garretra` (`trnasid`, `rectype`, `voucherno`, `billid`, `bill`, `companyid`, `acdate`, `menutype`, `actrnasid`, `refactrnasid`, `gcode`, `refgcode`, `dramount`, `cramount`, `remarks`, `tallied`, `clearingdate`, `slips`, `paydays`, `chequeno`, `chequedate`, `totalpcs`, `totalqty`, `lessqty`, `userid`, `postingdate`, `partystatus`, `alcode`, `alrate`, `alonamount`, `bcd`, `eptid`, `acyear`, `rpbills`, `al_type`, `godown`)
  VALUES (pTrnasID, pRecType, pVoucherNo, pBillID, pBill, pCompanyID, pAcDate, pMenuType, pAcTrnasID, pRefAcTrnasID, pGCODE, pRefGCODE, pDrAmount, pCrAmount, pRemarks, pTallied, pClearingDate, pSlips, pPayDays, pChequeNo, pChequeDate, pTotalPcs, pTotalQty, pLessQty, pUserID, pPostingDate, pPartyStatus, pALCode, pALRate, pALOnAmount, pbcd, pEPTID, pAcYear, prpbills, pAL_TYPE, IFNULL(pGODOWN, ''));
END$$

DROP PROCEDURE IF EXISTS `insert_garretra_agency`$$
CREATE PROCEDURE `insert_garretra_agency`(IN pTrnasID INT,
  IN pRecType INT,
  IN pVoucherNo VARCHAR(150),
  IN pBillID INT,
  IN pBill VARCHAR(150),
  IN pCompanyID INT,
  IN pAcDate DATE,
  IN pMenuType INT,
  IN pAcTrnasID INT,
  IN pRefAcTrnasID INT,
  IN pGCODE VARCHAR(20),
  IN pRefGCODE VARCHAR(20),
  IN pDrAmount DECIMAL(15,3),
  IN pCrAmount DECIMAL(15,3),
  IN pPayDays DECIMAL(15,3),
  IN pChequeNo VARCHAR(150),
  IN pChequeDate DATE,
  IN pClearingDate DATE,
  IN pTotalPcs DECIMAL(15,3),
  IN pTotalQty DECIMAL(15,3),
  IN pLessQty DECIMAL(15,3),
  IN pRemarks VARCHAR(150),
  IN pTallied VARCHAR(150),
  IN pUserID INT,
  IN pPostingDate DATE,
  IN pSlips VARCHAR(150),
  IN pPartyStatus VARCHAR(150),
  IN pALCode INT,
  IN pALRate DECIMAL(15,3),
  IN pALOnAmount DECIMAL(15,3),
  IN pbcd VARCHAR(20),
  IN pEPTID INT,
  IN pAcYear VARCHAR(150),
  IN prpbills VARCHAR(255),
  IN pslipid INT)
BEGIN
  INSERT INTO `garretra_agency` (`trnasid`, `rectype`, `voucherno`, `billid`, `bill`, `companyid`, `acdate`, `menutype`, `actrnasid`, `refactrnasid`, `gcode`, `refgcode`, `dramount`, `cramount`, `paydays`, `chequeno`, `chequedate`, `clearingdate`, `totalpcs`, `totalqty`, `lessqty`, `remarks`, `tallied`, `userid`, `postingdate`, `slips`, `partystatus`, `alcode`, `alrate`, `alonamount`, `bcd`, `eptid`, `acyear`, `rpbills`, `slipid`)
  VALUES (pTrnasID, pRecType, pVoucherNo, pBillID, pBill, pCompanyID, pAcDate, pMenuType, pAcTrnasID, pRefAcTrnasID, pGCODE, pRefGCODE, pDrAmount, pCrAmount, pPayDays, pChequeNo, pChequeDate, pClearingDate, pTotalPcs, pTotalQty, pLessQty, pRemarks, pTallied, pUserID, pPostingDate, pSlips, pPartyStatus, pALCode, pALRate, pALOnAmount, pbcd, pEPTID, pAcYear, prpbills, pslipid);
END$$

DROP PROCEDURE IF EXISTS `Insert_garretra_opt`$$
CREATE PROCEDURE `Insert_garretra_opt`(IN poptname VARCHAR(150),
  IN poptval VARCHAR(255),
  IN poptdesc VARCHAR(150),
  IN piscomp VARCHAR(255),
  IN pcompanyid INT)
BEGIN
  INSERT INTO `garretra_opt` (`optname`, `optval`, `optdesc`, `iscomp`, `companyid`)
  VALUES (poptname, poptval, poptdesc, piscomp, pcompanyid);
END$$

DROP PROCEDURE IF EXISTS `Insert_getvourcherno`$$
CREATE PROCEDURE `Insert_getvourcherno`(IN pTrnasID INT,
  IN pdrvSerial VARCHAR(150),
  IN pVouchrNo VARCHAR(150),
  IN pBillNo VARCHAR(150),
  IN pMenuType INT,
  IN pCoID INT)
BEGIN
  INSERT INTO `getvourcherno` (`trnasid`, `drvserial`, `vouchrno`, `billno`, `menutype`, `coid`)
  VALUES (pTrnasID, pdrvSerial, pVouchrNo, pBillNo, pMenuType, pCoID);
END$$

DROP PROCEDURE IF EXISTS `Insert_Haste`$$
CREATE PROCEDURE `Insert_Haste`(IN pTrnasID INT,
  IN pHasteDesc VARCHAR(150))
BEGIN
  INSERT INTO `hastemaster` (`trnasid`, `hastedesc`)
  VALUES (pTrnasID, pHasteDesc);
END$$

DROP PROCEDURE IF EXISTS `Insert_inputdesign_child`$$
CREATE PROCEDURE `Insert_inputdesign_child`(IN pTrnasID INT,
  IN pMasterTransID INT,
  IN pColText VARCHAR(150),
  IN pColWidth_800 VARCHAR(255),
  IN pColWidth_Other DECIMAL(15,3),
  IN pShowSum VARCHAR(255),
  IN pColDBField VARCHAR(255),
  IN pColFormula VARCHAR(255),
  IN pEditable VARCHAR(255),
  IN pskip VARCHAR(255),
  IN pColDataType VARCHAR(20),
  IN pColOrder VARCHAR(255),
  IN pShowingFormula VARCHAR(255),
  IN pShowInBill VARCHAR(255),
  IN pdecimals VARCHAR(255),
  IN pcolcombo VARCHAR(255),
  IN pcolType VARCHAR(150))
BEGIN
  INSERT INTO `inputdesign_child` (`trnasid`, `mastertransid`, `coltext`, `colwidth_800`, `colwidth_other`, `showsum`, `coldbfield`, `colformula`, `editable`, `skip`, `coldatatype`, `colorder`, `showingformula`, `showinbill`, `decimals`, `colcombo`, `coltype`)
  VALUES (pTrnasID, pMasterTransID, pColText, pColWidth_800, pColWidth_Other, pShowSum, pColDBField, pColFormula, pEditable, pskip, pColDataType, pColOrder, pShowingFormula, pShowInBill, pdecimals, pcolcombo, pcolType);
END$$

DROP PROCEDURE IF EXISTS `Insert_inputdesign_master`$$
CREATE PROCEDURE `Insert_inputdesign_master`(IN pTrnasID INT,
  IN pCompanyID INT,
  IN pPadName VARCHAR(150),
  IN pSourceTransMenuName VARCHAR(150),
  IN pnaturecode VARCHAR(20),
  IN prndoff_net VARCHAR(255),
  IN pdesp VARCHAR(20),
  IN pbarcode VARCHAR(20),
  IN pmergerow VARCHAR(20),
  IN ppartywise_item VARCHAR(20),
  IN pautocating VARCHAR(20),
  IN prep_party_ac VARCHAR(20),
  IN psinglepost VARCHAR(255),
  IN pshowtrans VARCHAR(20),
  IN penbleaddless VARCHAR(20),
  IN pac_post VARCHAR(20),
  IN pgst_def_perc DECIMAL(15,3),
  IN pitmgst VARCHAR(20),
  IN pprnmode VARCHAR(20),
  IN pstyle VARCHAR(50),
  IN ptranstype VARCHAR(150),
  IN ptrans_get_type VARCHAR(150),
  IN pitmlistertype VARCHAR(50),
  IN ptr_sale_sublst_mode VARCHAR(50),
  IN ptr_sale_sublst_cal_mode VARCHAR(50),
  IN pitmwisevat VARCHAR(10),
  IN prep_itm_row VARCHAR(10),
  IN pco_auto_addless VARCHAR(10),
  IN prep_items VARCHAR(10),
  IN pitem_sum VARCHAR(10),
  IN psave_stcode VARCHAR(10))
BEGIN
  INSERT INTO `inputdesign_master` (`trnasid`, `companyid`, `padname`, `sourcetransmenuname`, `naturecode`, `rndoff_net`, `desp`, `barcode`, `mergerow`, `partywise_item`, `autocating`, `rep_party_ac`, `singlepost`, `showtrans`, `enbleaddless`, `ac_post`, `gst_def_perc`, `itmgst`, `prnmode`, `style`, `transtype`, `trans_get_type`, `itmlistertype`, `tr_sale_sublst_mode`, `tr_sale_sublst_cal_mode`, `itmwisevat`, `rep_itm_row`, `co_auto_addless`, `rep_items`, `item_sum`, `save_stcode`)
  VALUES (pTrnasID, pCompanyID, pPadName, pSourceTransMenuName, pnaturecode, prndoff_net, pdesp, pbarcode, pmergerow, ppartywise_item, pautocating, prep_party_ac, psinglepost, pshowtrans, penbleaddless, pac_post, pgst_def_perc, pitmgst, pprnmode, pstyle, ptranstype, ptrans_get_type, pitmlistertype, ptr_sale_sublst_mode, ptr_sale_sublst_cal_mode, pitmwisevat, prep_itm_row, pco_auto_addless, prep_items, pitem_sum, psave_stcode);
END$$

DROP PROCEDURE IF EXISTS `Insert_item_rlvl`$$
CREATE PROCEDURE `Insert_item_rlvl`(IN pTRNASID INT,
  IN pITEMCODE DECIMAL(15,3),
  IN pSCREEN VARCHAR(150),
  IN pPER VARCHAR(150),
  IN pRATE DECIMAL(15,3),
  IN pMRP DECIMAL(15,3),
  IN pRLEVEL VARCHAR(150))
BEGIN
  INSERT INTO `item_rlvl` (`trnasid`, `itemcode`, `screen`, `per`, `rate`, `mrp`, `rlevel`)
  VALUES (pTRNASID, pITEMCODE, pSCREEN, pPER, pRATE, pMRP, pRLEVEL);
END$$

DROP PROCEDURE IF EXISTS `Insert_item_sub`$$
CREATE PROCEDURE `Insert_item_sub`(IN pTRNASID INT,
  IN pPARENT_ITM_ID INT,
  IN pITEM_ID INT,
  IN pITEMNAME VARCHAR(150),
  IN pCOMPANYID INT,
  IN pPCS DECIMAL(15,3),
  IN pQTY DECIMAL(15,3),
  IN pPER VARCHAR(150),
  IN pITEMRATE DECIMAL(15,3),
  IN pUSER_ID INT)
BEGIN
  INSERT INTO `item_sub` (`trnasid`, `parent_itm_id`, `item_id`, `itemname`, `companyid`, `pcs`, `qty`, `per`, `itemrate`, `user_id`)
  VALUES (pTRNASID, pPARENT_ITM_ID, pITEM_ID, pITEMNAME, pCOMPANYID, pPCS, pQTY, pPER, pITEMRATE, pUSER_ID);
END$$

DROP PROCEDURE IF EXISTS `Insert_ItemMaster`$$
CREATE PROCEDURE `Insert_ItemMaster`(IN pTRNASID INT,
  IN pITEMNAME VARCHAR(150),
  IN pITEMDESC VARCHAR(150),
  IN pITEMRATE DECIMAL(15,3),
  IN pITEMSALERATE DECIMAL(15,3),
  IN pRETAIL_RATE DECIMAL(15,3),
  IN pGPNAME VARCHAR(150),
  IN pCOMPANYID INT,
  IN pCUT DECIMAL(15,3),
  IN pPER VARCHAR(150),
  IN pITCODE VARCHAR(150),
  IN pPACK INT,
  IN pBATCHNO VARCHAR(150),
  IN pHSNCODE VARCHAR(150),
  IN pSTOCK INT,
  IN pSUBGRPID INT,
  IN pENABLE_VAT VARCHAR(150),
  IN pADDLESS_ID INT,
  IN pADDLESS_AC_ID INT,
  IN pADDLESS_DESC VARCHAR(150),
  IN pKIND VARCHAR(255),
  IN pCAL_BILL_AMT DECIMAL(15,3),
  IN pPOST VARCHAR(150),
  IN pITEMVATPER DECIMAL(15,3),
  IN pRATEINCOFVAT VARCHAR(150),
  IN pRL_01 DECIMAL(15,3),
  IN pRL_02 DECIMAL(15,3),
  IN pRL_03 DECIMAL(15,3),
  IN pRL_04 DECIMAL(15,3),
  IN pRL_05 DECIMAL(15,3),
  IN pWIDTH DECIMAL(15,3),
  IN pLENGTHS DECIMAL(15,3),
  IN pSIZES DECIMAL(15,3),
  IN pCOLOUR VARCHAR(150),
  IN pBRAND VARCHAR(150),
  IN pMTRDTAIL VARCHAR(150),
  IN pGST_SGR DECIMAL(15,3),
  IN pGCES_ALID INT)
BEGIN
  INSERT INTO `itemmaster` (`trnasid`, `itemname`, `itemdesc`, `itemrate`, `itemsalerate`, `retail_rate`, `gpname`, `companyid`, `cut`, `per`, `itcode`, `pack`, `batchno`, `hsncode`, `stock`, `subgrpid`, `enable_vat`, `addless_id`, `addless_ac_id`, `addless_desc`, `kind`, `cal_bill_amt`, `post`, `itemvatper`, `rateincofvat`, `rl_01`, `rl_02`, `rl_03`, `rl_04`, `rl_05`, `width`, `lengths`, `sizes`, `colour`, `brand`, `mtrdtail`, `gst_sgr`, `gces_alid`)
  VALUES (pTRNASID, pITEMNAME, pITEMDESC, pITEMRATE, pITEMSALERATE, pRETAIL_RATE, pGPNAME, pCOMPANYID, pCUT, pPER, pITCODE, pPACK, pBATCHNO, pHSNCODE, pSTOCK, pSUBGRPID, pENABLE_VAT, pADDLESS_ID, pADDLESS_AC_ID, pADDLESS_DESC, pKIND, pCAL_BILL_AMT, pPOST, pITEMVATPER, pRATEINCOFVAT, pRL_01, pRL_02, pRL_03, pRL_04, pRL_05, pWIDTH, pLENGTHS, pSIZES, pCOLOUR, pBRAND, pMTRDTAIL, pGST_SGR, pGCES_ALID);
END$$

DROP PROCEDURE IF EXISTS `Insert_journaltrn`$$
CREATE PROCEDURE `Insert_journaltrn`(IN pTrnasID INT,
  IN pVoucherNo VARCHAR(150),
  IN pSlipNo VARCHAR(150),
  IN pmnuType INT,
  IN pCompanyID VARCHAR(150),
  IN pTransDate DATE,
  IN pUserID INT,
  IN pslip VARCHAR(150),
  IN pbillcheq VARCHAR(255),
  IN pAUTO_POST VARCHAR(150))
BEGIN
  INSERT INTO `journaltrn` (`trnasid`, `voucherno`, `slipno`, `mnutype`, `companyid`, `transdate`, `userid`, `slip`, `billcheq`, `auto_post`)
  VALUES (pTrnasID, pVoucherNo, pSlipNo, pmnuType, pCompanyID, pTransDate, pUserID, pslip, pbillcheq, pAUTO_POST);
END$$

DROP PROCEDURE IF EXISTS `Insert_journaltrn_trans`$$
CREATE PROCEDURE `Insert_journaltrn_trans`(IN pTrnasID INT,
  IN pMasterTransID INT,
  IN pRemarks VARCHAR(150),
  IN pMainAcID INT,
  IN pPartyAcID INT,
  IN pDebit VARCHAR(150),
  IN pAmount DECIMAL(15,3),
  IN pSrNo INT,
  IN pbillid INT,
  IN palcode VARCHAR(20),
  IN palrate DECIMAL(15,3),
  IN palonamount DECIMAL(15,3),
  IN pbbalance DECIMAL(15,3),
  IN pcrremark VARCHAR(150))
BEGIN
  INSERT INTO `journaltrn_trans` (`trnasid`, `mastertransid`, `remarks`, `mainacid`, `partyacid`, `debit`, `amount`, `srno`, `billid`, `alcode`, `alrate`, `alonamount`, `bbalance`, `crremark`)
  VALUES (pTrnasID, pMasterTransID, pRemarks, pMainAcID, pPartyAcID, pDebit, pAmount, pSrNo, pbillid, palcode, palrate, palonamount, pbbalance, pcrremark);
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

DROP PROCEDURE IF EXISTS `Insert_MnuMaster`$$
CREATE PROCEDURE `Insert_MnuMaster`(IN pTrnasID INT,
  IN pshortentry VARCHAR(20),
  IN pdesignwise VARCHAR(255),
  IN pMenuDesc VARCHAR(150),
  IN pMenuType INT,
  IN pAcTrnasID INT,
  IN pCompanyID INT,
  IN pShowAsMenu VARCHAR(255),
  IN pTemplateID INT,
  IN pmenu_for VARCHAR(150),
  IN ptultip VARCHAR(255),
  IN pref_account INT,
  IN ptaka_wise VARCHAR(255),
  IN pParantMenu VARCHAR(150),
  IN ptrans_type VARCHAR(150),
  IN pout_after_purch VARCHAR(255),
  IN pstktypes VARCHAR(255),
  IN pmtype VARCHAR(20),
  IN pewaygen VARCHAR(150),
  IN psw_gstr1 VARCHAR(150),
  IN pcatlgorder VARCHAR(255),
  IN pchkacp VARCHAR(255))
BEGIN
  INSERT INTO `menumaster` (`trnasid`, `shortentry`, `designwise`, `menudesc`, `menutype`, `actrnasid`, `companyid`, `showasmenu`, `templateid`, `menu_for`, `tultip`, `ref_account`, `taka_wise`, `parantmenu`, `trans_type`, `out_after_purch`, `stktypes`, `mtype`, `ewaygen`, `sw_gstr1`, `catlgorder`, `chkacp`)
  VALUES (pTrnasID, pshortentry, pdesignwise, pMenuDesc, pMenuType, pAcTrnasID, pCompanyID, pShowAsMenu, pTemplateID, pmenu_for, ptultip, pref_account, ptaka_wise, pParantMenu, ptrans_type, pout_after_purch, pstktypes, pmtype, pewaygen, psw_gstr1, pcatlgorder, pchkacp);
END$$

DROP PROCEDURE IF EXISTS `Insert_opbaltmp`$$
CREATE PROCEDURE `Insert_opbaltmp`(IN pldgrUniqid VARCHAR(150),
  IN pdrvserial VARCHAR(150),
  IN pfromdt DATE,
  IN pstartyear VARCHAR(255))
BEGIN
  INSERT INTO `opbaltmp` (`ldgruniqid`, `drvserial`, `fromdt`, `startyear`)
  VALUES (pldgrUniqid, pdrvserial, pfromdt, pstartyear);
END$$

DROP PROCEDURE IF EXISTS `Insert_ProductionMst`$$
CREATE PROCEDURE `Insert_ProductionMst`(IN pTrnasid VARCHAR(150),
  IN pEntryDate DATE,
  IN pItemId INT,
  IN pColour VARCHAR(150),
  IN pUnits DECIMAL(15,3),
  IN pBoxNo VARCHAR(150),
  IN pGrossWt DECIMAL(15,3),
  IN pLotNo VARCHAR(150),
  IN pTareWt DECIMAL(15,3),
  IN pTwist VARCHAR(150),
  IN pNetWt DECIMAL(15,3),
  IN pCrtWght DECIMAL(15,3),
  IN pTarePerc DECIMAL(15,3),
  IN pparty VARCHAR(150),
  IN pDenier VARCHAR(150),
  IN pcolorno VARCHAR(150),
  IN pAcTransId INT,
  IN pcolorid INT,
  IN pUpd VARCHAR(150),
  IN pPROVHNO DECIMAL(15,3),
  IN pprodid INT)
BEGIN
  INSERT INTO `productionmst` (`trnasid`, `entrydate`, `itemid`, `colour`, `units`, `boxno`, `grosswt`, `lotno`, `tarewt`, `twist`, `netwt`, `crtwght`, `tareperc`, `party`, `denier`, `colorno`, `actransid`, `colorid`, `upd`, `provhno`, `prodid`)
  VALUES (pTrnasid, pEntryDate, pItemId, pColour, pUnits, pBoxNo, pGrossWt, pLotNo, pTareWt, pTwist, pNetWt, pCrtWght, pTarePerc, pparty, pDenier, pcolorno, pAcTransId, pcolorid, pUpd, pPROVHNO, pprodid);
END$$

DROP PROCEDURE IF EXISTS `Insert_recdtrn`$$
CREATE PROCEDURE `Insert_recdtrn`(IN pTrnasID INT,
  IN pVoucherNo VARCHAR(150),
  IN pmnuType VARCHAR(20),
  IN pmnuAcTransID INT,
  IN pAcTransID INT,
  IN pGCODE VARCHAR(20),
  IN pCompanyID INT,
  IN pSlipNo VARCHAR(150),
  IN pTransDate DATE,
  IN pPartEntry VARCHAR(150),
  IN pUserID INT,
  IN pCreatedOn DATETIME,
  IN pAmount DECIMAL(15,3),
  IN pRemarks VARCHAR(150),
  IN pslip VARCHAR(255),
  IN pBANK VARCHAR(150),
  IN pBNO VARCHAR(150),
  IN pCHQ_NO VARCHAR(150),
  IN pCHQ_DT DATE,
  IN pCLG_DT DATE,
  IN pROW_ID INT,
  IN pACALIAS VARCHAR(150),
  IN pAUTO_POST VARCHAR(150),
  IN pCHQ_RET VARCHAR(150),
  IN pCHQRET_VHID INT)
BEGIN
  INSERT INTO `recdtrn` (`trnasid`, `voucherno`, `mnutype`, `mnuactransid`, `actransid`, `gcode`, `companyid`, `slipno`, `transdate`, `partentry`, `userid`, `createdon`, `amount`, `remarks`, `slip`, `bank`, `bno`, `chq_no`, `chq_dt`, `clg_dt`, `row_id`, `acalias`, `auto_post`, `chq_ret`, `chqret_vhid`)
  VALUES (pTrnasID, pVoucherNo, pmnuType, pmnuAcTransID, pAcTransID, pGCODE, pCompanyID, pSlipNo, pTransDate, pPartEntry, pUserID, pCreatedOn, pAmount, pRemarks, pslip, pBANK, pBNO, pCHQ_NO, pCHQ_DT, pCLG_DT, pROW_ID, pACALIAS, pAUTO_POST, pCHQ_RET, pCHQRET_VHID);
END$$

DROP PROCEDURE IF EXISTS `Insert_recdtrn_ag`$$
CREATE PROCEDURE `Insert_recdtrn_ag`(IN pTrnasID INT,
  IN pVoucherNo VARCHAR(150),
  IN pmnuType INT,
  IN pmnuAcTransID INT,
  IN pAcTransID INT,
  IN pGCODE VARCHAR(20),
  IN pCompanyID INT,
  IN pSlipNo VARCHAR(150),
  IN pTransDate DATE,
  IN pPartEntry VARCHAR(255),
  IN pUserID INT,
  IN pCreatedOn DATETIME,
  IN pAmount DECIMAL(15,3),
  IN pRemarks VARCHAR(150),
  IN pslip VARCHAR(255),
  IN pselectedbillno VARCHAR(150),
  IN pBrokPer DECIMAL(15,3),
  IN pBrokAmt DECIMAL(15,3),
  IN pbrok DECIMAL(15,3),
  IN pRecived DECIMAL(15,3),
  IN pDeducted DECIMAL(15,3),
  IN pBrkDate DATE,
  IN pDiscAmt DECIMAL(15,3),
  IN pBalance DECIMAL(15,3),
  IN pFullPaid VARCHAR(150),
  IN pDDNO VARCHAR(150),
  IN pDDAMT DECIMAL(15,3),
  IN pDDADJAMT DECIMAL(15,3),
  IN pDDBALAMT DECIMAL(15,3),
  IN pDDDATE DATE,
  IN pbrokcomp DECIMAL(15,3),
  IN pBRKCHLNID INT,
  IN pCOMM_FRM_CUST DECIMAL(15,3),
  IN ppaytime TIME,
  IN pRGDISP_ID INT,
  IN pPERSON VARCHAR(255),
  IN pGSTAMT DECIMAL(15,3),
  IN pCOMM_MODE VARCHAR(150),
  IN pgst_perc DECIMAL(15,3),
  IN prgadv_voucher VARCHAR(255),
  IN pavgdays DECIMAL(15,3))
BEGIN
  INSERT INTO `recdtrn_ag` (`trnasid`, `voucherno`, `mnutype`, `mnuactransid`, `actransid`, `gcode`, `companyid`, `slipno`, `transdate`, `partentry`, `userid`, `createdon`, `amount`, `remarks`, `slip`, `selectedbillno`, `brokper`, `brokamt`, `brok`, `recived`, `deducted`, `brkdate`, `discamt`, `balance`, `fullpaid`, `ddno`, `ddamt`, `ddadjamt`, `ddbalamt`, `dddate`, `brokcomp`, `brkchlnid`, `comm_frm_cust`, `paytime`, `rgdisp_id`, `person`, `gstamt`, `comm_mode`, `gst_perc`, `rgadv_voucher`, `avgdays`)
  VALUES (pTrnasID, pVoucherNo, pmnuType, pmnuAcTransID, pAcTransID, pGCODE, pCompanyID, pSlipNo, pTransDate, pPartEntry, pUserID, pCreatedOn, pAmount, pRemarks, pslip, pselectedbillno, pBrokPer, pBrokAmt, pbrok, pRecived, pDeducted, pBrkDate, pDiscAmt, pBalance, pFullPaid, pDDNO, pDDAMT, pDDADJAMT, pDDBALAMT, pDDDATE, pbrokcomp, pBRKCHLNID, pCOMM_FRM_CUST, ppaytime, pRGDISP_ID, pPERSON, pGSTAMT, pCOMM_MODE, pgst_perc, prgadv_voucher, pavgdays);
END$$

DROP PROCEDURE IF EXISTS `Insert_recdtrn_trans`$$
CREATE PROCEDURE `Insert_recdtrn_trans`(IN pTrnasID VARCHAR(20),
  IN pSlipID VARCHAR(150),
  IN pSrNo INT,
  IN pBillID INT,
  IN pBillOrChqDate DATE,
  IN pBillOrCheqNo VARCHAR(150),
  IN pTypeItem VARCHAR(150),
  IN pTypeID INT,
  IN pRemarks VARCHAR(150),
  IN pSDorRateAmt DECIMAL(15,3),
  IN pIntPerOrOnAmt DECIMAL(15,3),
  IN pBalance DECIMAL(15,3),
  IN pALTransID INT,
  IN pALExpression VARCHAR(150),
  IN pALAmount DECIMAL(15,3),
  IN pALOutPut DECIMAL(15,3),
  IN pALBehavior VARCHAR(150),
  IN pALKind VARCHAR(150),
  IN pALAccID INT,
  IN pDrAmount DECIMAL(15,3),
  IN pCrAmount DECIMAL(15,3),
  IN pOldSlipNo DECIMAL(15,3),
  IN pBroker VARCHAR(150),
  IN pBillNo VARCHAR(150),
  IN pTDSAmount DECIMAL(15,3),
  IN pTotalPcs DECIMAL(15,3),
  IN pTotalQty DECIMAL(15,3),
  IN pTotalDays DECIMAL(15,3),
  IN pDharaDays DECIMAL(15,3),
  IN pIntDisAmount DECIMAL(15,3),
  IN pbankname VARCHAR(150),
  IN pcomision DECIMAL(15,3),
  IN pSLIP VARCHAR(150),
  IN pbcd DECIMAL(15,3),
  IN pbremark VARCHAR(150),
  IN pdcnote DECIMAL(15,3))
BEGIN
  INSERT INTO `recdtrn_trans` (`trnasid`, `slipid`, `srno`, `billid`, `billorchqdate`, `billorcheqno`, `typeitem`, `typeid`, `remarks`, `sdorrateamt`, `intperoronamt`, `balance`, `altransid`, `alexpression`, `alamount`, `aloutput`, `albehavior`, `alkind`, `alaccid`, `dramount`, `cramount`, `oldslipno`, `broker`, `billno`, `tdsamount`, `totalpcs`, `totalqty`, `totaldays`, `dharadays`, `intdisamount`, `bankname`, `comision`, `slip`, `bcd`, `bremark`, `dcnote`)
  VALUES (pTrnasID, pSlipID, pSrNo, pBillID, pBillOrChqDate, pBillOrCheqNo, pTypeItem, pTypeID, pRemarks, pSDorRateAmt, pIntPerOrOnAmt, pBalance, pALTransID, pALExpression, pALAmount, pALOutPut, pALBehavior, pALKind, pALAccID, pDrAmount, pCrAmount, pOldSlipNo, pBroker, pBillNo, pTDSAmount, pTotalPcs, pTotalQty, pTotalDays, pDharaDays, pIntDisAmount, pbankname, pcomision, pSLIP, pbcd, pbremark, pdcnote);
END$$

DROP PROCEDURE IF EXISTS `Insert_recdtrn_trans_ag`$$
CREATE PROCEDURE `Insert_recdtrn_trans_ag`(IN pTrnasID INT,
  IN pSlipID INT,
  IN pSrNo INT,
  IN pBillID INT,
  IN pBillOrChqDate DATE,
  IN pBillOrCheqNo VARCHAR(150),
  IN pTypeItem VARCHAR(255),
  IN pTypeID INT,
  IN pRemarks VARCHAR(150),
  IN pSDorRateAmt DECIMAL(15,3),
  IN pIntPerOrOnAmt DECIMAL(15,3),
  IN pDrAmount DECIMAL(15,3),
  IN pCrAmount DECIMAL(15,3),
  IN pBalance DECIMAL(15,3),
  IN pALTransID INT,
  IN pALExpression VARCHAR(150),
  IN pALAmount DECIMAL(15,3),
  IN pALOutPut DECIMAL(15,3),
  IN pALBehavior VARCHAR(150),
  IN pALKind VARCHAR(150),
  IN pALAccID INT,
  IN pBroker VARCHAR(150),
  IN pBillNo VARCHAR(150),
  IN pTDSAmount DECIMAL(15,3),
  IN pTotalPcs DECIMAL(15,3),
  IN pTotalQty DECIMAL(15,3),
  IN pTotalDays DECIMAL(15,3),
  IN pDharaDays DECIMAL(15,3),
  IN pIntDisAmount DECIMAL(15,3),
  IN poldslipno VARCHAR(150),
  IN pALCalWithBillAmt VARCHAR(150),
  IN pbankid INT,
  IN pCHQ_ISSUED DECIMAL(15,3),
  IN pCHQ_SRNO INT,
  IN pRG_ISSUED DECIMAL(15,3),
  IN pESRNO DECIMAL(15,3),
  IN pRGPVHID INT,
  IN pLRNO VARCHAR(150),
  IN pTRANSPRT VARCHAR(150),
  IN pTRNSPID INT,
  IN pEXPAYUPD VARCHAR(150),
  IN pRGDISPID INT,
  IN precd_amt_div DECIMAL(15,3))
BEGIN
  INSERT INTO `recdtrn_trans_ag` (`trnasid`, `slipid`, `srno`, `billid`, `billorchqdate`, `billorcheqno`, `typeitem`, `typeid`, `remarks`, `sdorrateamt`, `intperoronamt`, `dramount`, `cramount`, `balance`, `altransid`, `alexpression`, `alamount`, `aloutput`, `albehavior`, `alkind`, `alaccid`, `broker`, `billno`, `tdsamount`, `totalpcs`, `totalqty`, `totaldays`, `dharadays`, `intdisamount`, `oldslipno`, `alcalwithbillamt`, `bankid`, `chq_issued`, `chq_srno`, `rg_issued`, `esrno`, `rgpvhid`, `lrno`, `transprt`, `trnspid`, `expayupd`, `rgdispid`, `recd_amt_div`)
  VALUES (pTrnasID, pSlipID, pSrNo, pBillID, pBillOrChqDate, pBillOrCheqNo, pTypeItem, pTypeID, pRemarks, pSDorRateAmt, pIntPerOrOnAmt, pDrAmount, pCrAmount, pBalance, pALTransID, pALExpression, pALAmount, pALOutPut, pALBehavior, pALKind, pALAccID, pBroker, pBillNo, pTDSAmount, pTotalPcs, pTotalQty, pTotalDays, pDharaDays, pIntDisAmount, poldslipno, pALCalWithBillAmt, pbankid, pCHQ_ISSUED, pCHQ_SRNO, pRG_ISSUED, pESRNO, pRGPVHID, pLRNO, pTRANSPRT, pTRNSPID, pEXPAYUPD, pRGDISPID, precd_amt_div);
END$$

DROP PROCEDURE IF EXISTS `insert_reservevh_agency`$$
CREATE PROCEDURE `insert_reservevh_agency`(IN pTrnasID INT,
  IN pdrvserial VARCHAR(150),
  IN ppcname VARCHAR(150),
  IN puserid INT,
  IN pvhdate DATE,
  IN pmenutype INT)
BEGIN
  INSERT INTO `reservevh_agency` (`trnasid`, `drvserial`, `pcname`, `userid`, `vhdate`, `menutype`)
  VALUES (pTrnasID, pdrvserial, ppcname, puserid, pvhdate, pmenutype);
END$$

DROP PROCEDURE IF EXISTS `insert_takas`$$
CREATE PROCEDURE `insert_takas`(IN ptrnasid INT,
  IN ptakarow VARCHAR(255),
  IN puid VARCHAR(20),
  IN ptrtype VARCHAR(150),
  IN pbillid VARCHAR(150),
  IN plotno VARCHAR(150),
  IN pdpcs DECIMAL(15,3),
  IN pdqty DECIMAL(15,3),
  IN pcpcs DECIMAL(15,3),
  IN pcqty DECIMAL(15,3),
  IN pppcs DECIMAL(15,3),
  IN ppqty DECIMAL(15,3),
  IN pspcs DECIMAL(15,3),
  IN psqty DECIMAL(15,3),
  IN ppcs DECIMAL(15,3),
  IN pqty DECIMAL(15,3),
  IN pSHORT DECIMAL(15,3),
  IN pSHRT_PER DECIMAL(15,3),
  IN pcontakarow VARCHAR(150),
  IN ptaka DECIMAL(15,3),
  IN pitemcode VARCHAR(150),
  IN prate DECIMAL(15,3),
  IN pamount DECIMAL(15,3),
  IN ptp DECIMAL(15,3),
  IN pWEIGHT DECIMAL(15,3),
  IN pCHKMTRS DECIMAL(15,3),
  IN pCHKKG DECIMAL(15,3),
  IN pMTRSDIFF DECIMAL(15,3),
  IN pKGDIFF DECIMAL(15,3),
  IN pWASTE DECIMAL(15,3),
  IN pubillid INT,
  IN pTAKANO DECIMAL(15,3),
  IN pTP_DESC VARCHAR(150),
  IN pPCHALN VARCHAR(150),
  IN pBSRNO DECIMAL(15,3))
BEGIN
  INSERT INTO `takas` (`trnasid`, `takarow`, `uid`, `trtype`, `billid`, `lotno`, `dpcs`, `dqty`, `cpcs`, `cqty`, `ppcs`, `pqty`, `spcs`, `sqty`, `pcs`, `qty`, `short`, `shrt_per`, `contakarow`, `taka`, `itemcode`, `rate`, `amount`, `tp`, `weight`, `chkmtrs`, `chkkg`, `mtrsdiff`, `kgdiff`, `waste`, `ubillid`, `takano`, `tp_desc`, `pchaln`, `bsrno`)
  VALUES (ptrnasid, ptakarow, puid, ptrtype, pbillid, plotno, pdpcs, pdqty, pcpcs, pcqty, pppcs, ppqty, pspcs, psqty, ppcs, pqty, pSHORT, pSHRT_PER, pcontakarow, ptaka, pitemcode, prate, pamount, ptp, pWEIGHT, pCHKMTRS, pCHKKG, pMTRSDIFF, pKGDIFF, pWASTE, pubillid, pTAKANO, pTP_DESC, pPCHALN, pBSRNO);
END$$

DROP PROCEDURE IF EXISTS `Insert_TdsLimit`$$
CREATE PROCEDURE `Insert_TdsLimit`(IN pTrnasID INT,
  IN pCompanyID INT,
  IN pUserID INT,
  IN pAcTrID INT,
  IN pCertNo VARCHAR(150),
  IN pTdAmount DECIMAL(15,3),
  IN pTdRate DECIMAL(15,3),
  IN pTdFromDate DATE,
  IN pTdToDate DATE)
BEGIN
  INSERT INTO `tdslimit` (`trnasid`, `companyid`, `userid`, `actrid`, `certno`, `tdamount`, `tdrate`, `tdfromdate`, `tdtodate`)
  VALUES (pTrnasID, pCompanyID, pUserID, pAcTrID, pCertNo, pTdAmount, pTdRate, pTdFromDate, pTdToDate);
END$$

DROP PROCEDURE IF EXISTS `Insert_Transporter`$$
CREATE PROCEDURE `Insert_Transporter`(IN pTrnasID INT,
  IN pTrnsName VARCHAR(150),
  IN pTrnsPhone VARCHAR(150),
  IN pUserID INT,
  IN pCreatedOn DATE)
BEGIN
  INSERT INTO `transportermaster` (`trnasid`, `trnsname`, `trnsphone`, `userid`, `createdon`)
  VALUES (pTrnasID, pTrnsName, pTrnsPhone, pUserID, pCreatedOn);
END$$

DROP PROCEDURE IF EXISTS `Instert_btrans_agency`$$
CREATE PROCEDURE `Instert_btrans_agency`(IN pTrnasID VARCHAR(150),
  IN pBillTransID INT,
  IN pBcd VARCHAR(255),
  IN pQty DECIMAL(15,3),
  IN pPQty DECIMAL(15,3),
  IN pAmount DECIMAL(15,3),
  IN pRemark VARCHAR(150),
  IN pCompanyID INT,
  IN pbillDt VARCHAR(150))
BEGIN
  INSERT INTO `btrans` (`trnasid`, `billtransid`, `bcd`, `qty`, `pqty`, `amount`, `remark`, `companyid`, `billdt`)
  VALUES (pTrnasID, pBillTransID, pBcd, pQty, pPQty, pAmount, pRemark, pCompanyID, pbillDt);
END$$

DROP PROCEDURE IF EXISTS `save_accountmaster`$$
CREATE PROCEDURE `save_accountmaster`(IN ptrnasid INT,
  IN pacgrpid INT,
  IN pactypegrpid INT,
  IN pactype INT,
  IN pacname VARCHAR(150),
  IN pacflatno VARCHAR(150),
  IN pacstreetrd VARCHAR(150),
  IN pacothers VARCHAR(150),
  IN pcitycode VARCHAR(150),
  IN pacstate VARCHAR(150),
  IN pacpin VARCHAR(150),
  IN pacphone VARCHAR(150),
  IN pacbrokercode VARCHAR(150),
  IN pacdramt DECIMAL(15,3),
  IN paccramt DECIMAL(15,3),
  IN paclimit VARCHAR(150),
  IN pacdays VARCHAR(150),
  IN pactds VARCHAR(150),
  IN pacsdays DECIMAL(15,3),
  IN pacupd VARCHAR(150),
  IN pacperson VARCHAR(150),
  IN pacemail VARCHAR(150),
  IN pacfax VARCHAR(150),
  IN pacgsttin VARCHAR(150),
  IN paccsttin VARCHAR(150),
  IN pacpan VARCHAR(150),
  IN pactan VARCHAR(150),
  IN pacexiseno VARCHAR(150),
  IN pareacode VARCHAR(150),
  IN ptrnsprtrcode VARCHAR(150),
  IN phastecode VARCHAR(150),
  IN pcompanyid INT,
  IN puserid INT,
  IN pcreatedon DATETIME,
  IN pacdhara VARCHAR(150),
  IN ppercentage VARCHAR(150),
  IN pacgpname VARCHAR(150),
  IN pacgptype VARCHAR(150),
  IN pmobile VARCHAR(150),
  IN ppackrate VARCHAR(150),
  IN pdhara VARCHAR(150),
  IN plocked VARCHAR(255),
  IN paccode VARCHAR(150),
  IN ppstatus VARCHAR(150),
  IN pcoid_agncy VARCHAR(150),
  IN pcityname VARCHAR(150),
  IN pac_tr_type VARCHAR(150),
  IN pdos_ac_code VARCHAR(150),
  IN plevels VARCHAR(150),
  IN psms VARCHAR(255),
  IN pacd_num VARCHAR(255),
  IN pcourier VARCHAR(150),
  IN pdoc_by VARCHAR(150),
  IN pint_perc VARCHAR(150),
  IN pamt DECIMAL(15,3),
  IN pcomm DECIMAL(15,3),
  IN pcom_mode VARCHAR(150),
  IN psetlmnt_perc VARCHAR(150),
  IN psetlmnt_dt DATE,
  IN pdistrict VARCHAR(150),
  IN pincstax DECIMAL(15,3),
  IN pstktype VARCHAR(150),
  IN pstk_cal_mod VARCHAR(150),
  IN pacalias VARCHAR(150),
  IN ppdisc VARCHAR(150),
  IN pdlmit VARCHAR(150),
  IN ppersn_ag VARCHAR(150),
  IN pag_comm_on DECIMAL(15,3),
  IN pgrper VARCHAR(150),
  IN psmsdays VARCHAR(150),
  IN paadhaar VARCHAR(150),
  IN presi_add VARCHAR(150),
  IN pbus_mode VARCHAR(150),
  IN pnat_trade VARCHAR(150),
  IN pifccode VARCHAR(150),
  IN pifccode2 VARCHAR(150),
  IN pbank VARCHAR(150),
  IN pbank2 VARCHAR(150),
  IN pacno VARCHAR(150),
  IN pacno2 VARCHAR(150),
  IN pacterms VARCHAR(150),
  IN premark VARCHAR(150),
  IN preference VARCHAR(150),
  IN pitem VARCHAR(150),
  IN pgst_compo DECIMAL(15,3),
  IN prd_amt DECIMAL(15,3),
  IN psp_disc DECIMAL(15,3),
  IN powner_name VARCHAR(150),
  IN pecomerce VARCHAR(255),
  IN pfoldrate DECIMAL(15,3),
  IN pinv_layout VARCHAR(150),
  IN pmsme_no VARCHAR(150),
  IN pmsme_dt DATE,
  IN pbox_less DECIMAL(15,3),
  IN ptcs_rate DECIMAL(15,3),
  IN pwappmob VARCHAR(150),
  IN pdestination VARCHAR(150),
  IN pobal_acid INT,
  IN pretailtype VARCHAR(20),
  IN pmsme_type VARCHAR(20),
  IN pbusiness_type VARCHAR(20),
  IN pcust_type VARCHAR(20),
  IN pexp_comm_rate DECIMAL(15,3))
BEGIN
  INSERT INTO `accountmaster` (`trnasid`, `acgrpid`, `actypegrpid`, `actype`, `acname`, `acflatno`, `acstreetrd`, `acothers`, `citycode`, `acstate`, `acpin`, `acphone`, `acbrokercode`, `acdramt`, `accramt`, `aclimit`, `acdays`, `actds`, `acsdays`, `acupd`, `acperson`, `acemail`, `acfax`, `acgsttin`, `accsttin`, `acpan`, `actan`, `acexiseno`, `areacode`, `trnsprtrcode`, `hastecode`, `companyid`, `userid`, `createdon`, `acdhara`, `percentage`, `acgpname`, `acgptype`, `mobile`, `packrate`, `dhara`, `locked`, `accode`, `pstatus`, `coid_agncy`, `cityname`, `ac_tr_type`, `dos_ac_code`, `levels`, `sms`, `acd_num`, `courier`, `doc_by`, `int_perc`, `amt`, `comm`, `com_mode`, `setlmnt_perc`, `setlmnt_dt`, `district`, `incstax`, `stktype`, `stk_cal_mod`, `acalias`, `pdisc`, `dlmit`, `persn_ag`, `ag_comm_on`, `grper`, `smsdays`, `aadhaar`, `resi_add`, `bus_mode`, `nat_trade`, `ifccode`, `ifccode2`, `bank`, `bank2`, `acno`, `acno2`, `acterms`, `remark`, `reference`, `item`, `gst_compo`, `rd_amt`, `sp_disc`, `owner_name`, `ecomerce`, `foldrate`, `inv_layout`, `msme_no`, `msme_dt`, `box_less`, `tcs_rate`, `wappmob`, `destination`, `obal_acid`, `retailtype`, `msme_type`, `business_type`, `cust_type`, `exp_comm_rate`)
  VALUES (ptrnasid, pacgrpid, pactypegrpid, pactype, pacname, pacflatno, pacstreetrd, pacothers, pcitycode, pacstate, pacpin, pacphone, pacbrokercode, pacdramt, paccramt, paclimit, pacdays, pactds, pacsdays, pacupd, pacperson, pacemail, pacfax, pacgsttin, paccsttin, pacpan, pactan, pacexiseno, pareacode, ptrnsprtrcode, phastecode, pcompanyid, puserid, pcreatedon, pacdhara, ppercentage, pacgpname, pacgptype, pmobile, ppackrate, pdhara, plocked, paccode, ppstatus, pcoid_agncy, pcityname, pac_tr_type, pdos_ac_code, plevels, psms, pacd_num, pcourier, pdoc_by, pint_perc, pamt, pcomm, pcom_mode, psetlmnt_perc, psetlmnt_dt, pdistrict, pincstax, pstktype, pstk_cal_mod, pacalias, ppdisc, pdlmit, ppersn_ag, pag_comm_on, pgrper, psmsdays, paadhaar, presi_add, pbus_mode, pnat_trade, pifccode, pifccode2, pbank, pbank2, pacno, pacno2, pacterms, premark, preference, pitem, pgst_compo, prd_amt, psp_disc, powner_name, pecomerce, pfoldrate, pinv_layout, pmsme_no, pmsme_dt, pbox_less, ptcs_rate, pwappmob, pdestination, pobal_acid, pretailtype, pmsme_type, pbusiness_type, pcust_type, pexp_comm_rate);
END$$

DROP PROCEDURE IF EXISTS `Update_AccountMaster_Group`$$
CREATE PROCEDURE `Update_AccountMaster_Group`(IN pTrnasID INT,
  IN pAcGrpID INT)
BEGIN
  UPDATE `accountmaster` SET `acgrpid` = pAcGrpID
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_acmaster_ag_co`$$
CREATE PROCEDURE `Update_acmaster_ag_co`(IN pTrnasID INT,
  IN pcoid_agncy VARCHAR(150),
  IN pitem VARCHAR(150),
  IN premark VARCHAR(150))
BEGIN
  UPDATE `accountmaster` SET `coid_agncy` = pcoid_agncy,
      `item` = pitem,
      `remark` = premark
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_addless_master`$$
CREATE PROCEDURE `Update_addless_master`(IN pTrnasID INT,
  IN pALDescptn VARCHAR(150),
  IN pRateAmount DECIMAL(15,3),
  IN pALOutput VARCHAR(150),
  IN pALBehavior VARCHAR(150),
  IN pAcTrnasID INT,
  IN pALRemark VARCHAR(150),
  IN pALAcPosting VARCHAR(150),
  IN pALCalWithBillAmt VARCHAR(20),
  IN pALFormula VARCHAR(150),
  IN pALSourceVal VARCHAR(150),
  IN prndmode VARCHAR(150),
  IN prmddesml DECIMAL(15,3))
BEGIN
  UPDATE `addless_master` SET `aldescptn` = pALDescptn,
      `rateamount` = pRateAmount,
      `aloutput` = pALOutput,
      `albehavior` = pALBehavior,
      `actrnasid` = pAcTrnasID,
      `alremark` = pALRemark,
      `alacposting` = pALAcPosting,
      `alcalwithbillamt` = pALCalWithBillAmt,
      `alformula` = pALFormula,
      `alsourceval` = pALSourceVal,
      `rndmode` = prndmode,
      `rmddesml` = prmddesml
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_AddLess_ShowOrder`$$
CREATE PROCEDURE `Update_AddLess_ShowOrder`(IN pTrnasID INT,
  IN pShowOrder VARCHAR(255))
BEGIN
  UPDATE `addless_master` SET `showorder` = pShowOrder
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_Bill_Master`$$
CREATE PROCEDURE `Update_Bill_Master`(IN pTrnasID INT,
  IN pVoucherNo VARCHAR(150),
  IN pAcTrnasID INT,
  IN pBill VARCHAR(150),
  IN pChalln VARCHAR(150),
  IN pBillDate DATE,
  IN pBrokerCode INT,
  IN pTranportrCode VARCHAR(150),
  IN pHasteCode VARCHAR(20),
  IN pLRNumber VARCHAR(150),
  IN pLRDate DATE,
  IN pCaseNo VARCHAR(150),
  IN pNoOfCases VARCHAR(150),
  IN pWeight VARCHAR(150),
  IN pFreight VARCHAR(150),
  IN pDhara VARCHAR(255),
  IN pPayDays DECIMAL(15,3),
  IN pRemarks VARCHAR(150),
  IN pNetAmount DECIMAL(15,3),
  IN pActualNetAmount DECIMAL(15,3),
  IN pOrderNo VARCHAR(150),
  IN pOrderDate DATE,
  IN pUpdatedUser INT,
  IN pUpdatedOn DATETIME,
  IN pmnuAcTransID INT,
  IN pGCODE VARCHAR(20),
  IN pEPTID INT,
  IN pGAmt DECIMAL(15,3),
  IN pDelivery DECIMAL(15,3),
  IN pDestination VARCHAR(150),
  IN pduedate DATE,
  IN pbillno DECIMAL(15,3),
  IN pchecker VARCHAR(150),
  IN pchdt DATE,
  IN pcheckdt DATE,
  IN pgodown VARCHAR(150),
  IN plotno VARCHAR(150),
  IN pterms VARCHAR(150),
  IN ptot_pcs DECIMAL(15,3),
  IN ptot_qty DECIMAL(15,3),
  IN pEXCNG_AMT DECIMAL(15,3),
  IN pEXCNG_RATE DECIMAL(15,3),
  IN pTAX_TYPE VARCHAR(150),
  IN pINV_TYPE VARCHAR(150),
  IN pact_recamt DECIMAL(15,3))
BEGIN
  UPDATE `billmaster` SET `voucherno` = pVoucherNo,
      `actrnasid` = pAcTrnasID,
      `bill` = pBill,
      `challn` = pChalln,
      `billdate` = pBillDate,
      `brokercode` = pBrokerCode,
      `tranportrcode` = pTranportrCode,
      `hastecode` = pHasteCode,
      `lrnumber` = pLRNumber,
      `lrdate` = pLRDate,
      `caseno` = pCaseNo,
      `noofcases` = pNoOfCases,
      `weight` = pWeight,
      `freight` = pFreight,
      `dhara` = pDhara,
      `paydays` = pPayDays,
      `remarks` = pRemarks,
      `netamount` = pNetAmount,
      `actualnetamount` = pActualNetAmount,
      `orderno` = pOrderNo,
      `orderdate` = pOrderDate,
      `updateduser` = pUpdatedUser,
      `updatedon` = pUpdatedOn,
      `mnuactransid` = pmnuAcTransID,
      `gcode` = pGCODE,
      `eptid` = pEPTID,
      `gamt` = pGAmt,
      `delivery` = pDelivery,
      `destination` = pDestination,
      `duedate` = pduedate,
      `billno` = pbillno,
      `checker` = pchecker,
      `chdt` = pchdt,
      `checkdt` = pcheckdt,
      `godown` = pgodown,
      `lotno` = plotno,
      `terms` = pterms,
      `tot_pcs` = ptot_pcs,
      `tot_qty` = ptot_qty,
      `excng_amt` = pEXCNG_AMT,
      `excng_rate` = pEXCNG_RATE,
      `tax_type` = pTAX_TYPE,
      `inv_type` = pINV_TYPE,
      `act_recamt` = pact_recamt
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_Bill_Master_upd_Ledger_Tallied`$$
CREATE PROCEDURE `Update_Bill_Master_upd_Ledger_Tallied`(IN pVoucherNo VARCHAR(150),
  IN pMenuType INT,
  IN pCoID INT,
  IN pUpd VARCHAR(150))
BEGIN
  UPDATE `billmaster` SET `upd` = pUpd
  WHERE `voucherno` = pVoucherNo AND `menutype` = pMenuType AND `coid` = pCoID;
END$$

DROP PROCEDURE IF EXISTS `Update_bill_pending`$$
CREATE PROCEDURE `Update_bill_pending`(IN pRecPayAmount DECIMAL(15,3),
  IN pTOT_AL DECIMAL(15,3),
  IN pUpd VARCHAR(150),
  IN pTrnasID INT,
  IN pRG_AMT DECIMAL(15,3))
BEGIN
  UPDATE `billmaster` SET `recpayamount` = pRecPayAmount,
      `tot_al` = pTOT_AL,
      `upd` = pUpd,
      `rg_amt` = pRG_AMT
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_btrans_taka_transid`$$
CREATE PROCEDURE `Update_btrans_taka_transid`(IN pTrnasID VARCHAR(150),
  IN ptakatransid INT)
BEGIN
  UPDATE `btrans` SET `takatransid` = ptakatransid
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_ChequeMaster`$$
CREATE PROCEDURE `Update_ChequeMaster`(IN pBankAcID INT,
  IN pAccountNo VARCHAR(150),
  IN pChq_Serial_Starts DECIMAL(15,3),
  IN pChq_Serial_Ends DECIMAL(15,3),
  IN pCurrent_Chq_No DECIMAL(15,3),
  IN pTrnasID INT)
BEGIN
  UPDATE `chequemaster` SET `bankacid` = pBankAcID,
      `accountno` = pAccountNo,
      `chq_serial_starts` = pChq_Serial_Starts,
      `chq_serial_ends` = pChq_Serial_Ends,
      `current_chq_no` = pCurrent_Chq_No
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_ClearingDate_in_GARRETRA`$$
CREATE PROCEDURE `Update_ClearingDate_in_GARRETRA`(IN pTrnasID INT,
  IN pClearingDate DATE)
BEGIN
  UPDATE `garretra` SET `clearingdate` = pClearingDate
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_CompanyMaster_For_Group_Entry`$$
CREATE PROCEDURE `Update_CompanyMaster_For_Group_Entry`(IN pTrnasID INT,
  IN pShowAsMasterCo VARCHAR(150))
BEGIN
  UPDATE `companymaster` SET `showasmasterco` = pShowAsMasterCo
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_designmaster`$$
CREATE PROCEDURE `Update_designmaster`(IN pTRNASID INT,
  IN pCATTYPE VARCHAR(150),
  IN pDESIGN VARCHAR(150),
  IN pCUT VARCHAR(150),
  IN pQUALITYID VARCHAR(150),
  IN pQUALITY VARCHAR(150),
  IN pPER VARCHAR(150),
  IN pDESCRIPTION VARCHAR(150),
  IN pRATE DECIMAL(15,3),
  IN pCOSTRATE DECIMAL(15,3),
  IN pPACK VARCHAR(150),
  IN pIMAGE VARCHAR(150),
  IN pBARCTAG VARCHAR(150),
  IN pdtype VARCHAR(150),
  IN pdwork VARCHAR(150),
  IN pTPCOLR VARCHAR(150),
  IN pBTMCOLR VARCHAR(150),
  IN pDPTACOLR VARCHAR(150),
  IN pACID INT,
  IN pITMRATE DECIMAL(15,3),
  IN pMARGIN DECIMAL(15,3),
  IN pSTICH_CST DECIMAL(15,3),
  IN pMISC_COST DECIMAL(15,3),
  IN pHNDWK_COST DECIMAL(15,3),
  IN pFBRC_TYPE VARCHAR(150),
  IN pSTOCK DECIMAL(15,3))
BEGIN
  UPDATE `designmaster` SET `cattype` = pCATTYPE,
      `design` = pDESIGN,
      `cut` = pCUT,
      `qualityid` = pQUALITYID,
      `quality` = pQUALITY,
      `per` = pPER,
      `description` = pDESCRIPTION,
      `rate` = pRATE,
      `costrate` = pCOSTRATE,
      `pack` = pPACK,
      `image` = pIMAGE,
      `barctag` = pBARCTAG,
      `dtype` = pdtype,
      `dwork` = pdwork,
      `tpcolr` = pTPCOLR,
      `btmcolr` = pBTMCOLR,
      `dptacolr` = pDPTACOLR,
      `acid` = pACID,
      `itmrate` = pITMRATE,
      `margin` = pMARGIN,
      `stich_cst` = pSTICH_CST,
      `misc_cost` = pMISC_COST,
      `hndwk_cost` = pHNDWK_COST,
      `fbrc_type` = pFBRC_TYPE,
      `stock` = pSTOCK
  WHERE `trnasid` = pTRNASID;
END$$

DROP PROCEDURE IF EXISTS `Update_inputdesign_master`$$
CREATE PROCEDURE `Update_inputdesign_master`(IN pTrnasID INT,
  IN pPadName VARCHAR(150),
  IN pSourceTransMenuName VARCHAR(150),
  IN pnaturecode VARCHAR(20),
  IN prndoff_net VARCHAR(255),
  IN pdesp VARCHAR(20),
  IN pbarcode VARCHAR(20),
  IN pmergerow VARCHAR(20),
  IN ppartywise_item VARCHAR(20),
  IN pautocating VARCHAR(20),
  IN prep_party_ac VARCHAR(20),
  IN psinglepost VARCHAR(255),
  IN pshowtrans VARCHAR(20),
  IN penbleaddless VARCHAR(20),
  IN pac_post VARCHAR(20),
  IN pgst_def_perc DECIMAL(15,3),
  IN pitmgst VARCHAR(20),
  IN pprnmode VARCHAR(20),
  IN pstyle VARCHAR(50),
  IN ptranstype VARCHAR(150),
  IN ptrans_get_type VARCHAR(150),
  IN pitmlistertype VARCHAR(50),
  IN ptr_sale_sublst_mode VARCHAR(50),
  IN ptr_sale_sublst_cal_mode VARCHAR(50),
  IN pitmwisevat VARCHAR(10),
  IN prep_itm_row VARCHAR(10),
  IN pco_auto_addless VARCHAR(10),
  IN prep_items VARCHAR(10),
  IN pitem_sum VARCHAR(10),
  IN psave_stcode VARCHAR(10))
BEGIN
  UPDATE `inputdesign_master` SET `padname` = pPadName,
      `sourcetransmenuname` = pSourceTransMenuName,
      `naturecode` = pnaturecode,
      `rndoff_net` = prndoff_net,
      `desp` = pdesp,
      `barcode` = pbarcode,
      `mergerow` = pmergerow,
      `partywise_item` = ppartywise_item,
      `autocating` = pautocating,
      `rep_party_ac` = prep_party_ac,
      `singlepost` = psinglepost,
      `showtrans` = pshowtrans,
      `enbleaddless` = penbleaddless,
      `ac_post` = pac_post,
      `gst_def_perc` = pgst_def_perc,
      `itmgst` = pitmgst,
      `prnmode` = pprnmode,
      `style` = pstyle,
      `transtype` = ptranstype,
      `trans_get_type` = ptrans_get_type,
      `itmlistertype` = pitmlistertype,
      `tr_sale_sublst_mode` = ptr_sale_sublst_mode,
      `tr_sale_sublst_cal_mode` = ptr_sale_sublst_cal_mode,
      `itmwisevat` = pitmwisevat,
      `rep_itm_row` = prep_itm_row,
      `co_auto_addless` = pco_auto_addless,
      `rep_items` = prep_items,
      `item_sum` = pitem_sum,
      `save_stcode` = psave_stcode
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `UPDATE_ITEM_AL_DATA`$$
CREATE PROCEDURE `UPDATE_ITEM_AL_DATA`(IN pTRNASID INT,
  IN pADDLESS_AC_ID INT,
  IN pADDLESS_DESC VARCHAR(150),
  IN pITEMVATPER DECIMAL(15,3),
  IN pENABLE_VAT VARCHAR(150),
  IN pKIND VARCHAR(255),
  IN pCAL_BILL_AMT DECIMAL(15,3))
BEGIN
  UPDATE `itemmaster` SET `addless_ac_id` = pADDLESS_AC_ID,
      `addless_desc` = pADDLESS_DESC,
      `itemvatper` = pITEMVATPER,
      `enable_vat` = pENABLE_VAT,
      `kind` = pKIND,
      `cal_bill_amt` = pCAL_BILL_AMT
  WHERE `trnasid` = pTRNASID;
END$$

DROP PROCEDURE IF EXISTS `Update_ItemMaster`$$
CREATE PROCEDURE `Update_ItemMaster`(IN pTRNASID INT,
  IN pITEMNAME VARCHAR(150),
  IN pITEMDESC VARCHAR(150),
  IN pITEMRATE DECIMAL(15,3),
  IN pITEMSALERATE DECIMAL(15,3),
  IN pRETAIL_RATE DECIMAL(15,3),
  IN pGPNAME VARCHAR(150),
  IN pCOMPANYID INT,
  IN pCUT DECIMAL(15,3),
  IN pPER VARCHAR(150),
  IN pITCODE VARCHAR(150),
  IN pPACK INT,
  IN pBATCHNO VARCHAR(150),
  IN pHSNCODE VARCHAR(150),
  IN pSTOCK INT,
  IN pSUBGRPID INT,
  IN pENABLE_VAT VARCHAR(150),
  IN pADDLESS_ID INT,
  IN pADDLESS_AC_ID INT,
  IN pADDLESS_DESC VARCHAR(150),
  IN pKIND VARCHAR(255),
  IN pCAL_BILL_AMT DECIMAL(15,3),
  IN pPOST VARCHAR(150),
  IN pITEMVATPER DECIMAL(15,3),
  IN pRATEINCOFVAT VARCHAR(150),
  IN pVATPERCENTAGE DECIMAL(15,3),
  IN pRL_01 DECIMAL(15,3),
  IN pRL_02 DECIMAL(15,3),
  IN pRL_03 DECIMAL(15,3),
  IN pRL_04 DECIMAL(15,3),
  IN pRL_05 DECIMAL(15,3),
  IN pWIDTH DECIMAL(15,3),
  IN pLENGTHS DECIMAL(15,3),
  IN pSIZES DECIMAL(15,3),
  IN pCOLOUR VARCHAR(150),
  IN pBRAND VARCHAR(150),
  IN pMTRDTAIL VARCHAR(150),
  IN pGST_SGR DECIMAL(15,3),
  IN pGCES_ALID INT)
BEGIN
  UPDATE `itemmaster` SET `itemname` = pITEMNAME,
      `itemdesc` = pITEMDESC,
      `itemrate` = pITEMRATE,
      `itemsalerate` = pITEMSALERATE,
      `retail_rate` = pRETAIL_RATE,
      `gpname` = pGPNAME,
      `companyid` = pCOMPANYID,
      `cut` = pCUT,
      `per` = pPER,
      `itcode` = pITCODE,
      `pack` = pPACK,
      `batchno` = pBATCHNO,
      `hsncode` = pHSNCODE,
      `stock` = pSTOCK,
      `subgrpid` = pSUBGRPID,
      `enable_vat` = pENABLE_VAT,
      `addless_id` = pADDLESS_ID,
      `addless_ac_id` = pADDLESS_AC_ID,
      `addless_desc` = pADDLESS_DESC,
      `kind` = pKIND,
      `cal_bill_amt` = pCAL_BILL_AMT,
      `post` = pPOST,
      `itemvatper` = pITEMVATPER,
      `rateincofvat` = pRATEINCOFVAT,
      `vatpercentage` = pVATPERCENTAGE,
      `rl_01` = pRL_01,
      `rl_02` = pRL_02,
      `rl_03` = pRL_03,
      `rl_04` = pRL_04,
      `rl_05` = pRL_05,
      `width` = pWIDTH,
      `lengths` = pLENGTHS,
      `sizes` = pSIZES,
      `colour` = pCOLOUR,
      `brand` = pBRAND,
      `mtrdtail` = pMTRDTAIL,
      `gst_sgr` = pGST_SGR,
      `gces_alid` = pGCES_ALID
  WHERE `trnasid` = pTRNASID;
END$$

DROP PROCEDURE IF EXISTS `Update_opbaltmp`$$
CREATE PROCEDURE `Update_opbaltmp`(IN pldgrUniqid VARCHAR(150),
  IN pdrvserial VARCHAR(150),
  IN pfromdt DATE,
  IN pstartyear VARCHAR(255))
BEGIN
  UPDATE `opbaltmp` SET `drvserial` = pdrvserial,
      `fromdt` = pfromdt,
      `startyear` = pstartyear
  WHERE `ldgruniqid` = pldgrUniqid;
END$$

DROP PROCEDURE IF EXISTS `Update_out_taka_trans`$$
CREATE PROCEDURE `Update_out_taka_trans`(IN pTrnasID INT,
  IN pout_utn VARCHAR(255),
  IN pout_millid INT,
  IN pout_millcode VARCHAR(20),
  IN pout_billid INT,
  IN pout_rate DECIMAL(15,3),
  IN pout_date DATE)
BEGIN
  UPDATE `takatrans` SET `out_utn` = pout_utn,
      `out_millid` = pout_millid,
      `out_millcode` = pout_millcode,
      `out_billid` = pout_billid,
      `out_rate` = pout_rate,
      `out_date` = pout_date
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_ProductionMst`$$
CREATE PROCEDURE `Update_ProductionMst`(IN pTRNASID VARCHAR(150),
  IN pEntryDate DATE,
  IN pItemId INT,
  IN pColour VARCHAR(150),
  IN pUnits DECIMAL(15,3),
  IN pBoxNo VARCHAR(150),
  IN pGrossWt DECIMAL(15,3),
  IN pLotNo VARCHAR(150),
  IN pTareWt DECIMAL(15,3),
  IN pTwist VARCHAR(150),
  IN pNetWt DECIMAL(15,3),
  IN pCrtWght DECIMAL(15,3),
  IN pTarePerc DECIMAL(15,3),
  IN pparty VARCHAR(150),
  IN pDenier VARCHAR(150),
  IN pcolorno VARCHAR(150),
  IN pAcTransId INT,
  IN pcolorid INT,
  IN pupd VARCHAR(150),
  IN pPROVHNO DECIMAL(15,3),
  IN pprodid INT)
BEGIN
  UPDATE `productionmst` SET `entrydate` = pEntryDate,
      `itemid` = pItemId,
      `colour` = pColour,
      `units` = pUnits,
      `boxno` = pBoxNo,
      `grosswt` = pGrossWt,
      `lotno` = pLotNo,
      `tarewt` = pTareWt,
      `twist` = pTwist,
      `netwt` = pNetWt,
      `crtwght` = pCrtWght,
      `tareperc` = pTarePerc,
      `party` = pparty,
      `denier` = pDenier,
      `colorno` = pcolorno,
      `actransid` = pAcTransId,
      `colorid` = pcolorid,
      `upd` = pupd,
      `provhno` = pPROVHNO,
      `prodid` = pprodid
  WHERE `trnasid` = pTRNASID;
END$$

DROP PROCEDURE IF EXISTS `Update_Slips_In_Bills`$$
CREATE PROCEDURE `Update_Slips_In_Bills`(IN pBillID INT,
  IN pBill VARCHAR(150),
  IN pCompanyID INT,
  IN pSlips VARCHAR(150),
  IN pTallied VARCHAR(150))
BEGIN
  UPDATE `billmaster` SET `slips` = pSlips,
      `tallied` = pTallied
  WHERE `trnasid` = pBillID AND `bill` = pBill AND `coid` = pCompanyID;
END$$

DROP PROCEDURE IF EXISTS `Update_Slips_in_GARRETRA`$$
CREATE PROCEDURE `Update_Slips_in_GARRETRA`(IN pTrnasID INT,
  IN pSlips VARCHAR(150))
BEGIN
  UPDATE `garretra` SET `slips` = pSlips
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_Slips_In_GARRETRA_Agency`$$
CREATE PROCEDURE `Update_Slips_In_GARRETRA_Agency`(IN pBillID INT,
  IN pBill VARCHAR(150),
  IN pCompanyID INT,
  IN pSlips VARCHAR(150),
  IN pTallied VARCHAR(150))
BEGIN
  UPDATE `garretra_agency` SET `slips` = pSlips,
      `tallied` = pTallied
  WHERE `billid` = pBillID AND `bill` = pBill AND `companyid` = pCompanyID;
END$$

DROP PROCEDURE IF EXISTS `Update_Status_in_GARRETRA`$$
CREATE PROCEDURE `Update_Status_in_GARRETRA`(IN pTrnasID INT,
  IN pPartyStatus VARCHAR(150))
BEGIN
  UPDATE `garretra` SET `partystatus` = pPartyStatus
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_taka_trans_Purchase`$$
CREATE PROCEDURE `Update_taka_trans_Purchase`(IN pTrnasID INT,
  IN ppur_billid INT,
  IN ppur_utn INT,
  IN ppur_rate DECIMAL(15,3),
  IN ppur_date DATE,
  IN ppur_direct VARCHAR(10),
  IN ptrn_rowno INT,
  IN pitemcode VARCHAR(20),
  IN pPcs DECIMAL(15,3),
  IN pMtrs DECIMAL(15,3),
  IN pchkmtrs DECIMAL(15,3),
  IN pmtrsdiff DECIMAL(15,3),
  IN pweight DECIMAL(15,3),
  IN pchkkg DECIMAL(15,3),
  IN pkgdiff DECIMAL(15,3),
  IN ppur_shortage DECIMAL(15,3),
  IN ppur_shortage_perc DECIMAL(15,3),
  IN pweaverid INT,
  IN pweavercode VARCHAR(20),
  IN ppur_balpcs DECIMAL(15,3),
  IN ppur_balmtrs DECIMAL(15,3))
BEGIN
  UPDATE `takatrans` SET `pur_billid` = ppur_billid,
      `pur_utn` = ppur_utn,
      `pur_rate` = ppur_rate,
      `pur_date` = ppur_date,
      `pur_direct` = ppur_direct,
      `trn_rowno` = ptrn_rowno,
      `itemcode` = pitemcode,
      `pcs` = pPcs,
      `mtrs` = pMtrs,
      `chkmtrs` = pchkmtrs,
      `mtrsdiff` = pmtrsdiff,
      `weight` = pweight,
      `chkkg` = pchkkg,
      `kgdiff` = pkgdiff,
      `pur_shortage` = ppur_shortage,
      `pur_shortage_perc` = ppur_shortage_perc,
      `weaverid` = pweaverid,
      `weavercode` = pweavercode,
      `pur_balpcs` = ppur_balpcs,
      `pur_balmtrs` = ppur_balmtrs
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_Tallied_in_GARRETRA`$$
CREATE PROCEDURE `Update_Tallied_in_GARRETRA`(IN pTrnasID INT,
  IN pTallied VARCHAR(150))
BEGIN
  UPDATE `garretra` SET `tallied` = pTallied
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_Tallied_in_GARRETRA_AG`$$
CREATE PROCEDURE `Update_Tallied_in_GARRETRA_AG`(IN pTrnasID INT,
  IN pTallied VARCHAR(150))
BEGIN
  UPDATE `garretra_agency` SET `tallied` = pTallied
  WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Insert_BillTransaction`$$
-- one parameter per column of btrans: the callers add "p" & every column name (grid columns,
-- then the rest of the table's columns read from information_schema)
CREATE PROCEDURE `Insert_BillTransaction`(IN pACC_VALUE DECIMAL(15,3),
  IN pACC_VALUE_HSN DECIMAL(15,3),
  IN pACITEMRATE DECIMAL(15,3),
  IN pAMOUNT DECIMAL(15,3),
  IN pBARCODE VARCHAR(20),
  IN pBATCHNO VARCHAR(150),
  IN pBIL_HEADER VARCHAR(255),
  IN pBILLDT VARCHAR(150),
  IN pBILLID INT,
  IN pBILLTRANSID INT,
  IN pBUNDLE VARCHAR(255),
  IN pCAT VARCHAR(255),
  IN pCATID INT,
  IN pCCD VARCHAR(20),
  IN pCGST_AMT DECIMAL(15,3),
  IN pCGST_AMT_HSN DECIMAL(15,3),
  IN pCGST_RATE DECIMAL(15,3),
  IN pCGST_RATE_HSN DECIMAL(15,3),
  IN pCHA VARCHAR(255),
  IN pCOLOR VARCHAR(255),
  IN pCOLORNO VARCHAR(150),
  IN pCOMPANYID INT,
  IN pCONPCS DECIMAL(15,3),
  IN pCONQTY DECIMAL(15,3),
  IN pCPCS DECIMAL(15,3),
  IN pCQTY DECIMAL(15,3),
  IN pCUT VARCHAR(255),
  IN pDAT VARCHAR(255),
  IN pDCD VARCHAR(20),
  IN pDESC1 VARCHAR(150),
  IN pDESC2 VARCHAR(150),
  IN pDESG VARCHAR(150),
  IN pDESG_TYPE VARCHAR(150),
  IN pDESIGN_ID INT,
  IN pDESIGN_IMG VARCHAR(255),
  IN pDETACH_FLG VARCHAR(150),
  IN pDISPER DECIMAL(15,3),
  IN pDOU VARCHAR(255),
  IN pDPCS DECIMAL(15,3),
  IN pDQTY DECIMAL(15,3),
  IN pFULL VARCHAR(255),
  IN pGODOWN VARCHAR(150),
  IN pGROSSAMT DECIMAL(15,3),
  IN pGRPNAME VARCHAR(150),
  IN pGST_CESS DECIMAL(15,3),
  IN pGST_CESS_HSN DECIMAL(15,3),
  IN pGST_CESS_RATE DECIMAL(15,3),
  IN pGST_CESS_RATE_HSN DECIMAL(15,3),
  IN pGST_PERCENTAGE DECIMAL(15,3),
  IN pGST_SGR DECIMAL(15,3),
  IN pHSN_TYPE VARCHAR(20),
  IN pHSNCODE VARCHAR(150),
  IN pIGST_AMT DECIMAL(15,3),
  IN pIGST_AMT_HSN DECIMAL(15,3),
  IN pIGST_RATE DECIMAL(15,3),
  IN pIGST_RATE_HSN DECIMAL(15,3),
  IN pIN_BILL_ID INT,
  IN pIN_ITM_UID VARCHAR(150),
  IN pINW_ITM_NAME VARCHAR(150),
  IN pITCODE VARCHAR(20),
  IN pITEM VARCHAR(255),
  IN pITEM_PRINT_NAME VARCHAR(150),
  IN pITEM_SCREEN_NAME VARCHAR(150),
  IN pITEMCODE INT,
  IN pITEMSALERATE DECIMAL(15,3),
  IN pITEMVATPER DECIMAL(15,3),
  IN pITM_AMOUNT DECIMAL(15,3),
  IN pITM_BATCHNO VARCHAR(150),
  IN pITM_DESG VARCHAR(255),
  IN pITM_GROSSAMT DECIMAL(15,3),
  IN pITM_GRPNAME VARCHAR(150),
  IN pITM_HSNCODE VARCHAR(20),
  IN pITM_LOTNO VARCHAR(150),
  IN pITM_PCS DECIMAL(15,3),
  IN pITM_PER DECIMAL(15,3),
  IN pITM_QTY DECIMAL(15,3),
  IN pITM_RATE DECIMAL(15,3),
  IN pITM_RSHORT DECIMAL(15,3),
  IN pITM_SHRT_PER DECIMAL(15,3),
  IN pITM_SUB_GRP VARCHAR(255),
  IN pITM_VATAMT DECIMAL(15,3),
  IN pITM_VATPERCENTAGE DECIMAL(15,3),
  IN pITMDISC DECIMAL(15,3),
  IN pITMNETAMT DECIMAL(15,3),
  IN pJCL DECIMAL(15,3),
  IN pJFRESH DECIMAL(15,3),
  IN pJOBCHNO VARCHAR(150),
  IN pJPLAIN DECIMAL(15,3),
  IN pJRANGE VARCHAR(255),
  IN pJRF VARCHAR(255),
  IN pJRREMARK VARCHAR(150),
  IN pJSECOND DECIMAL(15,3),
  IN pJTYPE VARCHAR(20),
  IN pJWORK VARCHAR(255),
  IN pKFC_ACID INT,
  IN pKGDIFF DECIMAL(15,3),
  IN pKIND VARCHAR(255),
  IN pLOTNO VARCHAR(150),
  IN pMACHINENO VARCHAR(150),
  IN pMENU_TYPE INT,
  IN pMONTH_HEADER VARCHAR(255),
  IN pMONTHS VARCHAR(255),
  IN pMOVE_NEXT VARCHAR(255),
  IN pMOVE_PREVIOUS VARCHAR(255),
  IN pMRP DOUBLE,
  IN pNETRATE DECIMAL(15,3),
  IN pOUT_BILL_ID INT,
  IN pP VARCHAR(255),
  IN pPACK VARCHAR(255),
  IN pPARTY VARCHAR(255),
  IN pPARTY_CH VARCHAR(255),
  IN pPARTY_ID INT,
  IN pPBILL_ID INT,
  IN pPCS DECIMAL(15,3),
  IN pPDT VARCHAR(255),
  IN pPER VARCHAR(150),
  IN pPPCS DECIMAL(15,3),
  IN pPQTY DECIMAL(15,3),
  IN pPRATE DECIMAL(15,3),
  IN pPUR_BILL_ID INT,
  IN pPUR_VOUCHER VARCHAR(255),
  IN pQCD VARCHAR(20),
  IN pQGR VARCHAR(255),
  IN pQTY DECIMAL(15,3),
  IN pRATE DECIMAL(15,3),
  IN pRATEINCVAT DECIMAL(15,3),
  IN pRECUNIQ VARCHAR(255),
  IN pREMARK VARCHAR(150),
  IN pRG_AMT DECIMAL(15,3),
  IN pRG_PAID INT,
  IN pRPCS DECIMAL(15,3),
  IN pRQTY DECIMAL(15,3),
  IN pRRATE DECIMAL(15,3),
  IN pRSHORT DECIMAL(15,3),
  IN pSANO VARCHAR(150),
  IN pSBNO VARCHAR(150),
  IN pSGST_AMT DECIMAL(15,3),
  IN pSGST_AMT_HSN DECIMAL(15,3),
  IN pSGST_RATE DECIMAL(15,3),
  IN pSGST_RATE_HSN DECIMAL(15,3),
  IN pSHORT DECIMAL(15,3),
  IN pSHRT_PER DECIMAL(15,3),
  IN pSIZES VARCHAR(255),
  IN pSMAN VARCHAR(255),
  IN pSMANCODE VARCHAR(20),
  IN pSPCS DECIMAL(15,3),
  IN pSQTY DECIMAL(15,3),
  IN pSRATE DECIMAL(15,3),
  IN pSRNO INT,
  IN pSTDBARCD VARCHAR(150),
  IN pSTOCK DECIMAL(15,3),
  IN pSUIT VARCHAR(255),
  IN pTAKA VARCHAR(255),
  IN pTAKATRANSID INT,
  IN pTIN VARCHAR(255),
  IN pTRNASID VARCHAR(150),
  IN pUBAR VARCHAR(255),
  IN pUID VARCHAR(150),
  IN pVAR VARCHAR(255),
  IN pVATAMT DECIMAL(15,3),
  IN pVATPERCENTAGE DECIMAL(15,3),
  IN pVOUCHER VARCHAR(255),
  IN pWASTE DECIMAL(15,3),
  IN pWEIGHT DECIMAL(15,3),
  IN pWRATE DECIMAL(15,3),
  IN pWTSHRT DECIMAL(15,3),
  IN pBCD VARCHAR(255))
BEGIN
  INSERT INTO `btrans` (`acc_value`, `acc_value_hsn`, `acitemrate`, `amount`, `barcode`, `batchno`, `bil_header`, `billdt`, `billid`, `billtransid`, `bundle`, `cat`, `catid`, `ccd`, `cgst_amt`, `cgst_amt_hsn`, `cgst_rate`, `cgst_rate_hsn`, `cha`, `color`, `colorno`, `companyid`, `conpcs`, `conqty`, `cpcs`, `cqty`, `cut`, `dat`, `dcd`, `desc1`, `desc2`, `desg`, `desg_type`, `design_id`, `design_img`, `detach_flg`, `disper`, `dou`, `dpcs`, `dqty`, `full`, `godown`, `grossamt`, `grpname`, `gst_cess`, `gst_cess_hsn`, `gst_cess_rate`, `gst_cess_rate_hsn`, `gst_percentage`, `gst_sgr`, `hsn_type`, `hsncode`, `igst_amt`, `igst_amt_hsn`, `igst_rate`, `igst_rate_hsn`, `in_bill_id`, `in_itm_uid`, `inw_itm_name`, `itcode`, `item`, `item_print_name`, `item_screen_name`, `itemcode`, `itemsalerate`, `itemvatper`, `itm_amount`, `itm_batchno`, `itm_desg`, `itm_grossamt`, `itm_grpname`, `itm_hsncode`, `itm_lotno`, `itm_pcs`, `itm_per`, `itm_qty`, `itm_rate`, `itm_rshort`, `itm_shrt_per`, `itm_sub_grp`, `itm_vatamt`, `itm_vatpercentage`, `itmdisc`, `itmnetamt`, `jcl`, `jfresh`, `jobchno`, `jplain`, `jrange`, `jrf`, `jrremark`, `jsecond`, `jtype`, `jwork`, `kfc_acid`, `kgdiff`, `kind`, `lotno`, `machineno`, `menu_type`, `month_header`, `months`, `move_next`, `move_previous`, `mrp`, `netrate`, `out_bill_id`, `p`, `pack`, `party`, `party_ch`, `party_id`, `pbill_id`, `pcs`, `pdt`, `per`, `ppcs`, `pqty`, `prate`, `pur_bill_id`, `pur_voucher`, `qcd`, `qgr`, `qty`, `rate`, `rateincvat`, `recuniq`, `remark`, `rg_amt`, `rg_paid`, `rpcs`, `rqty`, `rrate`, `rshort`, `sano`, `sbno`, `sgst_amt`, `sgst_amt_hsn`, `sgst_rate`, `sgst_rate_hsn`, `short`, `shrt_per`, `sizes`, `sman`, `smancode`, `spcs`, `sqty`, `srate`, `srno`, `stdbarcd`, `stock`, `suit`, `taka`, `takatransid`, `tin`, `trnasid`, `ubar`, `uid`, `var`, `vatamt`, `vatpercentage`, `voucher`, `waste`, `weight`, `wrate`, `wtshrt`, `bcd`)
  VALUES (pACC_VALUE, pACC_VALUE_HSN, pACITEMRATE, pAMOUNT, pBARCODE, pBATCHNO, pBIL_HEADER, pBILLDT, pBILLID, pBILLTRANSID, pBUNDLE, pCAT, pCATID, pCCD, pCGST_AMT, pCGST_AMT_HSN, pCGST_RATE, pCGST_RATE_HSN, pCHA, pCOLOR, pCOLORNO, pCOMPANYID, pCONPCS, pCONQTY, pCPCS, pCQTY, pCUT, pDAT, pDCD, pDESC1, pDESC2, pDESG, pDESG_TYPE, pDESIGN_ID, pDESIGN_IMG, pDETACH_FLG, pDISPER, pDOU, pDPCS, pDQTY, pFULL, pGODOWN, pGROSSAMT, pGRPNAME, pGST_CESS, pGST_CESS_HSN, pGST_CESS_RATE, pGST_CESS_RATE_HSN, pGST_PERCENTAGE, pGST_SGR, pHSN_TYPE, pHSNCODE, pIGST_AMT, pIGST_AMT_HSN, pIGST_RATE, pIGST_RATE_HSN, pIN_BILL_ID, pIN_ITM_UID, pINW_ITM_NAME, pITCODE, pITEM, pITEM_PRINT_NAME, pITEM_SCREEN_NAME, pITEMCODE, pITEMSALERATE, pITEMVATPER, pITM_AMOUNT, pITM_BATCHNO, pITM_DESG, pITM_GROSSAMT, pITM_GRPNAME, pITM_HSNCODE, pITM_LOTNO, pITM_PCS, pITM_PER, pITM_QTY, pITM_RATE, pITM_RSHORT, pITM_SHRT_PER, pITM_SUB_GRP, pITM_VATAMT, pITM_VATPERCENTAGE, pITMDISC, pITMNETAMT, pJCL, pJFRESH, pJOBCHNO, pJPLAIN, pJRANGE, pJRF, pJRREMARK, pJSECOND, pJTYPE, pJWORK, pKFC_ACID, pKGDIFF, pKIND, pLOTNO, pMACHINENO, pMENU_TYPE, pMONTH_HEADER, pMONTHS, pMOVE_NEXT, pMOVE_PREVIOUS, pMRP, pNETRATE, pOUT_BILL_ID, pP, pPACK, pPARTY, pPARTY_CH, pPARTY_ID, pPBILL_ID, pPCS, pPDT, pPER, pPPCS, pPQTY, pPRATE, pPUR_BILL_ID, pPUR_VOUCHER, pQCD, pQGR, pQTY, pRATE, pRATEINCVAT, pRECUNIQ, pREMARK, pRG_AMT, pRG_PAID, pRPCS, pRQTY, pRRATE, pRSHORT, pSANO, pSBNO, pSGST_AMT, pSGST_AMT_HSN, pSGST_RATE, pSGST_RATE_HSN, pSHORT, pSHRT_PER, pSIZES, pSMAN, pSMANCODE, pSPCS, pSQTY, pSRATE, pSRNO, pSTDBARCD, pSTOCK, pSUIT, pTAKA, pTAKATRANSID, pTIN, pTRNASID, pUBAR, pUID, pVAR, pVATAMT, pVATPERCENTAGE, pVOUCHER, pWASTE, pWEIGHT, pWRATE, pWTSHRT, pBCD);
END$$

DROP PROCEDURE IF EXISTS `Insert_ctrans`$$
-- one parameter per column of ctrans: the callers add "p" & every column name (grid columns,
-- then the rest of the table's columns read from information_schema)
CREATE PROCEDURE `Insert_ctrans`(IN pACITEMRATE DECIMAL(15,3),
  IN pAMOUNT DECIMAL(15,3),
  IN pBAL DECIMAL(15,3),
  IN pBILLDT VARCHAR(255),
  IN pBILLTRANSID VARCHAR(150),
  IN pCARTNO VARCHAR(150),
  IN pCARTON_NO VARCHAR(150),
  IN pCAT VARCHAR(255),
  IN pCATID INT,
  IN pCHA VARCHAR(255),
  IN pCOMPANYID INT,
  IN pCQTY DECIMAL(15,3),
  IN pCUT VARCHAR(255),
  IN pDAT VARCHAR(255),
  IN pDESC1 VARCHAR(150),
  IN pDESC2 VARCHAR(150),
  IN pDESG VARCHAR(255),
  IN pDESG_TYPE VARCHAR(150),
  IN pDISPER DECIMAL(15,3),
  IN pDOU VARCHAR(255),
  IN pDSUBLST VARCHAR(255),
  IN pGODOWN VARCHAR(255),
  IN pGQTY DECIMAL(15,3),
  IN pGST_CESS DECIMAL(15,3),
  IN pHSNCODE VARCHAR(20),
  IN pIN_BILL_ID INT,
  IN pITCODE VARCHAR(20),
  IN pITEM_DSGNNO_ID INT,
  IN pITEM_PRINT_NAME VARCHAR(150),
  IN pITEM_SCREEN_NAME VARCHAR(150),
  IN pITEMCODE VARCHAR(20),
  IN pKFC_AMT DECIMAL(15,3),
  IN pKFC_RATE DECIMAL(15,3),
  IN pLOTNO VARCHAR(150),
  IN pMENU_TYPE INT,
  IN pMRP VARCHAR(255),
  IN pPARTY VARCHAR(255),
  IN pPARTY_CH VARCHAR(255),
  IN pPARTY_DISC DECIMAL(15,3),
  IN pPARTY_ID INT,
  IN pPCS DECIMAL(15,3),
  IN pPER DECIMAL(15,3),
  IN pPPCS DECIMAL(15,3),
  IN pPQTY DECIMAL(15,3),
  IN pPRATE DECIMAL(15,3),
  IN pPUR_BILL_ID INT,
  IN pQTY DECIMAL(15,3),
  IN pRATE DECIMAL(15,3),
  IN pRRATE DECIMAL(15,3),
  IN pSCS VARCHAR(255),
  IN pSHORT DECIMAL(15,3),
  IN pSIZE_M VARCHAR(255),
  IN pSIZEDESC VARCHAR(150),
  IN pSMAN VARCHAR(255),
  IN pSMANCODE VARCHAR(20),
  IN pSPCS DECIMAL(15,3),
  IN pSQTY DECIMAL(15,3),
  IN pSRATE DECIMAL(15,3),
  IN pSRNO INT,
  IN pSTOCK DECIMAL(15,3),
  IN pTAKA VARCHAR(255),
  IN pTIN VARCHAR(255),
  IN pTRNASID VARCHAR(150),
  IN pUID VARCHAR(150),
  IN pVAR VARCHAR(255),
  IN pVATPERCENTAGE DECIMAL(15,3),
  IN pWEIGHT DECIMAL(15,3),
  IN pWRATE DECIMAL(15,3))
BEGIN
  INSERT INTO `ctrans` (`acitemrate`, `amount`, `bal`, `billdt`, `billtransid`, `cartno`, `carton_no`, `cat`, `catid`, `cha`, `companyid`, `cqty`, `cut`, `dat`, `desc1`, `desc2`, `desg`, `desg_type`, `disper`, `dou`, `dsublst`, `godown`, `gqty`, `gst_cess`, `hsncode`, `in_bill_id`, `itcode`, `item_dsgnno_id`, `item_print_name`, `item_screen_name`, `itemcode`, `kfc_amt`, `kfc_rate`, `lotno`, `menu_type`, `mrp`, `party`, `party_ch`, `party_disc`, `party_id`, `pcs`, `per`, `ppcs`, `pqty`, `prate`, `pur_bill_id`, `qty`, `rate`, `rrate`, `scs`, `short`, `size_m`, `sizedesc`, `sman`, `smancode`, `spcs`, `sqty`, `srate`, `srno`, `stock`, `taka`, `tin`, `trnasid`, `uid`, `var`, `vatpercentage`, `weight`, `wrate`)
  VALUES (pACITEMRATE, pAMOUNT, pBAL, pBILLDT, pBILLTRANSID, pCARTNO, pCARTON_NO, pCAT, pCATID, pCHA, pCOMPANYID, pCQTY, pCUT, pDAT, pDESC1, pDESC2, pDESG, pDESG_TYPE, pDISPER, pDOU, pDSUBLST, pGODOWN, pGQTY, pGST_CESS, pHSNCODE, pIN_BILL_ID, pITCODE, pITEM_DSGNNO_ID, pITEM_PRINT_NAME, pITEM_SCREEN_NAME, pITEMCODE, pKFC_AMT, pKFC_RATE, pLOTNO, pMENU_TYPE, pMRP, pPARTY, pPARTY_CH, pPARTY_DISC, pPARTY_ID, pPCS, pPER, pPPCS, pPQTY, pPRATE, pPUR_BILL_ID, pQTY, pRATE, pRRATE, pSCS, pSHORT, pSIZE_M, pSIZEDESC, pSMAN, pSMANCODE, pSPCS, pSQTY, pSRATE, pSRNO, pSTOCK, pTAKA, pTIN, pTRNASID, pUID, pVAR, pVATPERCENTAGE, pWEIGHT, pWRATE);
END$$

DROP PROCEDURE IF EXISTS `Delete_Templates`$$
CREATE PROCEDURE `Delete_Templates`(IN pTrnasID INT)
BEGIN
  DELETE FROM `repdesgnr_child` WHERE `mastertrnasid` = pTrnasID;
  DELETE FROM `repdesgnr_master` WHERE `trnasid` = pTrnasID;
END$$

DROP PROCEDURE IF EXISTS `Update_inputdesign_child_ColWidths`$$
-- pScreenW 800 keeps the width for 800-pixel screens, any other value for the rest
CREATE PROCEDURE `Update_inputdesign_child_ColWidths`(IN pScreenW INT, IN pTrnasID INT, IN pMasterTransID INT, IN pColWidth INT)
BEGIN
  IF pScreenW = 800 THEN
    UPDATE `inputdesign_child` SET `colwidth_800` = pColWidth WHERE `trnasid` = pTrnasID AND `mastertransid` = pMasterTransID;
  ELSE
    UPDATE `inputdesign_child` SET `colwidth_other` = pColWidth WHERE `trnasid` = pTrnasID AND `mastertransid` = pMasterTransID;
  END IF;
END$$

DROP PROCEDURE IF EXISTS `Get_Garretra_Removed_TransactionID`$$
-- removes the ledger line that matches the voucher and hands back its TrnasID (0: none found)
CREATE PROCEDURE `Get_Garretra_Removed_TransactionID`(IN pVoucherNo VARCHAR(150), IN pBillID INT, IN pAcTrnasID INT,
  IN pRefAcTrnasID INT, IN pCompanyID INT, IN pMenuType INT, IN pAcDate DATE, IN pSlips VARCHAR(150), OUT oTransID INT)
BEGIN
  SET oTransID = 0;
  SELECT `trnasid` INTO oTransID FROM `garretra`
   WHERE `voucherno` = pVoucherNo AND `billid` = pBillID AND `actrnasid` = pAcTrnasID AND `refactrnasid` = pRefAcTrnasID
     AND `companyid` = pCompanyID AND `menutype` = pMenuType AND `acdate` = pAcDate AND `slips` = pSlips
   LIMIT 1;
  DELETE FROM `garretra` WHERE `trnasid` = oTransID;
END$$

DROP PROCEDURE IF EXISTS `GetOpeningBalance`$$
-- the account's opening (accountmaster.opening) plus its ledger lines dated before pFromDate
CREATE PROCEDURE `GetOpeningBalance`(IN pFromDate DATE, IN pAcTrnasID INT, IN pStartYr INT, IN pCompanyID INT,
  OUT oOpening DECIMAL(15,3), OUT oCompanyName VARCHAR(150), OUT oCompanyShrt VARCHAR(150), OUT oTallied VARCHAR(150),
  OUT oStatus VARCHAR(150), OUT oTransID INT)
BEGIN
  SELECT IFNULL(SUM(`dramount` - `cramount`), 0) INTO oOpening FROM `garretra`
   WHERE `actrnasid` = pAcTrnasID AND `companyid` = pCompanyID AND `acdate` < pFromDate;
  SELECT oOpening + IFNULL(MAX(CAST(`opening` AS DECIMAL(15,3))), 0), IFNULL(MAX(`pstatus`), ''), IFNULL(MAX(`trnasid`), 0)
    INTO oOpening, oStatus, oTransID FROM `accountmaster` WHERE `trnasid` = pAcTrnasID;
  SELECT IFNULL(MAX(`coname`), ''), IFNULL(MAX(`coshtname`), '') INTO oCompanyName, oCompanyShrt
    FROM `companymaster` WHERE `trnasid` = pCompanyID;
  SET oTallied = '0';
END$$

DROP PROCEDURE IF EXISTS `Get_Item_OpeningBalance`$$
-- the item's opening stock (itemopeningmst) of the company up to pFromDate
CREATE PROCEDURE `Get_Item_OpeningBalance`(IN pFromDate DATE, IN pItemID INT, IN pStartYr INT, IN pCompanyID INT,
  OUT oOpening DECIMAL(15,3), OUT oCompanyName VARCHAR(150), OUT oCompanyShrt VARCHAR(150), OUT oTransID INT)
BEGIN
  SELECT IFNULL(SUM(`opmeters`), 0), IFNULL(MAX(`trnasid`), 0) INTO oOpening, oTransID FROM `itemopeningmst`
   WHERE `itemid` = pItemID AND `companyid` = pCompanyID AND (`acdate` IS NULL OR `acdate` <= pFromDate);
  SELECT IFNULL(MAX(`coname`), ''), IFNULL(MAX(`coshtname`), '') INTO oCompanyName, oCompanyShrt
    FROM `companymaster` WHERE `trnasid` = pCompanyID;
END$$

DELIMITER ;

-- Report procedures of the report parts 093 (account check list) and 096 (item ledger, item
-- register), for the year schema. Each one is a plain SELECT over the tables its caller names;
-- the caller's WHERE, GROUP BY, HAVING and ORDER BY text is put in place as the caller builds it,
-- and the columns it returns are those the report forms and the report interface (095, Settings
-- LoadEntries: AC_ID/ACCOUNT, PARTYADD, PARTYGRP, BR_ID/BROKER, BROKERADD, USER_ID/USERNAME,
-- ITEM_ID/ITEM, ITEMGROUP, TRNDATE, POSTDATE, BILLDT, MONTHS ("2026 04 April": year and month to
-- sort by, the month's name heads its group), COSHRT, and TRNAS_ID, the transaction
-- whose consecutive rows show its fixed columns once: the posting, or the bill) read back. Names with
-- an underscore start hidden in the report; amounts and quantities are DOUBLE so the report sums them.

DELIMITER $$

-- Account check list (093 chcklistform): one row per garretra posting. The caller's WHERE names
-- garretra, acgroupmaster and <prefix>defaultsas.usermster.
DROP PROCEDURE IF EXISTS `REPO_201_AC_CHEKLST`$$
CREATE PROCEDURE `REPO_201_AC_CHEKLST`(IN ST_WHERE TEXT,
  IN ST_GROUPBY TEXT,
  IN ST_HAVING TEXT,
  IN ST_ORDERBY TEXT,
  IN ST_DBPREFIX VARCHAR(64))
BEGIN
  SET @REPO_SQL = CONCAT(
    'SELECT garretra.TrnasID AS TR_ID, garretra.TrnasID AS TRNAS_ID, garretra.AcDate AS TRNDATE, garretra.PostingDate AS POSTDATE, ',
    'DATE_FORMAT(garretra.AcDate, ''%Y %m %M'') AS MONTHS, garretra.VoucherNo AS VOUCHER, garretra.Bill AS BILL, ',
    'garretra.MenuType AS MENU_TYPE, IFNULL(menumaster.MenuDesc, SPACE(1)) AS BOOK, ',
    'garretra.AcTrnasID AS AC_ID, IFNULL(accountmaster.AcName, SPACE(1)) AS ACCOUNT, ',
    'TRIM(CONCAT_WS(SPACE(1), accountmaster.AcName, accountmaster.AcFlatNo, accountmaster.AcStreetRd, accountmaster.CityName)) AS PARTYADD, ',
    'IFNULL(PARTY_GRP.AcName, SPACE(1)) AS PARTYGRP, IFNULL(acgroupmaster.AcGpName, SPACE(1)) AS ACGROUP, ',
    'garretra.bcd AS BR_ID, IFNULL(BROKER.AcName, SPACE(1)) AS BROKER, ',
    'TRIM(CONCAT_WS(SPACE(1), BROKER.AcName, BROKER.AcFlatNo, BROKER.AcStreetRd, BROKER.CityName)) AS BROKERADD, ',
    'IFNULL(REF_AC.AcName, SPACE(1)) AS REFACCOUNT, garretra.ChequeNo AS CHEQUE, garretra.Remarks AS REMARKS, ',
    'CAST(garretra.DrAmount AS DOUBLE) AS DEBIT, CAST(garretra.CrAmount AS DOUBLE) AS CREDIT, ',
    'garretra.RecType AS REC_TYPE, garretra.CompanyID AS CO_ID, IFNULL(companymaster.CoShtName, SPACE(1)) AS COSHRT, ',
    'garretra.UserID AS USER_ID, IFNULL(', ST_DBPREFIX, 'defaultsas.usermster.uname, SPACE(1)) AS USERNAME ',
    'FROM garretra ',
    'LEFT JOIN accountmaster ON (garretra.AcTrnasID = accountmaster.TrnasID) ',
    'LEFT JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) ',
    'LEFT JOIN accountmaster PARTY_GRP ON (accountmaster.AcGrpID = PARTY_GRP.TrnasID) ',
    'LEFT JOIN accountmaster BROKER ON (garretra.bcd = BROKER.TrnasID) ',
    'LEFT JOIN accountmaster REF_AC ON (garretra.RefAcTrnasID = REF_AC.TrnasID) ',
    'LEFT JOIN menumaster ON (garretra.MenuType = menumaster.MenuType) ',
    'LEFT JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) ',
    'LEFT JOIN ', ST_DBPREFIX, 'defaultsas.usermster ON (garretra.UserID = ', ST_DBPREFIX, 'defaultsas.usermster.uid) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_GROUPBY, ''), ' ', IFNULL(ST_HAVING, ''), ' ', IFNULL(ST_ORDERBY, ''));
  PREPARE REPO_STMT FROM @REPO_SQL;
  EXECUTE REPO_STMT;
  DEALLOCATE PREPARE REPO_STMT;
END$$

-- Item ledger (096 itemledgrform): the stock movement of each item per bill, in TR_TBLE. The
-- stock before FROMDT (itemopeningmst and the bills before it) comes as one OPENING row per item
-- and company dated FROMDT, MENU_TYPE -100. COMPANY is a company id or a comma list ('' or '0'
-- for all). MenuType 3200 moves no stock, as in the item trial balance. The caller's WHERE names
-- TR_TBLE.TR_DATE, ACID, ITEM_ID, GRPNAME, CO_ID, MENU_TYPE; its GROUP BY, BILLID and MENU_TYPE.
DROP PROCEDURE IF EXISTS `REPO_101_ITEMLEDGER`$$
CREATE PROCEDURE `REPO_101_ITEMLEDGER`(IN COMPANY VARCHAR(255),
  IN FROMDT DATE,
  IN TODT DATE,
  IN ST_WHERE TEXT,
  IN ST_GROUPBY TEXT,
  IN ST_ORDERBY TEXT)
BEGIN
  DECLARE ALL_CO VARCHAR(1);
  SET ALL_CO = IF(TRIM(IFNULL(COMPANY, '')) IN ('', '0'), '1', '0');
  SET @REPO_SQL = CONCAT(
    'SELECT TR_TBLE.TR_DATE AS TRNDATE, TR_TBLE.TR_DATE AS BILLDT, DATE_FORMAT(TR_TBLE.TR_DATE, ''%Y %m %M'') AS MONTHS, ',
    'TR_TBLE.VOUCHER AS VOUCHER, TR_TBLE.BILL AS BILL, TR_TBLE.BILLID AS BILL_ID, TR_TBLE.BILLID AS TRNAS_ID, TR_TBLE.MENU_TYPE AS MENU_TYPE, ',
    'IF(TR_TBLE.MENU_TYPE = -100, ''OPENING'', IFNULL(menumaster.MenuDesc, SPACE(1))) AS BOOK, ',
    'TR_TBLE.CO_ID AS CO_ID, IFNULL(companymaster.CoShtName, SPACE(1)) AS COSHRT, ',
    'TR_TBLE.ACID AS AC_ID, IFNULL(PARTY.AcName, SPACE(1)) AS ACCOUNT, ',
    'TRIM(CONCAT_WS(SPACE(1), PARTY.AcName, PARTY.AcFlatNo, PARTY.AcStreetRd, PARTY.CityName)) AS PARTYADD, ',
    'IFNULL(PARTY_GRP.AcName, SPACE(1)) AS PARTYGRP, TR_TBLE.BRID AS BR_ID, IFNULL(BROKER.AcName, SPACE(1)) AS BROKER, ',
    'TRIM(CONCAT_WS(SPACE(1), BROKER.AcName, BROKER.AcFlatNo, BROKER.AcStreetRd, BROKER.CityName)) AS BROKERADD, ',
    'TR_TBLE.ITEM_ID AS ITEM_ID, TR_TBLE.ITEMNAME AS ITEM, TR_TBLE.ITEMNAME AS ITEMNAME, TR_TBLE.GRPNAME AS ITEMGROUP, ',
    'CAST(SUM(TR_TBLE.INW_QTY) AS DOUBLE) AS INWARD, CAST(SUM(TR_TBLE.OUT_QTY) AS DOUBLE) AS OUTWARD, ',
    'CAST(SUM(TR_TBLE.AMOUNT) AS DOUBLE) AS AMOUNT ',
    'FROM (',
      'SELECT CAST(? AS DATE) AS TR_DATE, ''OPENING'' AS VOUCHER, ''OPENING'' AS BILL, 0 AS BILLID, -100 AS MENU_TYPE, ',
      'itemopeningmst.CompanyId AS CO_ID, 0 AS ACID, 0 AS BRID, itemopeningmst.ItemId AS ITEM_ID, ',
      'IFNULL(itemmaster.ITEMNAME, SPACE(1)) AS ITEMNAME, IFNULL(itemmaster.GPNAME, SPACE(1)) AS GRPNAME, ',
      'itemopeningmst.OpMeters AS INW_QTY, 0 AS OUT_QTY, itemopeningmst.Amount AS AMOUNT ',
      'FROM itemopeningmst LEFT JOIN itemmaster ON (itemopeningmst.ItemId = itemmaster.TrnasID) ',
      'WHERE (? = ''1'' OR FIND_IN_SET(itemopeningmst.CompanyId, ?) > 0) ',
      'UNION ALL ',
      'SELECT CAST(? AS DATE), ''OPENING'', ''OPENING'', 0, -100, billmaster.CoID, 0, 0, btrans.ItemCode, ',
      'IFNULL(itemmaster.ITEMNAME, SPACE(1)), IFNULL(itemmaster.GPNAME, SPACE(1)), ',
      'btrans.PQTY, btrans.SQTY, 0 ',
      'FROM billmaster INNER JOIN btrans ON (btrans.BillTransID = billmaster.TrnasID) ',
      'LEFT JOIN itemmaster ON (btrans.ItemCode = itemmaster.TrnasID) ',
      'WHERE (billmaster.BillDate < ?) AND (billmaster.MenuType <> 3200) ',
      'AND (? = ''1'' OR FIND_IN_SET(billmaster.CoID, ?) > 0) ',
      'UNION ALL ',
      'SELECT billmaster.BillDate, billmaster.VoucherNo, billmaster.Bill, billmaster.TrnasID, billmaster.MenuType, ',
      'billmaster.CoID, billmaster.AcTrnasID, billmaster.BrokerCode, btrans.ItemCode, ',
      'IFNULL(itemmaster.ITEMNAME, SPACE(1)), IFNULL(itemmaster.GPNAME, SPACE(1)), ',
      'btrans.PQTY, btrans.SQTY, btrans.Amount ',
      'FROM billmaster INNER JOIN btrans ON (btrans.BillTransID = billmaster.TrnasID) ',
      'LEFT JOIN itemmaster ON (btrans.ItemCode = itemmaster.TrnasID) ',
      'WHERE (billmaster.BillDate BETWEEN ? AND ?) AND (billmaster.MenuType <> 3200) ',
      'AND (? = ''1'' OR FIND_IN_SET(billmaster.CoID, ?) > 0) ',
    ') TR_TBLE ',
    'LEFT JOIN accountmaster PARTY ON (TR_TBLE.ACID = PARTY.TrnasID) ',
    'LEFT JOIN accountmaster PARTY_GRP ON (PARTY.AcGrpID = PARTY_GRP.TrnasID) ',
    'LEFT JOIN accountmaster BROKER ON (TR_TBLE.BRID = BROKER.TrnasID) ',
    'LEFT JOIN menumaster ON (TR_TBLE.MENU_TYPE = menumaster.MenuType) ',
    'LEFT JOIN companymaster ON (TR_TBLE.CO_ID = companymaster.TrnasID) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_GROUPBY, ''), ' ', IFNULL(ST_ORDERBY, ''));
  SET @REPO_FROM = FROMDT, @REPO_TO = TODT, @REPO_ALL = ALL_CO, @REPO_CO = IFNULL(COMPANY, '');
  PREPARE REPO_STMT FROM @REPO_SQL;
  EXECUTE REPO_STMT USING @REPO_FROM, @REPO_ALL, @REPO_CO, @REPO_FROM, @REPO_FROM, @REPO_ALL, @REPO_CO,
    @REPO_FROM, @REPO_TO, @REPO_ALL, @REPO_CO;
  DEALLOCATE PREPARE REPO_STMT;
END$$

-- Item register (096 itemregierfrm): one row per bill line. The caller's WHERE and ORDER BY name
-- BILL (billmaster), ITEM (itemmaster) and PARTY_GRP (the party's group account).
DROP PROCEDURE IF EXISTS `REPO_501_ITEM_REG`$$
CREATE PROCEDURE `REPO_501_ITEM_REG`(IN ST_WHERE TEXT,
  IN ST_GROUPBY TEXT,
  IN ST_ORDERBY TEXT,
  IN ST_HAVING TEXT)
BEGIN
  SET @REPO_SQL = CONCAT(
    'SELECT btrans.TrnasID AS TR_ID, BILL.TrnasID AS BILL_ID, BILL.TrnasID AS TRNAS_ID, BILL.BillDate AS BILLDT, DATE_FORMAT(BILL.BillDate, ''%Y %m %M'') AS MONTHS, ',
    'BILL.VoucherNo AS VOUCHER, BILL.Bill AS BILL, BILL.MenuType AS MENU_TYPE, IFNULL(menumaster.MenuDesc, SPACE(1)) AS BOOK, ',
    'BILL.CoID AS CO_ID, IFNULL(companymaster.CoShtName, SPACE(1)) AS COSHRT, ',
    'BILL.AcTrnasID AS AC_ID, IFNULL(PARTY.AcName, SPACE(1)) AS ACCOUNT, ',
    'TRIM(CONCAT_WS(SPACE(1), PARTY.AcName, PARTY.AcFlatNo, PARTY.AcStreetRd, PARTY.CityName)) AS PARTYADD, ',
    'IFNULL(PARTY_GRP.AcName, SPACE(1)) AS PARTYGRP, BILL.BrokerCode AS BR_ID, IFNULL(BROKER.AcName, SPACE(1)) AS BROKER, ',
    'TRIM(CONCAT_WS(SPACE(1), BROKER.AcName, BROKER.AcFlatNo, BROKER.AcStreetRd, BROKER.CityName)) AS BROKERADD, ',
    'btrans.ItemCode AS ITEM_ID, IFNULL(ITEM.ITEMNAME, SPACE(1)) AS ITEM, IFNULL(ITEM.GPNAME, SPACE(1)) AS ITEMGROUP, ',
    'CAST(btrans.Pcs AS DOUBLE) AS PCS, CAST(btrans.Qty AS DOUBLE) AS QTY, CAST(btrans.Rate AS DOUBLE) AS RATE, ',
    'CAST(btrans.Amount AS DOUBLE) AS AMOUNT ',
    'FROM billmaster BILL INNER JOIN btrans ON (btrans.BillTransID = BILL.TrnasID) ',
    'LEFT JOIN itemmaster ITEM ON (btrans.ItemCode = ITEM.TrnasID) ',
    'LEFT JOIN accountmaster PARTY ON (BILL.AcTrnasID = PARTY.TrnasID) ',
    'LEFT JOIN accountmaster PARTY_GRP ON (PARTY.AcGrpID = PARTY_GRP.TrnasID) ',
    'LEFT JOIN accountmaster BROKER ON (BILL.BrokerCode = BROKER.TrnasID) ',
    'LEFT JOIN menumaster ON (BILL.MenuType = menumaster.MenuType) ',
    'LEFT JOIN companymaster ON (BILL.CoID = companymaster.TrnasID) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_GROUPBY, ''), ' ', IFNULL(ST_HAVING, ''), ' ', IFNULL(ST_ORDERBY, ''));
  PREPARE REPO_STMT FROM @REPO_SQL;
  EXECUTE REPO_STMT;
  DEALLOCATE PREPARE REPO_STMT;
END$$

DELIMITER ;


-- Report procedures that the printing parts 088-090 call. Each returns the columns its caller
-- reads back.

DELIMITER $$

-- The month-wise stock of each item (089 xtraStkRepKLKTA): one row per item and month of the
-- period with what came in (purchases 101-199 and goods inwards 1101-1199 PU, sale returns 701-799
-- SR, every other entry bringing goods in JI: job, mill and general inwards, production) and went
-- out (sales 201-299 and sale challans 2201-2299 SA, purchase returns 601-699 PR, every other entry
-- taking goods out JO: job, mill and general outwards, consumption), in pieces (pSTKONPCS 0) or
-- quantity, with the amounts (*_AMT). The lines are btrans's and the sale challans' (ctrans, their
-- pieces and quantity going out). OP_VALUE is the item's stock before pFROMDT: its opening of the
-- year (itemopeningmst, of every company) and the lines from pCOFRMDT up to pFROMDT that pWHERE
-- keeps; the window carries it from month to month and works out CL_VALUE itself. pWHERE is the
-- caller's condition on btrans ("and ...").
DROP PROCEDURE IF EXISTS `REP_STOK_MTHWISE_KOL`$$
CREATE PROCEDURE `REP_STOK_MTHWISE_KOL`(IN pCOFRMDT VARCHAR(20),
  IN pFROMDT VARCHAR(20),
  IN pTODATE VARCHAR(20),
  IN pWHERE TEXT,
  IN pREP_PERIOD VARCHAR(255),
  IN pSTKONPCS INT)
BEGIN
  SET @stk_cofrm = pCOFRMDT, @stk_from = pFROMDT, @stk_to = pTODATE, @stk_period = pREP_PERIOD;
  SET @stk_in = IF(pSTKONPCS = 0, 'btrans.ppcs', 'btrans.pqty');
  SET @stk_out = IF(pSTKONPCS = 0, 'btrans.spcs', 'btrans.sqty');
  SET @stk_op = IF(pSTKONPCS = 0, 'oppieces', 'opmeters');
  SET @stk_lines = CONCAT('(SELECT billtransid, itemcode, companyid, ppcs, spcs, pqty, sqty, amount FROM btrans UNION ALL ',
    'SELECT c.billtransid, c.itemcode, c.companyid, 0, c.pcs, 0, c.qty, c.amount FROM ctrans c ',
    'INNER JOIN billmaster cm ON (cm.trnasid = c.billtransid) WHERE cm.menutype BETWEEN 2201 AND 2299)');
  SET @stk_pu = 'billmaster.menutype BETWEEN 101 AND 199 OR billmaster.menutype BETWEEN 1101 AND 1199';
  SET @stk_sa = 'billmaster.menutype BETWEEN 201 AND 299 OR billmaster.menutype BETWEEN 2201 AND 2299';
  SET @stk_sql = CONCAT(
    'SELECT @stk_period AS REP_PERIOD, ',
    'CAST(CONCAT(itemmaster.itemname, ''_'', LPAD(itemmaster.trnasid, 10, ''0'')) AS CHAR) AS ITEM_HEADER, itemmaster.itemname AS ITEMNAME, ',
    'UPPER(CAST(MONTHNAME(billmaster.billdate) AS CHAR)) AS MONTHS, CAST(DATE_FORMAT(billmaster.billdate, ''%Y%m'') AS CHAR) AS MONTH_HEADER, ',
    'MONTH(billmaster.billdate) AS MTH_VAL, ',
    '(IFNULL((SELECT SUM(o.', @stk_op, ') FROM itemopeningmst o WHERE o.itemid = itemmaster.trnasid), 0) + ',
    ' IFNULL((SELECT SUM(', REPLACE(@stk_in, 'btrans.', 'b2.'), ' - ', REPLACE(@stk_out, 'btrans.', 'b2.'), ') FROM ', @stk_lines, ' b2 ',
    '  INNER JOIN billmaster m2 ON (m2.trnasid = b2.billtransid) WHERE b2.itemcode = itemmaster.trnasid ',
    '  AND m2.billdate >= @stk_cofrm AND m2.billdate < @stk_from ', REPLACE(IFNULL(pWHERE, ''), 'btrans.', 'b2.'), '), 0)) AS OP_VALUE, 0 AS OP_AMT, ',
    'SUM(CASE WHEN ', @stk_pu, ' THEN ', @stk_in, ' ELSE 0 END) AS PU_VALUE, ',
    'SUM(CASE WHEN ', @stk_pu, ' THEN btrans.amount ELSE 0 END) AS PU_AMT, ',
    'SUM(CASE WHEN billmaster.menutype BETWEEN 701 AND 799 THEN ', @stk_in, ' ELSE 0 END) AS SR_VALUE, ',
    'SUM(CASE WHEN billmaster.menutype BETWEEN 701 AND 799 THEN btrans.amount ELSE 0 END) AS SR_AMT, ',
    'SUM(CASE WHEN ', @stk_pu, ' OR billmaster.menutype BETWEEN 701 AND 799 THEN 0 ELSE ', @stk_in, ' END) AS JI_VALUE, ',
    'SUM(CASE WHEN btrans.ppcs + btrans.pqty = 0 OR ', @stk_pu, ' OR billmaster.menutype BETWEEN 701 AND 799 THEN 0 ELSE btrans.amount END) AS JI_AMT, ',
    'SUM(CASE WHEN ', @stk_sa, ' THEN ', @stk_out, ' ELSE 0 END) AS SA_VALUE, ',
    'SUM(CASE WHEN ', @stk_sa, ' THEN btrans.amount ELSE 0 END) AS SA_AMT, ',
    'SUM(CASE WHEN billmaster.menutype BETWEEN 601 AND 699 THEN ', @stk_out, ' ELSE 0 END) AS PR_VALUE, ',
    'SUM(CASE WHEN billmaster.menutype BETWEEN 601 AND 699 THEN btrans.amount ELSE 0 END) AS PR_AMT, ',
    'SUM(CASE WHEN ', @stk_sa, ' OR billmaster.menutype BETWEEN 601 AND 699 THEN 0 ELSE ', @stk_out, ' END) AS JO_VALUE, ',
    'SUM(CASE WHEN btrans.spcs + btrans.sqty = 0 OR ', @stk_sa, ' OR billmaster.menutype BETWEEN 601 AND 699 THEN 0 ELSE btrans.amount END) AS JO_AMT, ',
    '0 AS CL_VALUE, 0 AS CL_AMT ',
    'FROM ', @stk_lines, ' btrans INNER JOIN billmaster ON (billmaster.trnasid = btrans.billtransid) ',
    'INNER JOIN itemmaster ON (itemmaster.trnasid = btrans.itemcode) ',
    'WHERE (billmaster.billdate BETWEEN @stk_from AND @stk_to) ', IFNULL(pWHERE, ''), ' ',
    'GROUP BY itemmaster.trnasid, DATE_FORMAT(billmaster.billdate, ''%Y%m'') ORDER BY itemmaster.itemname, DATE_FORMAT(billmaster.billdate, ''%Y%m'');');
  PREPARE stk_stmt FROM @stk_sql;
  EXECUTE stk_stmt;
  DEALLOCATE PREPARE stk_stmt;
END$$

DELIMITER ;

DELIMITER $$

-- Agency ledger (004 xtraLedger): one row per garretra_agency posting of the period pFRMDT to
-- pTODT that the caller's WHERE keeps (it names garretra_agency), with the account's header
-- (AC_HEADER, ACCOUNT, AC_ADD_JOINED), the reference account (REFAC/REFACID), the ids the form
-- opens the source document by (MNUTYPE, BILID, SLPID, VHNO, COID, USRID, LEDGR_ID), the
-- bill's received amount and the entry's age in days (RECD_AMT, DAYS: the auditor's limit in
-- pHAVING), the month (MONTHS, MONTH_HEADER for ordering) and the DD return remark of a
-- returned cheque (CELNOTE). pHAVING and pORDERBY are the caller's text; pACID, pCOID and
-- pREFAC are already in pWHERE.
DROP PROCEDURE IF EXISTS `AG_LEDGER`$$
CREATE PROCEDURE `AG_LEDGER`(IN pFRMDT VARCHAR(20),
  IN pTODT VARCHAR(20),
  IN pACID TEXT,
  IN pCOID TEXT,
  IN pHAVING TEXT,
  IN pPERRIOD VARCHAR(255),
  IN pTITLE VARCHAR(255),
  IN pWHERE TEXT,
  IN pORDERBY TEXT,
  IN pREFAC INT)
BEGIN
  SET @ag_from = pFRMDT, @ag_to = pTODT, @ag_title = pTITLE, @ag_period = pPERRIOD;
  SET @ag_sql = CONCAT(
    'SELECT * FROM (SELECT garretra_agency.TrnasID AS LEDGR_ID, garretra_agency.AcTrnasID AS AC_ID, ',
    'CAST(garretra_agency.AcTrnasID AS CHAR) AS AC_HEADER, ',
    'IFNULL(CONCAT(AC.AcName, '' ['', AC.accode, '']''), SPACE(1)) AS ACCOUNT, ',
    'TRIM(CONCAT_WS(SPACE(1), AC.AcFlatNo, AC.AcStreetRd, AC.AcOthers, AC.CityName)) AS AC_ADD_JOINED, ',
    'IFNULL(companymaster.CoShtName, SPACE(1)) AS COM, IF(garretra_agency.Tallied = ''1'', 1, 0) AS TALLY, ',
    'garretra_agency.AcDate AS TRN_DT, garretra_agency.VoucherNo AS VHNO, ',
    'IF(TRIM(garretra_agency.ChequeNo) <> '''', garretra_agency.ChequeNo, garretra_agency.Bill) AS BIL_CHQNO, ',
    'IFNULL(REF.AcName, SPACE(1)) AS REFAC, CAST(garretra_agency.DrAmount AS DOUBLE) AS DRAMT, ',
    'CAST(garretra_agency.CrAmount AS DOUBLE) AS CRAMT, garretra_agency.Slips AS SLIPNO, ',
    'DATE(IFNULL(garretra_agency.CreatedOn, garretra_agency.AcDate)) AS ENRTYDATE, garretra_agency.Remarks AS REMARK, ',
    'IFNULL((SELECT CONCAT_WS(SPACE(1), d.reason, d.remark) FROM ddretmst_ag d WHERE (d.bilid = garretra_agency.BillID) ',
    'AND (d.ddno = garretra_agency.ChequeNo) AND (garretra_agency.ChequeNo <> '''') LIMIT 1), '''') AS CELNOTE, ',
    'garretra_agency.CompanyID AS COID, garretra_agency.UserID AS USRID, garretra_agency.MenuType AS MNUTYPE, ',
    'garretra_agency.RefAcTrnasID AS REFACID, garretra_agency.BillID AS BILID, garretra_agency.SlipID AS SLPID, ',
    'DATE_FORMAT(garretra_agency.AcDate, ''%Y-%m'') AS MONTH_HEADER, UPPER(DATE_FORMAT(garretra_agency.AcDate, ''%b-%Y'')) AS MONTHS, ',
    'CAST(IFNULL(BILL.RecPayAmount, 0) AS DOUBLE) AS RECD_AMT, DATEDIFF(CURDATE(), garretra_agency.AcDate) AS DAYS, ',
    '@ag_title AS REP_TITLE, @ag_period AS REP_PERIOD ',
    'FROM garretra_agency ',
    'LEFT JOIN accountmaster AC ON (garretra_agency.AcTrnasID = AC.TrnasID) ',
    'LEFT JOIN accountmaster REF ON (garretra_agency.RefAcTrnasID = REF.TrnasID) ',
    'LEFT JOIN companymaster ON (garretra_agency.CompanyID = companymaster.TrnasID) ',
    'LEFT JOIN billmaster BILL ON (garretra_agency.BillID = BILL.TrnasID) ',
    IFNULL(pWHERE, ' where (0=0) '),
    ' AND (garretra_agency.AcDate BETWEEN @ag_from AND @ag_to)) AG_LDGR ',
    IFNULL(pHAVING, ''), ' ', IFNULL(pORDERBY, ''));
  PREPARE ag_stmt FROM @ag_sql;
  EXECUTE ag_stmt;
  DEALLOCATE PREPARE ag_stmt;
END$$

DELIMITER ;

DELIMITER $$

-- Account lookups (005 ControlBindings.SetAccountGrdLookUp, GARRETRA.Common.SetAccountLookUp): ID
-- and ACCOUNT of the accounts that the caller's filter keeps. The filter is the caller's text on
-- the aliases MAINAC (accountmaster) and garretra (the ledger, for a company's accounts): either a
-- whole "where (...)" clause or "and (...)" conditions.
DROP PROCEDURE IF EXISTS `ACCOUNTLIST`$$
CREATE PROCEDURE `ACCOUNTLIST`(IN pWHERE TEXT)
BEGIN
  SET @al_sql = CONCAT('SELECT MAINAC.TrnasID AS ID, MAINAC.AcName AS ACCOUNT FROM accountmaster MAINAC ',
    'LEFT JOIN garretra ON (garretra.AcTrnasID = MAINAC.TrnasID) ',
    IF(TRIM(IFNULL(pWHERE, '')) LIKE 'where%', pWHERE, CONCAT('WHERE (0=0) ', IFNULL(pWHERE, ''))),
    ' GROUP BY MAINAC.TrnasID, MAINAC.AcName ORDER BY MAINAC.AcName');
  PREPARE al_stmt FROM @al_sql;
  EXECUTE al_stmt;
  DEALLOCATE PREPARE al_stmt;
END$$

DELIMITER ;

-- Report procedures that the report windows call. Each one is a plain SELECT over the tables its
-- caller names, with the caller's WHERE / HAVING / ORDER BY text put in place as the caller
-- builds it (the callers pass them so), and the columns the windows and report layouts read.
-- Values (dates, titles, periods) go in as statement parameters. Amounts are DOUBLE so that the
-- reports sum them. Opening balances are the garretra rows with menutype -1 (074 XtraOpbal_Single).

DELIMITER $$

-- Trial balance (084 xtraTrialBal): one row per account of the ledger, its opening (the opening
-- entries and the postings from the company's start pCO_FRM_DT up to pFRM_DT), the debit and
-- credit of pFRM_DT to pTO_DT and the closing balance as DRBAL/CRBAL; BAL_TOTAL is the signed
-- closing balance (debit positive) that the window's HAVING "(BAL_TOTAL<>0)" drops settled
-- accounts by. pWHERE is the caller's condition without "where" on garretra, accountmaster and
-- companymaster; pHAVING ("having ...") and pORDERBY ("order by accountmaster.actype,
-- acgroupmaster.schedule, accountmaster.acname") follow as given.
DROP PROCEDURE IF EXISTS `TRIAL_BALANCE`$$
CREATE PROCEDURE `TRIAL_BALANCE`(IN pCO_FRM_DT VARCHAR(20),
  IN pFRM_DT VARCHAR(20),
  IN pTO_DT VARCHAR(20),
  IN pWHERE TEXT,
  IN pHAVING TEXT,
  IN pORDERBY TEXT,
  IN pPERIOD VARCHAR(255))
BEGIN
  SET @tb_cofrom = pCO_FRM_DT, @tb_from = pFRM_DT, @tb_to = pTO_DT, @tb_period = pPERIOD;
  SET @tb_sql = CONCAT(
    'SELECT accountmaster.TrnasID AS AC_ID, accountmaster.AcName AS ACCOUNT, accountmaster.AcCode AS ACCODE, ',
    'IFNULL(acgroupmaster.AcGpName, SPACE(1)) AS ACGROUP, IFNULL(acgroupmaster.AcGpName, SPACE(1)) AS GROUP_HEADER, ',
    'accountmaster.CityName AS CITY, ',
    'CAST(SUM(IF(garretra.MenuType = -1 OR garretra.AcDate < CAST(? AS DATE), garretra.DrAmount - garretra.CrAmount, 0)) AS DOUBLE) AS OPENING, ',
    'CAST(SUM(IF(garretra.MenuType = -1 OR garretra.AcDate < CAST(? AS DATE), 0, garretra.DrAmount)) AS DOUBLE) AS DEBIT, ',
    'CAST(SUM(IF(garretra.MenuType = -1 OR garretra.AcDate < CAST(? AS DATE), 0, garretra.CrAmount)) AS DOUBLE) AS CREDIT, ',
    'CAST(GREATEST(SUM(garretra.DrAmount - garretra.CrAmount), 0) AS DOUBLE) AS DRBAL, ',
    'CAST(GREATEST(SUM(garretra.CrAmount - garretra.DrAmount), 0) AS DOUBLE) AS CRBAL, ',
    'CAST(SUM(garretra.DrAmount - garretra.CrAmount) AS DOUBLE) AS BAL_TOTAL, ? AS REP_PERIOD ',
    'FROM garretra ',
    'INNER JOIN accountmaster ON (garretra.AcTrnasID = accountmaster.TrnasID) ',
    'LEFT JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) ',
    'INNER JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) ',
    'WHERE ', IF(TRIM(IFNULL(pWHERE, '')) = '', '(0=0)', pWHERE),
    ' AND ((garretra.MenuType = -1) OR (garretra.AcDate BETWEEN CAST(? AS DATE) AND CAST(? AS DATE))) ',
    'GROUP BY accountmaster.TrnasID ', IFNULL(pHAVING, ''), ' ', IFNULL(pORDERBY, ''));
  PREPARE tb_stmt FROM @tb_sql;
  EXECUTE tb_stmt USING @tb_from, @tb_from, @tb_from, @tb_period, @tb_cofrom, @tb_to;
  DEALLOCATE PREPARE tb_stmt;
END$$

-- TDS register (081 Printer TDS_REGISTER, 088 xtraTDSRegister) and TDS challan (079
-- xtraTDSChallan, which calls it as tds_regtr): one row per garretra posting to a TDS/TCS
-- account that pWHERE keeps ("where ..." on garretra, accountmaster = the TDS account of the
-- posting, PARTY = the deductee, its reference account). BILL_AMT is the net amount of the bill
-- the deduction was posted on (garretra.BillID with the bill's own menu type); a journal's or a
-- voucher's BillID is its own number, so such rows have none. The TDS amount is the posting's
-- amount, its rate and the amount it is on are the add/less rate and base the bill wrote
-- (alrate, alonamount), as Printer's GetTDSData reads them. DEDUCTEE is COMPANY when the 4th
-- letter of the party's PAN is pPAN4COM or pPAN4FIRM (each given in quotes, e.g. 'C' / 'F': a
-- firm counts as a company when the register is asked so), else NON-COMPANY.
DROP PROCEDURE IF EXISTS `TDS_REGTR`$$
CREATE PROCEDURE `TDS_REGTR`(IN pWHERE TEXT,
  IN pST_PERIOD VARCHAR(255),
  IN pTITLE VARCHAR(255),
  IN pPAN4COM VARCHAR(10),
  IN pPAN4FIRM VARCHAR(10),
  IN pHAVING TEXT)
BEGIN
  SET @tds_period = pST_PERIOD, @tds_title = pTITLE,
      @tds_com = TRIM(BOTH '''' FROM TRIM(IFNULL(pPAN4COM, ''))), @tds_firm = TRIM(BOTH '''' FROM TRIM(IFNULL(pPAN4FIRM, '')));
  SET @tds_sql = CONCAT(
    'SELECT garretra.TrnasID AS TR_ID, garretra.AcTrnasID AS TDSAC_ID, accountmaster.AcName AS TDSAC, ',
    'CONCAT(accountmaster.AcName, ''_'', LPAD(garretra.AcTrnasID, 10, ''0'')) AS TDSAC_GRHD, ',
    'garretra.RefAcTrnasID AS PARTY_ID, IFNULL(PARTY.AcName, SPACE(1)) AS PARTY, ',
    'CONCAT(IFNULL(PARTY.AcName, SPACE(1)), ''_'', LPAD(garretra.RefAcTrnasID, 10, ''0'')) AS PARTY_GRHD, ',
    'IFNULL(PARTY.AcPan, SPACE(1)) AS PAN, ',
    'IF(UPPER(SUBSTRING(IFNULL(PARTY.AcPan, ''''), 4, 1)) IN (?, ?), ''COMPANY'', ''NON-COMPANY'') AS DEDUCTEE, ',
    'garretra.AcDate AS TRNDT, garretra.VoucherNo AS VHNO, garretra.Bill AS BILLNO, garretra.BillID AS BID, ',
    'garretra.MenuType AS MNUTYPE, garretra.CompanyID AS COMID, IFNULL(companymaster.CoShtName, SPACE(1)) AS COSHRT, ',
    'CAST(garretra.ALRate AS DOUBLE) AS RATE, CAST(garretra.ALOnAmount AS DOUBLE) AS ONAMT, ',
    'CAST(ABS(garretra.DrAmount - garretra.CrAmount) AS DOUBLE) AS AMOUNT, CAST(IFNULL(BILL.NetAmount, 0) AS DOUBLE) AS BILL_AMT, ',
    'garretra.TdsChalNo AS TDS_CHLAN_NO, IFNULL(DATE_FORMAT(garretra.TdsChalDt, ''%d/%m/%Y''), SPACE(1)) AS TDS_CHLAN_DT, ',
    'garretra.Remarks AS REMARKS, ? AS REP_PERIOD, ? AS REP_TITLE ',
    'FROM garretra ',
    'INNER JOIN accountmaster ON (garretra.AcTrnasID = accountmaster.TrnasID) ',
    'LEFT JOIN accountmaster PARTY ON (garretra.RefAcTrnasID = PARTY.TrnasID) ',
    'LEFT JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) ',
    'LEFT JOIN billmaster BILL ON (garretra.BillID = BILL.TrnasID) AND (garretra.MenuType = BILL.MenuType) AND (garretra.BillID > 0) ',
    IFNULL(pWHERE, ''), ' ', IFNULL(pHAVING, ''),
    ' ORDER BY accountmaster.AcName, garretra.AcDate, garretra.VoucherNo, garretra.TrnasID');
  PREPARE tds_stmt FROM @tds_sql;
  EXECUTE tds_stmt USING @tds_com, @tds_firm, @tds_period, @tds_title;
  DEALLOCATE PREPARE tds_stmt;
END$$

-- Account ledger (072 acLister LoadLedger, the ledger shown beside the account list): one row
-- per garretra posting of pFRMDT to pTODT that pWHERE keeps (" where (garretra.AcTrnasID IN
-- (...)) AND (garretra.CompanyID IN(...)) "), in the columns of AG_LEDGER; the window runs the
-- balance down the rows. When pFRMDT is after the company's start START_DT, the postings from
-- START_DT up to pFRMDT (and the opening entries) come first as one OPENING row per account.
-- pACID and pCOID are already in pWHERE; pHAVING and pORDERBY follow as given.
DROP PROCEDURE IF EXISTS `AC_LEDGER`$$
CREATE PROCEDURE `AC_LEDGER`(IN pFRMDT VARCHAR(20),
  IN pTODT VARCHAR(20),
  IN pACID TEXT,
  IN pCOID TEXT,
  IN pHAVING TEXT,
  IN pPERRIOD VARCHAR(255),
  IN pTITLE VARCHAR(255),
  IN pWHERE TEXT,
  IN pORDERBY TEXT,
  IN START_DT VARCHAR(20))
BEGIN
  SET @acl_from = pFRMDT, @acl_to = pTODT, @acl_start = START_DT, @acl_title = pTITLE, @acl_period = pPERRIOD;
  SET @acl_where = IF(TRIM(IFNULL(pWHERE, '')) = '', ' where (0=0) ', pWHERE);
  SET @acl_cols = CONCAT(
    'garretra.AcTrnasID AS AC_ID, CAST(garretra.AcTrnasID AS CHAR) AS AC_HEADER, ',
    'IFNULL(CONCAT(AC.AcName, '' ['', AC.AcCode, '']''), SPACE(1)) AS ACCOUNT, ',
    'TRIM(CONCAT_WS(SPACE(1), AC.AcFlatNo, AC.AcStreetRd, AC.AcOthers, AC.CityName)) AS AC_ADD_JOINED, ',
    'IFNULL(companymaster.CoShtName, SPACE(1)) AS COM, ');
  SET @acl_from_sql = CONCAT(
    'FROM garretra ',
    'LEFT JOIN accountmaster AC ON (garretra.AcTrnasID = AC.TrnasID) ',
    'LEFT JOIN accountmaster REF ON (garretra.RefAcTrnasID = REF.TrnasID) ',
    'LEFT JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) ', @acl_where);
  SET @acl_sql = CONCAT(
    'SELECT * FROM (',
    'SELECT 0 AS LEDGR_ID, ', @acl_cols, '0 AS TALLY, CAST(? AS DATE) AS TRN_DT, SPACE(1) AS VHNO, ''OPENING'' AS BIL_CHQNO, ',
    'SPACE(1) AS REFAC, CAST(GREATEST(SUM(garretra.DrAmount - garretra.CrAmount), 0) AS DOUBLE) AS DRAMT, ',
    'CAST(GREATEST(SUM(garretra.CrAmount - garretra.DrAmount), 0) AS DOUBLE) AS CRAMT, SPACE(1) AS SLIPNO, ',
    'CAST(? AS DATE) AS ENRTYDATE, ''OPENING BALANCE'' AS REMARK, MIN(garretra.CompanyID) AS COID, 0 AS USRID, -1 AS MNUTYPE, ',
    '0 AS REFACID, -100 AS BILID, 0 AS SLPID, DATE_FORMAT(CAST(? AS DATE), ''%Y-%m'') AS MONTH_HEADER, ',
    'UPPER(DATE_FORMAT(CAST(? AS DATE), ''%b-%Y'')) AS MONTHS, ? AS REP_TITLE, ? AS REP_PERIOD ',
    @acl_from_sql, ' AND (CAST(? AS DATE) > CAST(? AS DATE)) ',
    'AND ((garretra.MenuType = -1) OR (garretra.AcDate BETWEEN CAST(? AS DATE) AND CAST(? AS DATE) - INTERVAL 1 DAY)) ',
    'GROUP BY garretra.AcTrnasID HAVING (SUM(garretra.DrAmount - garretra.CrAmount) <> 0) ',
    'UNION ALL ',
    'SELECT garretra.TrnasID, ', @acl_cols, 'IF(garretra.Tallied = ''1'', 1, 0), garretra.AcDate, garretra.VoucherNo, ',
    'IF(TRIM(garretra.ChequeNo) <> '''', garretra.ChequeNo, garretra.Bill), IFNULL(REF.AcName, SPACE(1)), ',
    'CAST(garretra.DrAmount AS DOUBLE), CAST(garretra.CrAmount AS DOUBLE), garretra.Slips, ',
    'IFNULL(garretra.PostingDate, garretra.AcDate), garretra.Remarks, garretra.CompanyID, garretra.UserID, garretra.MenuType, ',
    'garretra.RefAcTrnasID, garretra.BillID, 0, DATE_FORMAT(garretra.AcDate, ''%Y-%m''), ',
    'UPPER(DATE_FORMAT(garretra.AcDate, ''%b-%Y'')), ?, ? ',
    @acl_from_sql, ' AND (garretra.AcDate BETWEEN CAST(? AS DATE) AND CAST(? AS DATE)) ',
    'AND NOT ((garretra.MenuType = -1) AND (CAST(? AS DATE) > CAST(? AS DATE)))',
    ') AC_LDGR ', IFNULL(pHAVING, ''), ' ',
    IF(TRIM(IFNULL(pORDERBY, '')) = '', 'ORDER BY TRN_DT, VHNO', pORDERBY));
  PREPARE acl_stmt FROM @acl_sql;
  EXECUTE acl_stmt USING @acl_from, @acl_from, @acl_from, @acl_from, @acl_title, @acl_period, @acl_from, @acl_start,
    @acl_start, @acl_from, @acl_title, @acl_period, @acl_from, @acl_to, @acl_from, @acl_start;
  DEALLOCATE PREPARE acl_stmt;
END$$

-- Pending list (086 xtraPartyPendlst, the outstanding of bills): one row per bill that ST_WHERE
-- keeps ("where ..." on the aliases bill = billmaster, party, broker, partycity, area,
-- partystate, COMPANY), with what it came to (BILL_AMT = net amount, ADD_LESS = tot_al), what
-- was received on it (RECD_AMT = recpayamount, RG_PAID) and the BALANCE left; then, with the
-- unadjusted entries asked for, one row per receipt line not set against a bill (ST_UNADJ_WHERE,
-- "where ..." on recdtrn, recdtrn_trans, garretra, party = account = the receipt's party,
-- broker, partycity, area, partystate, COMPANY) with its amount as a negative BALANCE. DAYS is
-- the bill's age at ST_TODT; INT_AMT the interest at ST_INTPERC % a year on the balance for the
-- days beyond ST_SDAYS. SBIL_REF is 0 on every row (no row stands for a sub-bill). ST_HAVING
-- ("having ...") and the window's chosen columns act on these names. ST_DAY, the lower age
-- limit, is already in ST_WHERE.
DROP PROCEDURE IF EXISTS `PENDINGLIST`$$
CREATE PROCEDURE `PENDINGLIST`(IN ST_WHERE TEXT,
  IN ST_HAVING TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REPTITLE VARCHAR(255),
  IN ST_UNADJ_WHERE TEXT,
  IN ST_INTPERC DOUBLE,
  IN ST_SDAYS INT,
  IN ST_DAY INT,
  IN ST_TODT VARCHAR(20))
BEGIN
  CALL PENDLIST_ASONDT_RUN(ST_WHERE, ST_HAVING, ST_PERIOD, ST_REPTITLE, ST_UNADJ_WHERE, ST_INTPERC, ST_SDAYS, ST_TODT, 0);
END$$

-- Pending list as on a date (086 xtraPartyPendlst, filter "as on date"): as PENDINGLIST, but
-- each bill's received amount is the sum of the receipt lines set against it (recdtrn_trans,
-- TypeID < 0) dated up to ST_TODT, so its BALANCE is the one that stood on that date.
DROP PROCEDURE IF EXISTS `PENDLIST_ASONDT`$$
CREATE PROCEDURE `PENDLIST_ASONDT`(IN ST_WHERE TEXT,
  IN ST_HAVING TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REPTITLE VARCHAR(255),
  IN ST_UNADJ_WHERE TEXT,
  IN ST_INTPERC DOUBLE,
  IN ST_SDAYS INT,
  IN ST_TODT VARCHAR(20))
BEGIN
  CALL PENDLIST_ASONDT_RUN(ST_WHERE, ST_HAVING, ST_PERIOD, ST_REPTITLE, ST_UNADJ_WHERE, ST_INTPERC, ST_SDAYS, ST_TODT, 1);
END$$

-- The common body of PENDINGLIST and PENDLIST_ASONDT (pASONDT 1: received as on ST_TODT).
DROP PROCEDURE IF EXISTS `PENDLIST_ASONDT_RUN`$$
CREATE PROCEDURE `PENDLIST_ASONDT_RUN`(IN ST_WHERE TEXT,
  IN ST_HAVING TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REPTITLE VARCHAR(255),
  IN ST_UNADJ_WHERE TEXT,
  IN ST_INTPERC DOUBLE,
  IN ST_SDAYS INT,
  IN ST_TODT VARCHAR(20),
  IN pASONDT INT)
BEGIN
  SET @pl_to = ST_TODT, @pl_int = IFNULL(ST_INTPERC, 0), @pl_sdays = IFNULL(ST_SDAYS, 0),
      @pl_period = ST_PERIOD, @pl_title = ST_REPTITLE;
  SET @pl_recd = IF(pASONDT = 1,
    'IFNULL((SELECT SUM(ABS(rt.DrAmount - rt.CrAmount)) FROM recdtrn_trans rt WHERE (rt.BillID = bill.TrnasID) AND (rt.TypeID < 0) AND (rt.BillOrChqDate <= CAST(? AS DATE))), 0)',
    '(bill.RecPayAmount + 0 * LENGTH(?))');
  SET @pl_party = CONCAT(
    'IFNULL(party.AcName, SPACE(1)) AS PARTY, CONCAT(IFNULL(party.AcName, SPACE(1)), ''_'', LPAD(IFNULL(party.TrnasID, 0), 10, ''0'')) AS PARTY_HEADER, ',
    'TRIM(CONCAT_WS(SPACE(1), party.AcFlatNo, party.AcStreetRd, party.AcOthers)) AS PARTY_ADD, IFNULL(partycity.CityName, SPACE(1)) AS CITY, ',
    'IFNULL(area.AreaName, SPACE(1)) AS AREA, IFNULL(partystate.StName, SPACE(1)) AS STATE, IFNULL(party.Mobile, SPACE(1)) AS MOBILE, ',
    'IFNULL(broker.TrnasID, 0) AS BROKER_ID, IFNULL(broker.AcName, SPACE(1)) AS BROKER, ');
  SET @pl_joins = CONCAT(
    'LEFT JOIN accountmaster broker ON (broker.TrnasID = PL_BROKER) ',
    'LEFT JOIN citymaster partycity ON (partycity.TrnasID = party.CityCode) ',
    'LEFT JOIN areamaster area ON (area.TrnasID = party.AreaCode) ',
    'LEFT JOIN statemaster partystate ON (partystate.TrnasID = party.AcState) ');
  SET @pl_sql = CONCAT(
    'SELECT * FROM (',
    'SELECT bill.CoID AS CO_ID, IFNULL(COMPANY.CoShtName, SPACE(1)) AS CO_SHRT, bill.TrnasID AS BIL_ID, bill.MenuType AS MENU_TYPE, ',
    'IFNULL(menumaster.MenuDesc, SPACE(1)) AS BOOK, bill.VoucherNo AS VHNO, bill.Bill AS BNO, bill.BillDate AS BILL_DT, bill.DueDate AS DUE_DT, ',
    'DATEDIFF(CAST(? AS DATE), bill.BillDate) AS DAYS, bill.AcTrnasID AS PARTY_ID, ', @pl_party,
    'bill.SalesMan AS SALESMAN, CAST(bill.NetAmount AS DOUBLE) AS BILL_AMT, CAST(bill.Tot_AL AS DOUBLE) AS ADD_LESS, ',
    'CAST(bill.RG_Amt AS DOUBLE) AS RG_AMT, CAST(bill.RG_Paid AS DOUBLE) AS RG_PAID, CAST(', @pl_recd, ' AS DOUBLE) AS RECD_AMT, ',
    'bill.Recd_Dt AS RECD_DT, IFNULL(bill.Recd_Chq, SPACE(1)) AS RECD_CHQ, CAST(IFNULL(NULLIF(TRIM(bill.Recd_Vh), ''''), ''0'') AS SIGNED) AS RECD_VH, ',
    'CAST(0 AS DOUBLE) AS BALANCE, CAST(0 AS DOUBLE) AS INT_AMT, 0 AS SBIL_REF, ? AS REP_PERIOD, ? AS REP_TITLE ',
    'FROM billmaster bill ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = bill.AcTrnasID) ',
    'LEFT JOIN companymaster COMPANY ON (COMPANY.TrnasID = bill.CoID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = bill.MenuType) ',
    REPLACE(@pl_joins, 'PL_BROKER', 'bill.BrokerCode'),
    IFNULL(ST_WHERE, ' where (1=-1) '),
    ' UNION ALL ',
    'SELECT recdtrn.CompanyID, IFNULL(COMPANY.CoShtName, SPACE(1)), 0, CAST(recdtrn.MnuType AS SIGNED), ',
    'IFNULL(menumaster.MenuDesc, SPACE(1)), recdtrn.VoucherNo, recdtrn_trans.BillOrCheqNo, recdtrn.TransDate, recdtrn.TransDate, ',
    'DATEDIFF(CAST(? AS DATE), recdtrn.TransDate), recdtrn.ActransID, ', REPLACE(@pl_party, ' AS ', ' AS U_'),
    'SPACE(1), 0, 0, 0, 0, CAST(ABS(recdtrn_trans.DrAmount - recdtrn_trans.CrAmount) AS DOUBLE), ',
    'recdtrn.TransDate, recdtrn_trans.BillOrCheqNo, CAST(IFNULL(NULLIF(TRIM(recdtrn.VoucherNo), ''''), ''0'') AS SIGNED), ',
    'CAST(-ABS(recdtrn_trans.DrAmount - recdtrn_trans.CrAmount) AS DOUBLE), 0, 0, ?, ? ',
    'FROM recdtrn INNER JOIN recdtrn_trans ON (recdtrn_trans.SlipID = recdtrn.TrnasID) ',
    'LEFT JOIN garretra ON (garretra.BillID = recdtrn.TrnasID) AND (garretra.MenuType = recdtrn.MnuType) AND (garretra.AcTrnasID = recdtrn.ActransID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = recdtrn.ActransID) ',
    'LEFT JOIN accountmaster account ON (account.TrnasID = recdtrn.ActransID) ',
    'LEFT JOIN companymaster COMPANY ON (COMPANY.TrnasID = recdtrn.CompanyID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = recdtrn.MnuType) ',
    REPLACE(@pl_joins, 'PL_BROKER', 'recdtrn_trans.bcd'),
    IFNULL(ST_UNADJ_WHERE, ' where (1=-1) '),
    ') PL_ROWS');
  -- BALANCE and INT_AMT of the bill rows follow from the amounts above.
  SET @pl_sql = CONCAT('SELECT CO_ID, CO_SHRT, BIL_ID, MENU_TYPE, BOOK, VHNO, BNO, BILL_DT, DUE_DT, DAYS, PARTY_ID, PARTY, PARTY_HEADER, ',
    'PARTY_ADD, CITY, AREA, STATE, MOBILE, BROKER_ID, BROKER, SALESMAN, BILL_AMT, ADD_LESS, RG_AMT, RG_PAID, RECD_AMT, RECD_DT, RECD_CHQ, RECD_VH, ',
    'CAST(IF(BIL_ID = 0, BALANCE, BILL_AMT + ADD_LESS - RECD_AMT - RG_PAID) AS DOUBLE) AS BALANCE, ',
    'CAST(ROUND(IF(BIL_ID = 0, 0, (BILL_AMT + ADD_LESS - RECD_AMT - RG_PAID) * ? / 100 * GREATEST(DAYS - ?, 0) / 365), 2) AS DOUBLE) AS INT_AMT, ',
    'SBIL_REF, REP_PERIOD, REP_TITLE FROM (', @pl_sql, ') PL ',
    IFNULL(ST_HAVING, ''), ' ORDER BY CO_SHRT, PARTY, BILL_DT, LPAD(BNO, 20, ''0'')');
  PREPARE pl_stmt FROM @pl_sql;
  EXECUTE pl_stmt USING @pl_int, @pl_sdays, @pl_to, @pl_to, @pl_period, @pl_title, @pl_to, @pl_period, @pl_title;
  DEALLOCATE PREPARE pl_stmt;
END$$

-- Party list of the final / confirmation ledger (020 frmFinalLedger, frmCofirmac): ID and
-- AC_CODE_ADD1_CITY (name, code, address, city) of each account that pWHERE keeps (" where ..."
-- on mainac = accountmaster and garretra, its postings), with its opening (OP_BALANCE, the
-- opening entries) and its BALANCE (all its postings that pWHERE keeps), which pHAVING
-- ("having (OP_BALANCE<>0)" / "having (BALANCE<>0)") may test.
DROP PROCEDURE IF EXISTS `ACCOUNT_LIST`$$
CREATE PROCEDURE `ACCOUNT_LIST`(IN pWHERE TEXT,
  IN pHAVING TEXT)
BEGIN
  SET @acl2_sql = CONCAT(
    'SELECT mainac.TrnasID AS ID, mainac.AcName AS ACCOUNT, ',
    'TRIM(CONCAT(mainac.AcName, IF(TRIM(mainac.AcCode) <> '''', CONCAT('' ['', mainac.AcCode, '']''), ''''), SPACE(2), ',
    'CONCAT_WS(SPACE(1), mainac.AcFlatNo, mainac.CityName))) AS AC_CODE_ADD1_CITY, ',
    'CAST(IFNULL(SUM(IF(garretra.MenuType = -1, garretra.DrAmount - garretra.CrAmount, 0)), 0) AS DOUBLE) AS OP_BALANCE, ',
    'CAST(IFNULL(SUM(garretra.DrAmount - garretra.CrAmount), 0) AS DOUBLE) AS BALANCE ',
    'FROM accountmaster mainac LEFT JOIN garretra ON (garretra.AcTrnasID = mainac.TrnasID) ',
    IFNULL(pWHERE, ''), ' GROUP BY mainac.TrnasID ', IFNULL(pHAVING, ''), ' ORDER BY mainac.AcName');
  PREPARE acl2_stmt FROM @acl2_sql;
  EXECUTE acl2_stmt;
  DEALLOCATE PREPARE acl2_stmt;
END$$

-- Final (confirmation) ledger of accounts (020 frmFinalLedger, frmCofirmac): for each account of
-- pACID (a comma list of ids), the postings of the companies pCOMPANIES (a comma list; empty:
-- every company) from pFROMDT to pTODT, after one OPENING row with the balance brought forward
-- (the opening entries and the postings before pFROMDT). The rows of an account come together,
-- by date: the window runs the balance per PARTY_ID and takes the account's net from the sums of
-- TOTAL_DR and TOTAL_CR (each row's debit and credit). pHAVING follows as given.
DROP PROCEDURE IF EXISTS `CONFIR_AC_LDGR`$$
CREATE PROCEDURE `CONFIR_AC_LDGR`(IN pFROMDT VARCHAR(20),
  IN pCOMPANIES TEXT,
  IN pACID TEXT,
  IN pTODT VARCHAR(20),
  IN pHAVING TEXT)
BEGIN
  CALL CONFIR_LDGR_RUN(pFROMDT, pCOMPANIES, pACID, '', pTODT, pHAVING);
END$$

-- Final ledger of account groups (020 frmFinalLedger): as CONFIR_AC_LDGR for every account whose
-- group (accountmaster.actypegrpid) is in pGROUPIDS (a comma list).
DROP PROCEDURE IF EXISTS `CONFIR_GROUP_LDGR`$$
CREATE PROCEDURE `CONFIR_GROUP_LDGR`(IN pFROMDT VARCHAR(20),
  IN pCOMPANIES TEXT,
  IN pGROUPIDS TEXT,
  IN pTODT VARCHAR(20),
  IN pHAVING TEXT)
BEGIN
  CALL CONFIR_LDGR_RUN(pFROMDT, pCOMPANIES, '', pGROUPIDS, pTODT, pHAVING);
END$$

-- The common body of CONFIR_AC_LDGR and CONFIR_GROUP_LDGR: accounts by id list or by group list.
DROP PROCEDURE IF EXISTS `CONFIR_LDGR_RUN`$$
CREATE PROCEDURE `CONFIR_LDGR_RUN`(IN pFROMDT VARCHAR(20),
  IN pCOMPANIES TEXT,
  IN pACID TEXT,
  IN pGROUPIDS TEXT,
  IN pTODT VARCHAR(20),
  IN pHAVING TEXT)
BEGIN
  SET @cf_from = pFROMDT, @cf_to = pTODT,
      @cf_co = REPLACE(IFNULL(pCOMPANIES, ''), ' ', ''), @cf_ac = REPLACE(IFNULL(pACID, ''), ' ', ''),
      @cf_grp = REPLACE(IFNULL(pGROUPIDS, ''), ' ', '');
  SET @cf_keep = CONCAT(
    '((? = '''') OR FIND_IN_SET(garretra.CompanyID, ?) > 0) ',
    'AND (FIND_IN_SET(garretra.AcTrnasID, ?) > 0 OR FIND_IN_SET(PARTY.AcTypeGrpID, ?) > 0) ');
  SET @cf_cols = CONCAT(
    'garretra.AcTrnasID AS PARTY_ID, PARTY.AcName AS PARTY, PARTY.AcCode AS PARTY_CODE, ',
    'TRIM(CONCAT_WS(SPACE(1), PARTY.AcFlatNo, PARTY.AcStreetRd, PARTY.AcOthers)) AS PARTY_ADD, PARTY.CityName AS PARTY_CITY, ',
    'IFNULL(acgroupmaster.AcGpName, SPACE(1)) AS AC_GROUP, ');
  SET @cf_from_sql = CONCAT(
    'FROM garretra INNER JOIN accountmaster PARTY ON (PARTY.TrnasID = garretra.AcTrnasID) ',
    'LEFT JOIN acgroupmaster ON (acgroupmaster.TrnasID = PARTY.AcTypeGrpID) ',
    'LEFT JOIN accountmaster REF ON (REF.TrnasID = garretra.RefAcTrnasID) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = garretra.CompanyID) ');
  SET @cf_sql = CONCAT(
    'SELECT * FROM (',
    'SELECT ', @cf_cols, '0 AS SRNO, CAST(? AS DATE) AS TRNDT, SPACE(1) AS COSHRT, SPACE(1) AS VHNO, ''OPENING'' AS BILL, ',
    '''OPENING BALANCE'' AS PARTICULAR, SPACE(1) AS REMARKS, ',
    'CAST(GREATEST(SUM(garretra.DrAmount - garretra.CrAmount), 0) AS DOUBLE) AS DRAMT, ',
    'CAST(GREATEST(SUM(garretra.CrAmount - garretra.DrAmount), 0) AS DOUBLE) AS CRAMT, ',
    'CAST(GREATEST(SUM(garretra.DrAmount - garretra.CrAmount), 0) AS DOUBLE) AS TOTAL_DR, ',
    'CAST(GREATEST(SUM(garretra.CrAmount - garretra.DrAmount), 0) AS DOUBLE) AS TOTAL_CR ',
    @cf_from_sql, 'WHERE ', @cf_keep, 'AND ((garretra.MenuType = -1) OR (garretra.AcDate < CAST(? AS DATE))) ',
    'GROUP BY garretra.AcTrnasID HAVING (SUM(garretra.DrAmount - garretra.CrAmount) <> 0) ',
    'UNION ALL ',
    'SELECT ', @cf_cols, 'garretra.TrnasID, garretra.AcDate, IFNULL(companymaster.CoShtName, SPACE(1)), garretra.VoucherNo, ',
    'IF(TRIM(garretra.ChequeNo) <> '''', garretra.ChequeNo, garretra.Bill), IFNULL(REF.AcName, SPACE(1)), garretra.Remarks, ',
    'CAST(garretra.DrAmount AS DOUBLE), CAST(garretra.CrAmount AS DOUBLE), CAST(garretra.DrAmount AS DOUBLE), CAST(garretra.CrAmount AS DOUBLE) ',
    @cf_from_sql, 'WHERE ', @cf_keep, 'AND (garretra.MenuType <> -1) AND (garretra.AcDate BETWEEN CAST(? AS DATE) AND CAST(? AS DATE)) ',
    ') CF ', IFNULL(pHAVING, ''), ' ORDER BY PARTY, PARTY_ID, TRNDT, SRNO');
  PREPARE cf_stmt FROM @cf_sql;
  EXECUTE cf_stmt USING @cf_from, @cf_co, @cf_co, @cf_ac, @cf_grp, @cf_from, @cf_co, @cf_co, @cf_ac, @cf_grp, @cf_from, @cf_to;
  DEALLOCATE PREPARE cf_stmt;
END$$

-- Taka register (088 xtraTakaReg): one row per taka (takas) of each bill that pWHERE keeps
-- (" WHERE ..." on billmaster), as the taka entries write them (takas.billid = the entry's bill):
-- the grey purchase's takas (trtype GPUR) as PURCHASE, those sent out (GOUT: the taka challan,
-- the mill outward; GDIS, JOUT) as OUTWARD, those received (GINW, JIN) as INWARD. BAL_PCS /
-- BAL_QTY is what is left of the taka: its pieces and metres less what the takas of other
-- entries took of it (contakarow = its takarow; metres with their short). The window's
-- "pending" filter is pHAVING "having (BAL_QTY<>0)".
DROP PROCEDURE IF EXISTS `REP_TAKA_REG`$$
CREATE PROCEDURE `REP_TAKA_REG`(IN pWHERE TEXT,
  IN pHAVING TEXT,
  IN pPERDIOD VARCHAR(255),
  IN pTITLE VARCHAR(255))
BEGIN
  SET @tk_period = pPERDIOD, @tk_title = pTITLE;
  SET @tk_sql = CONCAT(
    'SELECT billmaster.TrnasID AS BILL_ID, billmaster.BillDate AS BILL_DT, billmaster.VoucherNo AS VHNO, billmaster.Bill AS BNO, ',
    'billmaster.MenuType AS MENU_TYPE, IFNULL(menumaster.MenuDesc, SPACE(1)) AS BOOK, billmaster.CoID AS CO_ID, ',
    'IFNULL(companymaster.CoShtName, SPACE(1)) AS CO_SHRT, billmaster.AcTrnasID AS PARTY_ID, IFNULL(PARTY.AcName, SPACE(1)) AS PARTY, ',
    'CONCAT(IFNULL(PARTY.AcName, SPACE(1)), ''_'', LPAD(billmaster.AcTrnasID, 10, ''0'')) AS PARTY_HEADER, ',
    'CAST(takas.ItemCode AS SIGNED) AS ITEM_ID, IFNULL(itemmaster.ItemName, SPACE(1)) AS ITEM, takas.TrnasID AS TAKA_ID, ',
    'CAST(IF(takas.TakaNo <> 0, takas.TakaNo, takas.Taka) AS SIGNED) AS TAKA_NO, ',
    'CASE WHEN takas.TrType = ''GPUR'' THEN ''PURCHASE'' WHEN takas.TrType IN (''GOUT'', ''GDIS'', ''JOUT'') THEN ''OUTWARD'' ',
    'ELSE ''INWARD'' END AS ENTRY_TYPE, ',
    'CAST(takas.Pcs AS DOUBLE) AS PCS, CAST(takas.Qty AS DOUBLE) AS QTY, ',
    'CAST(takas.Pcs - IFNULL(USED.PCS, 0) AS DOUBLE) AS BAL_PCS, CAST(takas.Qty - IFNULL(USED.QTY, 0) AS DOUBLE) AS BAL_QTY, ',
    'CAST(takas.Short AS DOUBLE) AS SHORT, CAST(takas.Rate AS DOUBLE) AS RATE, takas.Weight AS WEIGHT, ',
    '? AS REP_PERIOD, ? AS REP_TITLE ',
    'FROM billmaster INNER JOIN takas ON (takas.BillID = billmaster.TrnasID) ',
    'LEFT JOIN (SELECT ContakaRow AS TAKAROW, BillID AS USED_BY, SUM(Pcs) AS PCS, SUM(Qty + Short) AS QTY FROM takas ',
    'WHERE (ContakaRow <> '''') GROUP BY ContakaRow, BillID) USED ON (USED.TAKAROW = takas.TakaRow) AND (USED.USED_BY <> takas.BillID) ',
    'LEFT JOIN accountmaster PARTY ON (PARTY.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = takas.ItemCode) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    IFNULL(pWHERE, ''), ' ', IFNULL(pHAVING, ''), ' ORDER BY billmaster.BillDate, billmaster.VoucherNo, billmaster.TrnasID, takas.TrnasID');
  PREPARE tk_stmt FROM @tk_sql;
  EXECUTE tk_stmt USING @tk_period, @tk_title;
  DEALLOCATE PREPARE tk_stmt;
END$$

-- Invoice / payment register (088 xtraInvoiceReg, xtraPaymntReg): for each bill, one row per
-- entry that makes up its account, ENTRY_TYPE naming the register column it goes to: _BILLAMT
-- (the bill before its own add/less lines), one row per add/less line (bill_add_less_trans,
-- "_" + its description in capitals with "_" for spaces, as the window names the add/less
-- columns; AL_ONAMT the amount it was worked on), and _PAYMENT for each receipt line set against
-- the bill (recdtrn_trans, TypeID < 0, under ST_REC_WHERE on recdtrn and BILL) and each journal
-- line on it (journaltrn_trans.BillID, under ST_JRL_WHERE on journaltrn and BILL), negative.
-- The bill rows are the bills ST_BIL_WHERE keeps (" where ..." on BILL = billmaster, party,
-- menumaster); ST_JOIN INNER keeps only bills with a receipt or journal line under those
-- conditions (the receipt-date-wise register), LEFT every bill. The window sums the rows of a
-- BIL_HEADER into its register line. BRK_PERC is the brokerage rate ST_BR_PRC; ST_GST_TYPE comes
-- back as GST_TYPE. ST_BAL_WHERE (balance rows) adds no rows here: the balance is the sum.
DROP PROCEDURE IF EXISTS `REP_PAY_REG`$$
CREATE PROCEDURE `REP_PAY_REG`(IN ST_PERIOD VARCHAR(255),
  IN ST_BR_PRC DOUBLE,
  IN ST_REP_TITLE VARCHAR(255),
  IN ST_JOIN VARCHAR(10),
  IN ST_BIL_WHERE TEXT,
  IN ST_REC_WHERE TEXT,
  IN ST_JRL_WHERE TEXT,
  IN ST_BAL_WHERE TEXT,
  IN ST_HAVING TEXT,
  IN ST_GST_TYPE VARCHAR(150))
BEGIN
  SET @pr_period = ST_PERIOD, @pr_title = ST_REP_TITLE, @pr_brk = IFNULL(ST_BR_PRC, 0), @pr_gst = IFNULL(ST_GST_TYPE, '');
  SET @pr_bill_cols = CONCAT(
    'CONCAT(DATE_FORMAT(BILL.BillDate, ''%Y%m%d''), ''_'', LPAD(BILL.TrnasID, 10, ''0'')) AS BIL_HEADER, BILL.TrnasID AS BILID, ',
    'BILL.BillDate AS BILLDT, BILL.VoucherNo AS VHNO, BILL.Bill AS BNO, BILL.MenuType AS MENU_TYPE, IFNULL(menumaster.MenuDesc, SPACE(1)) AS BOOK, ',
    'BILL.CoID AS CO_ID, IFNULL(companymaster.CoShtName, SPACE(1)) AS CO_SHRT, BILL.AcTrnasID AS PARTY_ID, IFNULL(party.AcName, SPACE(1)) AS PARTY, ',
    'IFNULL(party.AcExiseNo, SPACE(1)) AS GSTIN, IFNULL(party.CityName, SPACE(1)) AS CITY, BILL.BrokerCode AS BROKER_ID, ',
    'IFNULL(broker.AcName, SPACE(1)) AS BROKER, BILL.LRNumber AS LRNO, BILL.RECD_DT AS RECD_DT, BILL.RECD_CHQ AS RECD_CHQ, ',
    'CAST(BILL.RG_Paid AS DOUBLE) AS RG_PAID, CAST(BILL.Taxble_Amt AS DOUBLE) AS TAXABLE, CAST(BILL.NetAmount AS DOUBLE) AS NETAMT, ',
    'CAST(DATE_FORMAT(BILL.BillDate, ''%Y%m'') AS SIGNED) AS MONTH_HEADER, UPPER(DATE_FORMAT(BILL.BillDate, ''%b-%Y'')) AS MONTHS, ');
  SET @pr_bill_joins = CONCAT(
    'LEFT JOIN accountmaster party ON (party.TrnasID = BILL.AcTrnasID) ',
    'LEFT JOIN accountmaster broker ON (broker.TrnasID = BILL.BrokerCode) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = BILL.MenuType) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = BILL.CoID) ');
  SET @pr_rec = CONCAT(
    'SELECT BILL.TrnasID AS RB_ID, recdtrn.TransDate AS RB_DT, recdtrn.VoucherNo AS RB_VH, ',
    '-ABS(recdtrn_trans.DrAmount - recdtrn_trans.CrAmount) AS RB_AMT ',
    'FROM recdtrn_trans INNER JOIN recdtrn ON (recdtrn.TrnasID = recdtrn_trans.SlipID) ',
    'INNER JOIN billmaster BILL ON (BILL.TrnasID = recdtrn_trans.BillID) ', @pr_bill_joins,
    IF(TRIM(IFNULL(ST_REC_WHERE, '')) = '', ' WHERE (0=0) ', ST_REC_WHERE), ' AND (recdtrn_trans.TypeID < 0) ',
    'UNION ALL ',
    'SELECT BILL.TrnasID, journaltrn.TransDate, journaltrn.VoucherNo, -ABS(journaltrn_trans.Amount) ',
    'FROM journaltrn_trans INNER JOIN journaltrn ON (journaltrn.TrnasID = journaltrn_trans.MasterTransID) ',
    'INNER JOIN billmaster BILL ON (BILL.TrnasID = journaltrn_trans.BillID) ', @pr_bill_joins,
    IF(TRIM(IFNULL(ST_JRL_WHERE, '')) = '', ' WHERE (0=0) ', ST_JRL_WHERE), ' AND (journaltrn_trans.BillID > 0) ');
  SET @pr_bills = CONCAT(
    'FROM billmaster BILL ', @pr_bill_joins,
    IF(UPPER(TRIM(IFNULL(ST_JOIN, ''))) = 'INNER', 'INNER', 'LEFT'),
    ' JOIN (SELECT DISTINCT RB_ID FROM (', @pr_rec, ') RB0) RB ON (RB.RB_ID = BILL.TrnasID) ',
    IF(TRIM(IFNULL(ST_BIL_WHERE, '')) = '', ' WHERE (0=0) ', ST_BIL_WHERE));
  SET @pr_sql = CONCAT(
    'SELECT * FROM (',
    'SELECT ', @pr_bill_cols, '''_BILLAMT'' AS ENTRY_TYPE, ',
    'CAST(BILL.NetAmount - IFNULL((SELECT SUM(al.Amount) FROM bill_add_less_trans al WHERE (al.BillTransID = BILL.TrnasID) AND (al.Recpay_ID = 0)), 0) AS DOUBLE) AS AMOUNT, ',
    'CAST(0 AS DOUBLE) AS AL_ONAMT, ? AS BRK_PERC, ? AS GST_TYPE, ? AS REP_PERIOD, ? AS REP_TITLE ', @pr_bills,
    ' UNION ALL ',
    'SELECT ', @pr_bill_cols, 'CONCAT(''_'', REPLACE(UPPER(TRIM(IFNULL(addless_master.ALDescptn, al.Description))), '' '', ''_'')), ',
    'CAST(al.Amount AS DOUBLE), CAST(al.OnAmount AS DOUBLE), ?, ?, ?, ? ', REPLACE(@pr_bills, 'FROM billmaster BILL ',
      'FROM billmaster BILL INNER JOIN bill_add_less_trans al ON (al.BillTransID = BILL.TrnasID) LEFT JOIN addless_master ON (addless_master.TrnasID = al.ALTransID) '),
    ' UNION ALL ',
    'SELECT ', @pr_bill_cols, '''_PAYMENT'', CAST(RP.RB_AMT AS DOUBLE), 0, ?, ?, ?, ? ',
    'FROM (', @pr_rec, ') RP INNER JOIN billmaster BILL ON (BILL.TrnasID = RP.RB_ID) ', @pr_bill_joins,
    'WHERE BILL.TrnasID IN (SELECT BILL.TrnasID ', @pr_bills, ')',
    ') PR ', IFNULL(ST_HAVING, ''), ' ORDER BY BIL_HEADER, ENTRY_TYPE');
  PREPARE pr_stmt FROM @pr_sql;
  EXECUTE pr_stmt USING @pr_brk, @pr_gst, @pr_period, @pr_title, @pr_brk, @pr_gst, @pr_period, @pr_title,
    @pr_brk, @pr_gst, @pr_period, @pr_title;
  DEALLOCATE PREPARE pr_stmt;
END$$

-- Product stock in detail (087 xtraProStockDetail): per item (pGROUP_BY, a column of TBLE such
-- as TBLE.ITEM_ID, ordered by pORDER_BY, e.g. TBLE.DESC1) its stock before pFROM_DT (OPENING:
-- the item's opening stock and the bills before the period), what came in (INWARD: ppcs/pqty)
-- and went out (OUTWARD: spcs/sqty) from pFROM_DT to pTO_DT and the CLOSING stock, in quantity
-- (pONQTY 1) or pieces, with the amounts (INW_AMT / OUT_AMT). pCOMPANYID is a comma list of
-- companies ('' for all). Bills of menus of the stock types pSTKTYPE (a comma list of stktype
-- ids; '', 0 (NONE) or -1 for every menu) count; MenuType 3200 moves no stock. pPARAMS is the caller's
-- conditions (" and ...") on btrans (itemcode, SIZES, ccd, COMPANYID) and subitemgrp; they apply
-- to the opening stock too, whose rows stand as btrans. pHAVING is the caller's condition text
-- without "having".
DROP PROCEDURE IF EXISTS `REP_STOK_DETAIL`$$
CREATE PROCEDURE `REP_STOK_DETAIL`(IN pCOMPANYID TEXT,
  IN pFROM_DT VARCHAR(20),
  IN pTO_DT VARCHAR(20),
  IN pORDER_BY VARCHAR(150),
  IN pGROUP_BY VARCHAR(150),
  IN pREP_PERIOD VARCHAR(255),
  IN pHAVING TEXT,
  IN pONQTY INT,
  IN pSTKTYPE TEXT,
  IN pREP_TITLE VARCHAR(255),
  IN pPARAMS TEXT)
BEGIN
  SET @sd_from = pFROM_DT, @sd_to = pTO_DT, @sd_period = pREP_PERIOD, @sd_title = pREP_TITLE,
      @sd_co = REPLACE(IFNULL(pCOMPANYID, ''), ' ', ''), @sd_stk = REPLACE(IFNULL(pSTKTYPE, ''), ' ', '');
  SET @sd_in = IF(pONQTY = 1, 'btrans.pqty', 'btrans.ppcs'), @sd_out = IF(pONQTY = 1, 'btrans.sqty', 'btrans.spcs'),
      @sd_op = IF(pONQTY = 1, 'io.opmeters', 'io.oppieces');
  SET @sd_sql = CONCAT(
    'SELECT TBLE.ITEM_ID AS ITEM_ID, TBLE.DESC1 AS DESC1, TBLE.ITEM_GROUP AS ITEM_GROUP, TBLE.SIZES AS SIZES, ',
    'CAST(SUM(TBLE.OPENING) AS DOUBLE) AS OPENING, CAST(SUM(TBLE.INWARD) AS DOUBLE) AS INWARD, ',
    'CAST(SUM(TBLE.OUTWARD) AS DOUBLE) AS OUTWARD, CAST(SUM(TBLE.OPENING + TBLE.INWARD - TBLE.OUTWARD) AS DOUBLE) AS CLOSING, ',
    'CAST(SUM(TBLE.INW_AMT) AS DOUBLE) AS INW_AMT, CAST(SUM(TBLE.OUT_AMT) AS DOUBLE) AS OUT_AMT, ',
    '? AS REP_PERIOD, ? AS REP_TITLE FROM (',
    'SELECT btrans.itemcode AS ITEM_ID, IFNULL(itemmaster.ItemName, SPACE(1)) AS DESC1, IFNULL(subitemgrp.GName, SPACE(1)) AS ITEM_GROUP, ',
    'IFNULL(btrans.SIZES, SPACE(1)) AS SIZES, ',
    'IF(billmaster.BillDate < CAST(? AS DATE), ', @sd_in, ' - ', @sd_out, ', 0) AS OPENING, ',
    'IF(billmaster.BillDate < CAST(? AS DATE), 0, ', @sd_in, ') AS INWARD, IF(billmaster.BillDate < CAST(? AS DATE), 0, ', @sd_out, ') AS OUTWARD, ',
    'IF(billmaster.BillDate < CAST(? AS DATE) OR ', @sd_in, ' = 0, 0, btrans.amount) AS INW_AMT, ',
    'IF(billmaster.BillDate < CAST(? AS DATE) OR ', @sd_out, ' = 0, 0, btrans.amount) AS OUT_AMT ',
    'FROM btrans INNER JOIN billmaster ON (billmaster.TrnasID = btrans.BillTransID) ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = btrans.itemcode) LEFT JOIN subitemgrp ON (subitemgrp.TrnasID = itemmaster.SubGrpID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'WHERE (billmaster.BillDate <= CAST(? AS DATE)) AND (billmaster.MenuType <> 3200) ',
    'AND ((? = '''') OR FIND_IN_SET(billmaster.CoID, ?) > 0) ',
    'AND ((? IN ('''', ''-1'', ''0'')) OR FIND_IN_SET(menumaster.stktypes, ?) > 0) ', IFNULL(pPARAMS, ''), ' ',
    'UNION ALL ',
    'SELECT btrans.itemcode, IFNULL(itemmaster.ItemName, SPACE(1)), IFNULL(subitemgrp.GName, SPACE(1)), IFNULL(btrans.SIZES, SPACE(1)), ',
    'btrans.op, 0, 0, 0, 0 ',
    'FROM (SELECT io.ItemId AS itemcode, io.CompanyId AS COMPANYID, io.CompanyId AS coid, itemmaster.Sizes AS SIZES, '''' AS ccd, ', @sd_op, ' AS op ',
    'FROM itemopeningmst io LEFT JOIN itemmaster ON (itemmaster.TrnasID = io.ItemId)) btrans ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = btrans.itemcode) LEFT JOIN subitemgrp ON (subitemgrp.TrnasID = itemmaster.SubGrpID) ',
    'WHERE ((? = '''') OR FIND_IN_SET(btrans.coid, ?) > 0) ', IFNULL(pPARAMS, ''),
    ') TBLE GROUP BY ', IF(TRIM(IFNULL(pGROUP_BY, '')) = '', 'TBLE.ITEM_ID', pGROUP_BY),
    IF(TRIM(IFNULL(pHAVING, '')) = '', '', CONCAT(' HAVING ', pHAVING)),
    ' ORDER BY ', IF(TRIM(IFNULL(pORDER_BY, '')) = '', 'TBLE.DESC1', pORDER_BY));
  PREPARE sd_stmt FROM @sd_sql;
  EXECUTE sd_stmt USING @sd_period, @sd_title, @sd_from, @sd_from, @sd_from, @sd_from, @sd_from, @sd_to,
    @sd_co, @sd_co, @sd_stk, @sd_stk, @sd_co, @sd_co;
  DEALLOCATE PREPARE sd_stmt;
END$$

-- Stock report from accounts (089 XtraStock_Report): for one stock module (grey, mill, finish)
-- the pieces and quantity that came in (inward_*), went out (outward_*) and came back as goods
-- returns (goods_return_*: purchase and sale returns, menus 601-799) on the bills ST_WHERE keeps
-- (the caller's conditions on billmaster, without "where": period, company, the module's book
-- accounts), per period: month by month (ST_REP_TYPE 0) or day by day (1); stock_period_uniq
-- orders the periods. ST_GROUP_BY is stock_period_uniq, or "1" for a single row over every
-- bill kept (the opening stock). MenuType 3200 moves no stock.
DROP PROCEDURE IF EXISTS `stock_from_accounts`$$
CREATE PROCEDURE `stock_from_accounts`(IN ST_PERIOD VARCHAR(255),
  IN ST_REP_TYPE INT,
  IN ST_WHERE TEXT,
  IN ST_STOCK_ON VARCHAR(50),
  IN ST_GROUP_BY VARCHAR(50))
BEGIN
  SET @sa_period = ST_PERIOD, @sa_on = ST_STOCK_ON;
  SET @sa_fmt_uniq = IF(ST_REP_TYPE = 1, '%Y%m%d', '%Y%m'), @sa_fmt_period = IF(ST_REP_TYPE = 1, '%d/%m/%Y', '%b-%Y');
  SET @sa_sql = CONCAT(
    'SELECT CAST(DATE_FORMAT(MIN(billmaster.BillDate), ?) AS SIGNED) AS stock_period_uniq, ',
    'UPPER(DATE_FORMAT(MIN(billmaster.BillDate), ?)) AS stock_period, UPPER(DATE_FORMAT(MIN(billmaster.BillDate), ''%b-%Y'')) AS month_head, ',
    '? AS stock_on, ? AS rep_period, ',
    'CAST(IFNULL(SUM(IF(billmaster.MenuType BETWEEN 601 AND 799, 0, btrans.ppcs)), 0) AS DOUBLE) AS inward_pcs, ',
    'CAST(IFNULL(SUM(IF(billmaster.MenuType BETWEEN 601 AND 799, 0, btrans.pqty)), 0) AS DOUBLE) AS inward_qty, ',
    'CAST(IFNULL(SUM(IF(billmaster.MenuType BETWEEN 601 AND 799, 0, btrans.spcs)), 0) AS DOUBLE) AS outward_pcs, ',
    'CAST(IFNULL(SUM(IF(billmaster.MenuType BETWEEN 601 AND 799, 0, btrans.sqty)), 0) AS DOUBLE) AS outward_qty, ',
    'CAST(IFNULL(SUM(IF(billmaster.MenuType BETWEEN 601 AND 799, btrans.ppcs + btrans.spcs, 0)), 0) AS DOUBLE) AS goods_return_pcs, ',
    'CAST(IFNULL(SUM(IF(billmaster.MenuType BETWEEN 601 AND 799, btrans.pqty + btrans.sqty, 0)), 0) AS DOUBLE) AS goods_return_qty ',
    'FROM billmaster INNER JOIN btrans ON (btrans.BillTransID = billmaster.TrnasID) ',
    'WHERE (billmaster.MenuType <> 3200) AND ', IF(TRIM(IFNULL(ST_WHERE, '')) = '', '(0=0)', ST_WHERE),
    IF(TRIM(IFNULL(ST_GROUP_BY, '')) = '1', '', ' GROUP BY DATE_FORMAT(billmaster.BillDate, ? ) ORDER BY stock_period_uniq'));
  PREPARE sa_stmt FROM @sa_sql;
  IF TRIM(IFNULL(ST_GROUP_BY, '')) = '1' THEN
    EXECUTE sa_stmt USING @sa_fmt_uniq, @sa_fmt_period, @sa_on, @sa_period;
  ELSE
    EXECUTE sa_stmt USING @sa_fmt_uniq, @sa_fmt_period, @sa_on, @sa_period, @sa_fmt_uniq;
  END IF;
  DEALLOCATE PREPARE sa_stmt;
END$$

DELIMITER ;

-- More report procedures of the report windows reached from the main menu.
DELIMITER $$

-- Product ledger (087 xtraProLedger, 089 xtraProdLedger): one row per bill line of the item
-- table pTABLE (btrans, the bills, or ctrans, the challans; anything else is btrans), taken
-- under the name btrans as the callers' conditions name it, with its bill, party and item, for
-- bills from pFROMDT to pTODT that pWHERE keeps (" where ..." on billmaster, btrans, itemmaster).
-- The rows come as the derived table TBL, so pGROUPBY, pHAVING (" having ..." on its columns)
-- and pORDERBY (e.g. " ORDER BY TBL.BDT,TBL.VHNO") work on the column names. ITEM_HEADER groups
-- the lines per item, ITCODE / BILLID are the item and bill ids (BILL_ID as 089 reads it).
DROP PROCEDURE IF EXISTS `REP_PRO_LEDGER`$$
CREATE PROCEDURE `REP_PRO_LEDGER`(IN pREPTILE VARCHAR(255),
  IN pPERIOD VARCHAR(255),
  IN pWHERE TEXT,
  IN pGROUPBY TEXT,
  IN pHAVING TEXT,
  IN pORDERBY TEXT,
  IN pFROMDT DATE,
  IN pTODT DATE,
  IN pTABLE VARCHAR(20))
BEGIN
  SET @rep_title = pREPTILE, @rep_period = pPERIOD, @rep_from = pFROMDT, @rep_to = pTODT;
  SET @rep_sql = CONCAT(
    'SELECT TBL.* FROM (',
    'SELECT IFNULL(companymaster.coshtname, '''') AS COM_SHRT, billmaster.billdate AS BDT, ',
    'CAST(billmaster.voucherno AS SIGNED) AS VHNO, billmaster.bill AS BNO, billmaster.menutype AS MENU_TYPE, ',
    'IFNULL(accountmaster.acname, '''') AS PARTY_NAME, ? AS REP_TITLE, ? AS REP_PERIOD, ',
    'IFNULL(itemmaster.itemname, '''') AS ITEM, ',
    'CAST(btrans.ppcs AS DOUBLE) AS INW_PCS, CAST(btrans.spcs AS DOUBLE) AS OUT_PCS, ',
    'CAST(btrans.pqty AS DOUBLE) AS INW_QTY, CAST(btrans.sqty AS DOUBLE) AS OUT_QTY, ',
    '0 AS BALANCE, billmaster.trnasid AS BILL_ID, billmaster.trnasid AS BILLID, ',
    'CAST(btrans.itemcode AS SIGNED) AS ITCODE, ',
    'CONCAT(IFNULL(itemmaster.itemname, ''''), ''_'', LPAD(btrans.itemcode, 10, ''0'')) AS ITEM_HEADER ',
    'FROM ', IF(LOWER(TRIM(IFNULL(pTABLE, ''))) = 'ctrans', 'ctrans', 'btrans'), ' btrans ',
    'INNER JOIN billmaster ON (billmaster.trnasid = btrans.billtransid) ',
    'LEFT JOIN itemmaster ON (itemmaster.trnasid = btrans.itemcode) ',
    'LEFT JOIN accountmaster ON (accountmaster.trnasid = billmaster.actrnasid) ',
    'LEFT JOIN companymaster ON (companymaster.trnasid = billmaster.coid) ',
    IF(TRIM(IFNULL(pWHERE, '')) = '', ' WHERE (0=0) ', pWHERE),
    ' AND (billmaster.billdate BETWEEN ? AND ?) ) TBL ',
    IFNULL(pGROUPBY, ''), ' ', IFNULL(pHAVING, ''), ' ', IFNULL(pORDERBY, ''));
  PREPARE rep_stmt FROM @rep_sql;
  EXECUTE rep_stmt USING @rep_title, @rep_period, @rep_from, @rep_to;
  DEALLOCATE PREPARE rep_stmt;
END$$

-- Order stock (087 xtraPurchaseOrderStock, xtraSalesOrderStock through the 081 Printer): one row
-- per order (a bill of the report's order menus pORDER_MENUS, a condition on BILLMASTER.MenuType,
-- whose lines stand in ctrans, as the order windows write them) and item,
-- with what was ordered (ORD_PCS / ORD_QTY), what has come against it (DLV_PCS / DLV_QTY: the
-- lines of pDLV_TBLE, ctrans the challans or btrans the bills, of the same party's bills whose
-- orderno is the order's number) and the balance (BALPCS / BALQTY). The order lines go by the
-- name pLINE_ALIAS, the name the caller's ST_WHERE gives them (" WHERE ..." on BILLMASTER and
-- it); ST_HAVING (" having ...") works on the column names.
DROP PROCEDURE IF EXISTS `REP_ORDER_STOCK_RUN`$$
CREATE PROCEDURE `REP_ORDER_STOCK_RUN`(IN ST_WHERE TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REP_TITLE VARCHAR(255),
  IN ST_HAVING TEXT,
  IN pLINE_ALIAS VARCHAR(20),
  IN pDLV_TBLE VARCHAR(20),
  IN pORDER_MENUS TEXT)
BEGIN
  SET @os_period = ST_PERIOD, @os_title = ST_REP_TITLE;
  SET @os_l = IF(LOWER(TRIM(IFNULL(pLINE_ALIAS, ''))) = 'btrans', 'btrans', 'ctrans');
  SET @os_sql = CONCAT(
    'SELECT BILLMASTER.TrnasID AS BILL_ID, BILLMASTER.BillDate AS ORDER_DT, BILLMASTER.Bill AS ORDER_NO, ',
    'BILLMASTER.VoucherNo AS VHNO, BILLMASTER.MenuType AS MENU_TYPE, IFNULL(menumaster.MenuDesc, SPACE(1)) AS BOOK, ',
    'BILLMASTER.CoID AS CO_ID, IFNULL(companymaster.CoShtName, SPACE(1)) AS CO_SHRT, BILLMASTER.AcTrnasID AS PARTY_ID, ',
    'IFNULL(PARTY.AcName, SPACE(1)) AS PARTY, CONCAT(IFNULL(PARTY.AcName, SPACE(1)), ''_'', LPAD(BILLMASTER.AcTrnasID, 10, ''0'')) AS PARTY_HEADER, ',
    'CAST(', @os_l, '.itemcode AS SIGNED) AS ITEM_ID, IFNULL(itemmaster.ItemName, SPACE(1)) AS ITEM, CAST(MAX(', @os_l, '.rate) AS DOUBLE) AS RATE, ',
    'CAST(SUM(', @os_l, '.pcs) AS DOUBLE) AS ORD_PCS, CAST(SUM(', @os_l, '.qty) AS DOUBLE) AS ORD_QTY, ',
    'CAST(IFNULL(MAX(DLV.PCS), 0) AS DOUBLE) AS DLV_PCS, CAST(IFNULL(MAX(DLV.QTY), 0) AS DOUBLE) AS DLV_QTY, ',
    'CAST(SUM(', @os_l, '.pcs) - IFNULL(MAX(DLV.PCS), 0) AS DOUBLE) AS BALPCS, CAST(SUM(', @os_l, '.qty) - IFNULL(MAX(DLV.QTY), 0) AS DOUBLE) AS BALQTY, ',
    '? AS REP_PERIOD, ? AS REP_TITLE ',
    'FROM billmaster BILLMASTER INNER JOIN ctrans ', @os_l, ' ON (', @os_l, '.billtransid = BILLMASTER.TrnasID) ',
    'LEFT JOIN accountmaster PARTY ON (PARTY.TrnasID = BILLMASTER.AcTrnasID) ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = ', @os_l, '.itemcode) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = BILLMASTER.MenuType) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = BILLMASTER.CoID) ',
    'LEFT JOIN (SELECT D.AcTrnasID AS D_PARTY, D.OrderNo AS D_ORDNO, T.itemcode AS D_ITEM, SUM(T.pcs) AS PCS, SUM(T.qty) AS QTY ',
    'FROM billmaster D INNER JOIN ', IF(LOWER(TRIM(IFNULL(pDLV_TBLE, ''))) = 'btrans', 'btrans', 'ctrans'), ' T ON (T.billtransid = D.TrnasID) ',
    'WHERE (D.OrderNo NOT IN ('''', ''0'')) GROUP BY D.AcTrnasID, D.OrderNo, T.itemcode) DLV ',
    'ON (DLV.D_PARTY = BILLMASTER.AcTrnasID) AND (DLV.D_ORDNO = BILLMASTER.Bill) AND (DLV.D_ITEM = ', @os_l, '.itemcode) ',
    IF(TRIM(IFNULL(ST_WHERE, '')) = '', ' WHERE (0=0) ', ST_WHERE), ' AND (', pORDER_MENUS, ')',
    ' GROUP BY BILLMASTER.TrnasID, ', @os_l, '.itemcode ', IFNULL(ST_HAVING, ''),
    ' ORDER BY BILLMASTER.BillDate, BILLMASTER.VoucherNo, BILLMASTER.TrnasID, ITEM');
  PREPARE os_stmt FROM @os_sql;
  EXECUTE os_stmt USING @os_period, @os_title;
  DEALLOCATE PREPARE os_stmt;
END$$

-- Purchase order stock: the orders are the bills of the Purchase Order menus (100001-100099),
-- their lines go by ctrans (the window's item filter names ctrans.ITEMCODE), the goods received
-- come from CHLD_TBLE.
DROP PROCEDURE IF EXISTS `REP_PURCHASE_ORDER`$$
CREATE PROCEDURE `REP_PURCHASE_ORDER`(IN ST_WHERE TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REP_TITLE VARCHAR(255),
  IN ST_HAVING TEXT,
  IN CHLD_TBLE VARCHAR(20))
BEGIN
  CALL REP_ORDER_STOCK_RUN(ST_WHERE, ST_PERIOD, ST_REP_TITLE, ST_HAVING, 'ctrans', CHLD_TBLE,
    'BILLMASTER.MenuType BETWEEN 100001 AND 100099');
END$$

-- Sales order stock: the orders are the bills of the Sales Order menus (200001-200099) and of
-- the Packing Slip menus (2000001-20000099), as the main window's Transactions menu opens them;
-- ST_CHILD_TBLE (btrans when set against the sale bills, else ctrans, the challans) is where the
-- goods sent come from and the name the window's item filter gives the order lines.
DROP PROCEDURE IF EXISTS `REP_SALES_ORDER`$$
CREATE PROCEDURE `REP_SALES_ORDER`(IN ST_WHERE TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REP_TITLE VARCHAR(255),
  IN ST_HAVING TEXT,
  IN ST_CHILD_TBLE VARCHAR(20))
BEGIN
  CALL REP_ORDER_STOCK_RUN(ST_WHERE, ST_PERIOD, ST_REP_TITLE, ST_HAVING, ST_CHILD_TBLE, ST_CHILD_TBLE,
    '(BILLMASTER.MenuType BETWEEN 200001 AND 200099) OR (BILLMASTER.MenuType BETWEEN 2000001 AND 20000099)');
END$$

-- Party item stock of a retail shop (087 xtraRetailPartyItemStock through the 081 Printer, and
-- 103 XtraBarcdStk, which carries it into the next year): one row per bought line (btrans of the
-- bills pWHERE keeps: " WHERE ..." on BILLMASTER, btrans, itemmaster and the party as
-- accountmaster) with what is left of it (BQTY): its quantity less what the lines of other bills
-- with the same barcode (ubar) took out (sqty) and brought back (pqty), counting only the
-- companies pCOIDS (a comma list, '' for all). pHAVING (" having ...") works on the columns.
DROP PROCEDURE IF EXISTS `RETAIL_PARTY_ITM_STOCK`$$
CREATE PROCEDURE `RETAIL_PARTY_ITM_STOCK`(IN pWHERE TEXT,
  IN pPERIOD VARCHAR(255),
  IN pREP_TITLE VARCHAR(255),
  IN pCOIDS TEXT,
  IN pHAVING TEXT)
BEGIN
  SET @rp_period = pPERIOD, @rp_title = pREP_TITLE, @rp_co = REPLACE(IFNULL(pCOIDS, ''), ' ', '');
  SET @rp_sql = CONCAT(
    'SELECT BILLMASTER.TrnasID AS BILLID, BILLMASTER.Bill AS BNO, BILLMASTER.BillDate AS BDT, BILLMASTER.VoucherNo AS VHNO, ',
    'BILLMASTER.mnuAcTransID AS BOOKID, BILLMASTER.AcTrnasID AS PARTYID, BILLMASTER.EPTID AS EPTID, BILLMASTER.MenuType AS MENUTYPE, ',
    'BILLMASTER.CoID AS CO_ID, IFNULL(accountmaster.AcName, SPACE(1)) AS PARTY, IFNULL(accountmaster.CityName, SPACE(1)) AS CITY, ',
    'btrans.trnasid AS UID, btrans.itemcode AS ITEMCODE, IF(btrans.desc1 = '''', IFNULL(itemmaster.ItemName, SPACE(1)), btrans.desc1) AS ITEM, ',
    'btrans.desc2 AS ITEM_DESC, IFNULL(btrans.ubar, '''') AS BARCODE_NO, IFNULL(btrans.recuniq, '''') AS RECUNIQ, ',
    'CAST(btrans.rate AS DOUBLE) AS RATE, CAST(btrans.srate AS DOUBLE) AS SRATE, CAST(btrans.netrate AS DOUBLE) AS NETRATE, ',
    'CAST(btrans.gst_sgr AS DOUBLE) AS GST_SGR, CAST(btrans.weight AS DOUBLE) AS WEIGHT, CAST(btrans.kgdiff AS DOUBLE) AS KGDIFF, ',
    'CAST(btrans.pqty AS DOUBLE) AS PQTY, CAST(IFNULL(MV.S_OUT - (MV.S_IN - btrans.pqty), 0) AS DOUBLE) AS OUT_QTY, ',
    'CAST(btrans.pqty - IFNULL(MV.S_OUT - (MV.S_IN - btrans.pqty), 0) AS DOUBLE) AS BQTY, ? AS REP_PERIOD, ? AS REP_TITLE ',
    'FROM billmaster BILLMASTER INNER JOIN btrans ON (btrans.billtransid = BILLMASTER.TrnasID) ',
    'LEFT JOIN accountmaster ON (accountmaster.TrnasID = BILLMASTER.AcTrnasID) ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = btrans.itemcode) ',
    'LEFT JOIN (SELECT M.ubar AS M_BAR, SUM(M.sqty) AS S_OUT, SUM(M.pqty) AS S_IN FROM btrans M ',
    'INNER JOIN billmaster MB ON (MB.TrnasID = M.billtransid) ',
    'WHERE (IFNULL(M.ubar, '''') <> '''') AND ((? = '''') OR FIND_IN_SET(MB.CoID, ?) > 0) GROUP BY M.ubar) MV ',
    'ON (MV.M_BAR = btrans.ubar) ',
    IF(TRIM(IFNULL(pWHERE, '')) = '', ' WHERE (0=0) ', pWHERE), ' AND (btrans.pqty > 0) ',
    IFNULL(pHAVING, ''), ' ORDER BY PARTY, BDT, VHNO, UID');
  PREPARE rp_stmt FROM @rp_sql;
  EXECUTE rp_stmt USING @rp_period, @rp_title, @rp_co, @rp_co;
  DEALLOCATE PREPARE rp_stmt;
END$$

-- Design lot-wise stock (087 xtraDesgLotStock through the 081 Printer): per design and lot of
-- the bill lines that make suits (btrans.suit, on the bills ST_WHERE keeps: " WHERE ..." on
-- BILLMASTER), the suits the lot makes (SUIT) and the pieces of that design and lot brought in
-- on any line without suits, of any bill (RECD_PCS: ppcs); BAL_PCS = SUIT - RECD_PCS. ST_HAVING
-- (" having ...") works on the columns, e.g. " having ((SUIT-RECD_PCS)>0) " for the pending lots.
DROP PROCEDURE IF EXISTS `DESG_LOT_STOCK`$$
CREATE PROCEDURE `DESG_LOT_STOCK`(IN ST_WHERE TEXT,
  IN ST_HAVING TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REPTITLE VARCHAR(255))
BEGIN
  SET @dl_period = ST_PERIOD, @dl_title = ST_REPTITLE;
  SET @dl_sql = CONCAT(
    'SELECT btrans.desg AS DESIGN, btrans.lotno AS LOTNO, CONCAT(btrans.desg, ''_'', btrans.lotno) AS LOT_HEADER, ',
    'MIN(BILLMASTER.BillDate) AS LOT_DT, MIN(BILLMASTER.VoucherNo) AS VHNO, MIN(BILLMASTER.Bill) AS BNO, ',
    'MIN(IFNULL(PARTY.AcName, SPACE(1))) AS PARTY, MIN(IFNULL(itemmaster.ItemName, SPACE(1))) AS ITEM, ',
    'CAST(SUM(IFNULL(btrans.suit, 0) + 0) AS DOUBLE) AS SUIT, CAST(IFNULL(MAX(RC.PCS), 0) AS DOUBLE) AS RECD_PCS, ',
    'CAST(SUM(IFNULL(btrans.suit, 0) + 0) - IFNULL(MAX(RC.PCS), 0) AS DOUBLE) AS BAL_PCS, ? AS REP_PERIOD, ? AS REP_TITLE ',
    'FROM billmaster BILLMASTER INNER JOIN btrans ON (btrans.billtransid = BILLMASTER.TrnasID) ',
    'LEFT JOIN accountmaster PARTY ON (PARTY.TrnasID = BILLMASTER.AcTrnasID) ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = btrans.itemcode) ',
    'LEFT JOIN (SELECT R.desg AS R_DESG, R.lotno AS R_LOT, SUM(R.ppcs) AS PCS FROM btrans R WHERE (IFNULL(R.suit, 0) + 0 = 0) AND (R.lotno <> '''') ',
    'GROUP BY R.desg, R.lotno) RC ON (RC.R_DESG = btrans.desg) AND (RC.R_LOT = btrans.lotno) ',
    IF(TRIM(IFNULL(ST_WHERE, '')) = '', ' WHERE (0=0) ', ST_WHERE), ' AND (IFNULL(btrans.suit, 0) + 0 <> 0) ',
    'GROUP BY btrans.desg, btrans.lotno ', IFNULL(ST_HAVING, ''), ' ORDER BY DESIGN, LOTNO');
  PREPARE dl_stmt FROM @dl_sql;
  EXECUTE dl_stmt USING @dl_period, @dl_title;
  DEALLOCATE PREPARE dl_stmt;
END$$

-- Job (handwork) pending list (086 xtraHandWorkPending through the 081 Printer): one row per
-- line sent out for work (PARNT: the lines of ST_PRNT_TBLE, btrans or ctrans) with what came
-- back against it (CHLD: the lines of ST_CHLD_TBLE whose uid is the line sent and that carry its
-- item; ST_PSRK_01 is more condition on CHLD, e.g. " and CHLD.BILLDT <= '...' "; INWARD is the
-- bill CHLD stands in). OUT_PCS/OUT_QTY are what was sent (spcs/sqty), RECD_PCS/RECD_QTY what
-- came back (ppcs/pqty), BALPCS/BALQTY the rest; CHALN_BALPCS is the same in pcs for challans.
-- ST_WHERE (" where ...") names billmaster (the bill sent out), book (its book account), PARNT,
-- itemmaster and INWARD; ST_HAVING (" having ...") works on the columns. ST_PSRK_02 repeats the
-- condition of ST_PSRK_01 for the caller and adds nothing here.
DROP PROCEDURE IF EXISTS `JOBPENDING`$$
CREATE PROCEDURE `JOBPENDING`(IN ST_WHERE TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REP_TITLE VARCHAR(255),
  IN ST_HAVING TEXT,
  IN ST_PRNT_TBLE VARCHAR(20),
  IN ST_CHLD_TBLE VARCHAR(20),
  IN ST_PSRK_01 TEXT,
  IN ST_PSRK_02 TEXT)
BEGIN
  SET @jp_period = ST_PERIOD, @jp_title = ST_REP_TITLE;
  SET @jp_sql = CONCAT(
    'SELECT billmaster.TrnasID AS BILL_ID, billmaster.BillDate AS BILL_DT, billmaster.VoucherNo AS VHNO, billmaster.Bill AS BNO, ',
    'billmaster.MenuType AS MENU_TYPE, IFNULL(book.AcName, SPACE(1)) AS BOOK, billmaster.CoID AS CO_ID, ',
    'IFNULL(companymaster.CoShtName, SPACE(1)) AS CO_SHRT, billmaster.AcTrnasID AS PARTY_ID, IFNULL(party.AcName, SPACE(1)) AS PARTY, ',
    'CONCAT(IFNULL(party.AcName, SPACE(1)), ''_'', LPAD(billmaster.AcTrnasID, 10, ''0'')) AS PARTY_HEADER, ',
    'PARNT.trnasid AS UID, PARNT.srno AS SRNO, PARNT.itemcode AS ITEM_ID, IFNULL(itemmaster.ItemName, SPACE(1)) AS ITEM, ',
    'IFNULL(PARNT.desg, SPACE(1)) AS DESIGN, PARNT.lotno AS LOTNO, CAST(PARNT.rate AS DOUBLE) AS RATE, ',
    'CAST(PARNT.spcs AS DOUBLE) AS OUT_PCS, CAST(PARNT.sqty AS DOUBLE) AS OUT_QTY, ',
    'CAST(IFNULL(SUM(CHLD.ppcs), 0) AS DOUBLE) AS RECD_PCS, CAST(IFNULL(SUM(CHLD.pqty), 0) AS DOUBLE) AS RECD_QTY, ',
    'CAST(PARNT.spcs - IFNULL(SUM(CHLD.ppcs), 0) AS DOUBLE) AS BALPCS, CAST(PARNT.sqty - IFNULL(SUM(CHLD.pqty), 0) AS DOUBLE) AS BALQTY, ',
    'CAST(PARNT.pcs - IFNULL(SUM(CHLD.pcs), 0) AS DOUBLE) AS CHALN_BALPCS, ',
    'MAX(INWARD.BillDate) AS INW_DT, ? AS REP_PERIOD, ? AS REP_TITLE ',
    'FROM billmaster INNER JOIN ', IF(LOWER(TRIM(IFNULL(ST_PRNT_TBLE, ''))) = 'ctrans', 'ctrans', 'btrans'), ' PARNT ',
    'ON (PARNT.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN ', IF(LOWER(TRIM(IFNULL(ST_CHLD_TBLE, ''))) = 'ctrans', 'ctrans', 'btrans'), ' CHLD ',
    'ON (CHLD.uid = PARNT.trnasid) AND (CHLD.itemcode = PARNT.itemcode) AND (CHLD.billtransid <> PARNT.billtransid) ', IFNULL(ST_PSRK_01, ''), ' ',
    'LEFT JOIN billmaster INWARD ON (INWARD.TrnasID = CHLD.billtransid) ',
    'LEFT JOIN accountmaster book ON (book.TrnasID = billmaster.mnuAcTransID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = PARNT.itemcode) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    IF(TRIM(IFNULL(ST_WHERE, '')) = '', ' WHERE (0=0) ', ST_WHERE),
    ' GROUP BY PARNT.trnasid ', IFNULL(ST_HAVING, ''), ' ORDER BY BILL_DT, VHNO, BILL_ID, SRNO');
  PREPARE jp_stmt FROM @jp_sql;
  EXECUTE jp_stmt USING @jp_period, @jp_title;
  DEALLOCATE PREPARE jp_stmt;
END$$

-- GSTR-1 summary (065 xtraGSTR1, GenerateSummary): for one sheet and month the bills ST_WHERE
-- keeps ("where ..." on billmaster, the party as accountmaster, its state as statemaster, the
-- company's state as co_state, menumaster) add up to five rows, TAX_TYPE AV (taxable value),
-- IGST, CGST, SGST and CESS, with their AMOUNT, in that order.
DROP PROCEDURE IF EXISTS `GSTR1_SUMARY`$$
CREATE PROCEDURE `GSTR1_SUMARY`(IN ST_WHERE TEXT)
BEGIN
  SET @g1_sql = CONCAT(
    'SELECT T.TAX_TYPE AS TAX_TYPE, CAST(CASE T.ID WHEN 1 THEN S.AV WHEN 2 THEN S.IGST WHEN 3 THEN S.CGST ',
    'WHEN 4 THEN S.SGST ELSE S.CESS END AS DOUBLE) AS AMOUNT FROM (',
    'SELECT IFNULL(SUM(billmaster.taxble_amt), 0) AS AV, IFNULL(SUM(billmaster.igst_amt), 0) AS IGST, ',
    'IFNULL(SUM(billmaster.cgst_amt), 0) AS CGST, IFNULL(SUM(billmaster.sgst_amt), 0) AS SGST, IFNULL(SUM(billmaster.gst_cess), 0) AS CESS ',
    'FROM billmaster LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = accountmaster.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IF(TRIM(IFNULL(ST_WHERE, '')) = '', ' WHERE (0=0) ', ST_WHERE), ') S ',
    'CROSS JOIN (SELECT 1 AS ID, ''AV'' AS TAX_TYPE UNION ALL SELECT 2, ''IGST'' UNION ALL SELECT 3, ''CGST'' ',
    'UNION ALL SELECT 4, ''SGST'' UNION ALL SELECT 5, ''CESS'') T ORDER BY T.ID');
  PREPARE g1_stmt FROM @g1_sql;
  EXECUTE g1_stmt;
  DEALLOCATE PREPARE g1_stmt;
END$$

-- GSTR-1 HSN summary (065 xtraGSTR1, GenerateSummary for the HSN sheets): one row with the
-- assessable value (ACC_VALUE) and the IGST, CGST, SGST and CESS of the bill lines (btrans) that
-- ST_WHERE keeps ("where ..." on billmaster, btrans, the party as party, menumaster).
DROP PROCEDURE IF EXISTS `GSTR1_HSN_SUMARY`$$
CREATE PROCEDURE `GSTR1_HSN_SUMARY`(IN ST_WHERE TEXT)
BEGIN
  SET @g1h_sql = CONCAT(
    'SELECT CAST(IFNULL(SUM(btrans.acc_value), 0) AS DOUBLE) AS ACC_VALUE, CAST(IFNULL(SUM(btrans.igst_amt_hsn), 0) AS DOUBLE) AS IGST, ',
    'CAST(IFNULL(SUM(btrans.cgst_amt_hsn), 0) AS DOUBLE) AS CGST, CAST(IFNULL(SUM(btrans.sgst_amt_hsn), 0) AS DOUBLE) AS SGST, ',
    'CAST(IFNULL(SUM(btrans.gst_cess_hsn), 0) AS DOUBLE) AS CESS ',
    'FROM btrans INNER JOIN billmaster ON (billmaster.TrnasID = btrans.billtransid) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IF(TRIM(IFNULL(ST_WHERE, '')) = '', ' WHERE (0=0) ', ST_WHERE));
  PREPARE g1h_stmt FROM @g1h_sql;
  EXECUTE g1h_stmt;
  DEALLOCATE PREPARE g1h_stmt;
END$$

-- GSTR-3B grid (065 xtraGST3B, Load3BData): for the bills that have a posting (garretra) that
-- ST_WHERE keeps (its condition without "where" on garretra, the bill as billmaster and
-- menumaster: period, company, menus, the GST accounts chosen, rcm), one row per book (ID: the
-- bill book account, BOOK its name, MENU_TYPE) and, when ST_SHW_RATE is '1', per GST rate
-- (GST_RATE: IGST + CGST + SGST rate of the bill; 0 otherwise), with the bills' taxable value
-- (GST_ONAMT), IGST, CGST, SGST, CESS and their sum (GST_AMT); the company's name, GSTIN
-- (coexciseno, as the company window saves it) and person, ST_YEAR as ACYEAR, ST_PERIOD as PERIOD.
DROP PROCEDURE IF EXISTS `GST_3B_GRID`$$
CREATE PROCEDURE `GST_3B_GRID`(IN ST_WHERE TEXT,
  IN ST_YEAR VARCHAR(50),
  IN ST_PERIOD VARCHAR(255),
  IN ST_SHW_RATE VARCHAR(5))
BEGIN
  SET @g3_year = ST_YEAR, @g3_period = ST_PERIOD, @g3_rate = TRIM(IFNULL(ST_SHW_RATE, '0'));
  SET @g3_sql = CONCAT(
    'SELECT billmaster.mnuAcTransID AS ID, IFNULL(book.AcName, IFNULL(menumaster.MenuDesc, SPACE(1))) AS BOOK, billmaster.MenuType AS MENU_TYPE, ',
    'CAST(IF(? = ''1'', billmaster.igst_rate + billmaster.cgst_rate + billmaster.sgst_rate, 0) AS DOUBLE) AS GST_RATE, ',
    'CAST(SUM(billmaster.taxble_amt) AS DOUBLE) AS GST_ONAMT, CAST(SUM(billmaster.igst_amt) AS DOUBLE) AS IGST, ',
    'CAST(SUM(billmaster.cgst_amt) AS DOUBLE) AS CGST, CAST(SUM(billmaster.sgst_amt) AS DOUBLE) AS SGST, CAST(SUM(billmaster.gst_cess) AS DOUBLE) AS CESS, ',
    'CAST(SUM(billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt + billmaster.gst_cess) AS DOUBLE) AS GST_AMT, ',
    'IFNULL(companymaster.coexciseno, SPACE(1)) AS COM_GSTIN, IFNULL(companymaster.coperson, SPACE(1)) AS COM_PERSON, ',
    'IFNULL(companymaster.coname, SPACE(1)) AS COM_NAME, ? AS ACYEAR, ? AS PERIOD ',
    'FROM billmaster LEFT JOIN accountmaster book ON (book.TrnasID = billmaster.mnuAcTransID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'WHERE billmaster.TrnasID IN (SELECT garretra.billid FROM garretra INNER JOIN billmaster ON (billmaster.TrnasID = garretra.billid) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = garretra.menutype) WHERE ',
    IF(TRIM(IFNULL(ST_WHERE, '')) = '', '(0=0)', ST_WHERE), ') ',
    'GROUP BY billmaster.mnuAcTransID, billmaster.MenuType, GST_RATE ORDER BY MENU_TYPE, BOOK, GST_RATE');
  PREPARE g3_stmt FROM @g3_sql;
  EXECUTE g3_stmt USING @g3_rate, @g3_year, @g3_period;
  DEALLOCATE PREPARE g3_stmt;
END$$

-- GSTR-3B charts (065 xtraGST3B, GetGSTInputData / GetGSTOutputData): one row with the IGST,
-- CGST and SGST (IGST_AMT, CGST_AMT, SGST_AMT; rcm 0) and the reverse-charge GST (RCM_AMT;
-- rcm 1) of the bills of the menus pMENUS (a condition on billmaster and menumaster) that have a
-- posting ST_WHERE keeps ("and ..." on garretra: period, company); the IGST, CGST, SGST and
-- RCM columns carry the names the chart shows.
DROP PROCEDURE IF EXISTS `GST_CHART_RUN`$$
CREATE PROCEDURE `GST_CHART_RUN`(IN ST_WHERE TEXT,
  IN pMENUS TEXT)
BEGIN
  SET @gc_sql = CONCAT(
    'SELECT ''IGST'' AS IGST, CAST(IFNULL(SUM(IF(billmaster.rcm = ''1'', 0, billmaster.igst_amt)), 0) AS DOUBLE) AS IGST_AMT, ',
    '''CGST'' AS CGST, CAST(IFNULL(SUM(IF(billmaster.rcm = ''1'', 0, billmaster.cgst_amt)), 0) AS DOUBLE) AS CGST_AMT, ',
    '''SGST'' AS SGST, CAST(IFNULL(SUM(IF(billmaster.rcm = ''1'', 0, billmaster.sgst_amt)), 0) AS DOUBLE) AS SGST_AMT, ',
    '''RCM'' AS RCM, CAST(IFNULL(SUM(IF(billmaster.rcm = ''1'', billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt, 0)), 0) AS DOUBLE) AS RCM_AMT ',
    'FROM billmaster LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'WHERE (', pMENUS, ') AND billmaster.TrnasID IN (SELECT garretra.billid FROM garretra WHERE (0=0) ', IFNULL(ST_WHERE, ''), ')');
  PREPARE gc_stmt FROM @gc_sql;
  EXECUTE gc_stmt;
  DEALLOCATE PREPARE gc_stmt;
END$$

-- Input: the purchase-side menus of the 3B input block.
DROP PROCEDURE IF EXISTS `GST_INP_CHART`$$
CREATE PROCEDURE `GST_INP_CHART`(IN ST_WHERE TEXT)
BEGIN
  CALL GST_CHART_RUN(ST_WHERE, '(billmaster.MenuType BETWEEN 101 AND 199) OR (billmaster.MenuType BETWEEN 1101 AND 1199) OR (billmaster.MenuType BETWEEN 4101 AND 4199) OR (billmaster.MenuType BETWEEN 6101 AND 6199) OR (billmaster.MenuType BETWEEN 601 AND 699)');
END$$

-- Output: the sales-side menus of the 3B output block.
DROP PROCEDURE IF EXISTS `GST_OUT_CHART`$$
CREATE PROCEDURE `GST_OUT_CHART`(IN ST_WHERE TEXT)
BEGIN
  CALL GST_CHART_RUN(ST_WHERE, '(billmaster.MenuType BETWEEN 201 AND 299) OR (billmaster.MenuType BETWEEN 701 AND 799) OR ((billmaster.MenuType BETWEEN 901 AND 999) AND (menumaster.sw_gstr1 = ''1''))');
END$$

-- ==== procedures of the GST returns jobs (begin) ====

-- GSTR-1 workbook (065 xtraGSTR1, GetData / GenerateExcelSheets): one procedure per sheet. pwhere
-- is "where (1=1) and ..." on billmaster, the party as accountmaster (acexiseno: its GSTIN), its
-- state as statemaster, the company's state as co_state and menumaster. The invoice sheets give one
-- row per bill and GST rate: the bill's GST add-less lines (bill_add_less_trans of behavior IGST,
-- CGST or SGST, as the bill screens save them) grouped on their rate, so CGST 2.5 + SGST 2.5 make
-- gst_rates 5 on the taxable value they were worked on (onamount).
DROP PROCEDURE IF EXISTS `gstr1_b2b`$$
CREATE PROCEDURE `gstr1_b2b`(IN pwhere TEXT)
BEGIN
  SET @g1b_sql = CONCAT(
    'SELECT TRIM(accountmaster.acexiseno) AS recipient_gstin, accountmaster.AcName AS recipient_name, billmaster.bill AS invoice_no, ',
    'billmaster.billdate AS invoice_date, CAST(billmaster.netamount AS DOUBLE) AS invoice_value, ',
    'CONCAT(IFNULL(statemaster.st_code, ''''), ''-'', IFNULL(statemaster.StName, '''')) AS place_of_supply, ',
    'IF(billmaster.rcm = ''1'', ''Y'', ''N'') AS reverse_charge, CAST(NULL AS DOUBLE) AS app_perc_tax, ',
    'IF(TRIM(billmaster.inv_type) = '''', ''Regular'', billmaster.inv_type) AS invoice_type, IF(accountmaster.ecomerce = ''1'', TRIM(accountmaster.acexiseno), SPACE(0)) AS ecomerce_gstin, ',
    'CAST(SUM(bill_add_less_trans.rateamount) AS DOUBLE) AS gst_rates, CAST(MAX(bill_add_less_trans.onamount) AS DOUBLE) AS taxable_value, ',
    'CAST(SUM(bill_add_less_trans.gst_cess) AS DOUBLE) AS cess_amount ',
    'FROM billmaster INNER JOIN bill_add_less_trans ON (bill_add_less_trans.billtransid = billmaster.TrnasID AND bill_add_less_trans.behavior IN (''IGST'', ''CGST'', ''SGST'')) ',
    'LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = accountmaster.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IFNULL(pwhere, ''), ' GROUP BY billmaster.TrnasID, bill_add_less_trans.rateamount ',
    'ORDER BY companymaster.coname, billmaster.billdate, LPAD(billmaster.bill, 35, ''0''), gst_rates');
  PREPARE g1b_stmt FROM @g1b_sql;
  EXECUTE g1b_stmt;
  DEALLOCATE PREPARE g1b_stmt;
END$$

-- B2CL: the large interstate bills to unregistered parties that pwhere keeps, one row per rate.
DROP PROCEDURE IF EXISTS `gstr1_b2cl`$$
CREATE PROCEDURE `gstr1_b2cl`(IN pwhere TEXT)
BEGIN
  SET @g1l_sql = CONCAT(
    'SELECT billmaster.bill AS invoice_no, billmaster.billdate AS invoice_date, CAST(billmaster.netamount AS DOUBLE) AS invoice_value, ',
    'CONCAT(IFNULL(statemaster.st_code, ''''), ''-'', IFNULL(statemaster.StName, '''')) AS place_of_supply, CAST(NULL AS DOUBLE) AS app_perc_tax, ',
    'CAST(SUM(bill_add_less_trans.rateamount) AS DOUBLE) AS gst_rates, CAST(MAX(bill_add_less_trans.onamount) AS DOUBLE) AS taxable_value, ',
    'CAST(SUM(bill_add_less_trans.gst_cess) AS DOUBLE) AS cess_amount, IF(accountmaster.ecomerce = ''1'', TRIM(accountmaster.acexiseno), SPACE(0)) AS ecomerce_gstin ',
    'FROM billmaster INNER JOIN bill_add_less_trans ON (bill_add_less_trans.billtransid = billmaster.TrnasID AND bill_add_less_trans.behavior IN (''IGST'', ''CGST'', ''SGST'')) ',
    'LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = accountmaster.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IFNULL(pwhere, ''), ' GROUP BY billmaster.TrnasID, bill_add_less_trans.rateamount ',
    'ORDER BY companymaster.coname, billmaster.billdate, LPAD(billmaster.bill, 35, ''0''), gst_rates');
  PREPARE g1l_stmt FROM @g1l_sql;
  EXECUTE g1l_stmt;
  DEALLOCATE PREPARE g1l_stmt;
END$$

-- B2CS: the other sales to unregistered parties and their notes that pwhere keeps, by place of
-- supply and rate; credit notes (701-799, 901-999) count against the sales, debit notes with them.
DROP PROCEDURE IF EXISTS `gstr1_b2cs`$$
CREATE PROCEDURE `gstr1_b2cs`(IN pwhere TEXT)
BEGIN
  SET @g1s_sql = CONCAT(
    'SELECT IF(R.ecom = '''', ''OE'', ''E'') AS e_type, R.place_of_supply, CAST(NULL AS DOUBLE) AS app_perc_tax, R.gst_rates, ',
    'CAST(SUM(R.taxable_value) AS DOUBLE) AS taxable_value, CAST(SUM(R.cess_amount) AS DOUBLE) AS cess_amount, R.ecom AS ecomerce_gstin ',
    'FROM (SELECT IF(accountmaster.ecomerce = ''1'', TRIM(accountmaster.acexiseno), SPACE(0)) AS ecom, CONCAT(IFNULL(statemaster.st_code, ''''), ''-'', IFNULL(statemaster.StName, '''')) AS place_of_supply, ',
    'CAST(SUM(bill_add_less_trans.rateamount) AS DOUBLE) AS gst_rates, ',
    'IF((billmaster.MenuType BETWEEN 701 AND 799) OR (billmaster.MenuType BETWEEN 901 AND 999), -1, 1) * MAX(bill_add_less_trans.onamount) AS taxable_value, ',
    'IF((billmaster.MenuType BETWEEN 701 AND 799) OR (billmaster.MenuType BETWEEN 901 AND 999), -1, 1) * SUM(bill_add_less_trans.gst_cess) AS cess_amount ',
    'FROM billmaster INNER JOIN bill_add_less_trans ON (bill_add_less_trans.billtransid = billmaster.TrnasID AND bill_add_less_trans.behavior IN (''IGST'', ''CGST'', ''SGST'')) ',
    'LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = accountmaster.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IFNULL(pwhere, ''), ' GROUP BY billmaster.TrnasID, bill_add_less_trans.rateamount) R ',
    'GROUP BY R.ecom, R.place_of_supply, R.gst_rates ORDER BY R.place_of_supply, R.gst_rates, R.ecom');
  PREPARE g1s_stmt FROM @g1s_sql;
  EXECUTE g1s_stmt;
  DEALLOCATE PREPARE g1s_stmt;
END$$

-- CDNR: the credit notes (sales returns 701-799, 901-999) and debit notes (801-899) to registered
-- parties that pwhere keeps, one row per note and rate; note_type C or D.
DROP PROCEDURE IF EXISTS `gstr1_cdnr`$$
CREATE PROCEDURE `gstr1_cdnr`(IN pwhere TEXT)
BEGIN
  SET @g1c_sql = CONCAT(
    'SELECT TRIM(accountmaster.acexiseno) AS recipient_gstin, accountmaster.AcName AS recipient_name, billmaster.bill AS note_no, billmaster.billdate AS note_date, ',
    'IF(billmaster.MenuType BETWEEN 801 AND 899, ''D'', ''C'') AS note_type, ',
    'CONCAT(IFNULL(statemaster.st_code, ''''), ''-'', IFNULL(statemaster.StName, '''')) AS place_of_supply, ',
    'IF(billmaster.rcm = ''1'', ''Y'', ''N'') AS reverse_charge, IF(TRIM(billmaster.inv_type) = '''', ''Regular'', billmaster.inv_type) AS note_supply_type, ',
    'CAST(billmaster.netamount AS DOUBLE) AS note_value, CAST(NULL AS DOUBLE) AS app_perc_tax, ',
    'CAST(SUM(bill_add_less_trans.rateamount) AS DOUBLE) AS gst_rates, CAST(MAX(bill_add_less_trans.onamount) AS DOUBLE) AS taxable_value, ',
    'CAST(SUM(bill_add_less_trans.gst_cess) AS DOUBLE) AS cess_amount ',
    'FROM billmaster INNER JOIN bill_add_less_trans ON (bill_add_less_trans.billtransid = billmaster.TrnasID AND bill_add_less_trans.behavior IN (''IGST'', ''CGST'', ''SGST'')) ',
    'LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = accountmaster.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IFNULL(pwhere, ''), ' GROUP BY billmaster.TrnasID, bill_add_less_trans.rateamount ',
    'ORDER BY companymaster.coname, billmaster.billdate, LPAD(billmaster.bill, 35, ''0''), gst_rates');
  PREPARE g1c_stmt FROM @g1c_sql;
  EXECUTE g1c_stmt;
  DEALLOCATE PREPARE g1c_stmt;
END$$

-- CDNUR: the large interstate notes to unregistered parties (ur_type B2CL), one row per note and rate.
DROP PROCEDURE IF EXISTS `gstr1_cdnur`$$
CREATE PROCEDURE `gstr1_cdnur`(IN pwhere TEXT)
BEGIN
  SET @g1u_sql = CONCAT(
    'SELECT ''B2CL'' AS ur_type, billmaster.bill AS note_no, billmaster.billdate AS note_date, ',
    'IF(billmaster.MenuType BETWEEN 801 AND 899, ''D'', ''C'') AS note_type, ',
    'CONCAT(IFNULL(statemaster.st_code, ''''), ''-'', IFNULL(statemaster.StName, '''')) AS place_of_supply, ',
    'CAST(billmaster.netamount AS DOUBLE) AS note_value, CAST(NULL AS DOUBLE) AS app_perc_tax, ',
    'CAST(SUM(bill_add_less_trans.rateamount) AS DOUBLE) AS gst_rates, CAST(MAX(bill_add_less_trans.onamount) AS DOUBLE) AS taxable_value, ',
    'CAST(SUM(bill_add_less_trans.gst_cess) AS DOUBLE) AS cess_amount ',
    'FROM billmaster INNER JOIN bill_add_less_trans ON (bill_add_less_trans.billtransid = billmaster.TrnasID AND bill_add_less_trans.behavior IN (''IGST'', ''CGST'', ''SGST'')) ',
    'LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = accountmaster.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IFNULL(pwhere, ''), ' GROUP BY billmaster.TrnasID, bill_add_less_trans.rateamount ',
    'ORDER BY companymaster.coname, billmaster.billdate, LPAD(billmaster.bill, 35, ''0''), gst_rates');
  PREPARE g1u_stmt FROM @g1u_sql;
  EXECUTE g1u_stmt;
  DEALLOCATE PREPARE g1u_stmt;
END$$

-- EXP: the export sales pwhere keeps, one row per bill and rate; WPAY when IGST was charged, else
-- WOPAY. The bill keeps no port or shipping bill, so those stay empty.
DROP PROCEDURE IF EXISTS `gstr1_exp`$$
CREATE PROCEDURE `gstr1_exp`(IN pwhere TEXT)
BEGIN
  SET @g1e_sql = CONCAT(
    'SELECT IF(SUM(bill_add_less_trans.amount) <> 0, ''WPAY'', ''WOPAY'') AS export_type, billmaster.bill AS invoice_no, billmaster.billdate AS invoice_date, ',
    'CAST(billmaster.netamount AS DOUBLE) AS invoice_value, SPACE(0) AS port_code, SPACE(0) AS shipping_billno, CAST(NULL AS DATE) AS shipping_bill_date, ',
    'CAST(SUM(bill_add_less_trans.rateamount) AS DOUBLE) AS gst_rates, CAST(MAX(bill_add_less_trans.onamount) AS DOUBLE) AS taxable_value, ',
    'CAST(SUM(bill_add_less_trans.gst_cess) AS DOUBLE) AS cess_amount ',
    'FROM billmaster INNER JOIN bill_add_less_trans ON (bill_add_less_trans.billtransid = billmaster.TrnasID AND bill_add_less_trans.behavior IN (''IGST'', ''CGST'', ''SGST'')) ',
    'LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = accountmaster.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IFNULL(pwhere, ''), ' GROUP BY billmaster.TrnasID, bill_add_less_trans.rateamount ',
    'ORDER BY companymaster.coname, billmaster.billdate, LPAD(billmaster.bill, 35, ''0''), gst_rates');
  PREPARE g1e_stmt FROM @g1e_sql;
  EXECUTE g1e_stmt;
  DEALLOCATE PREPARE g1e_stmt;
END$$

-- EXEMP: the zero-taxable sales pwhere keeps, as the four rows of the sheet (inter/intra state to
-- registered/unregistered persons); their bill value counts as nil rated supply.
DROP PROCEDURE IF EXISTS `gstr1_exemp`$$
CREATE PROCEDURE `gstr1_exemp`(IN pwhere TEXT)
BEGIN
  SET @g1x_sql = CONCAT(
    'SELECT D.description, CAST(IFNULL(SUM(S.netamount), 0) AS DOUBLE) AS nill_rated_supply, CAST(0 AS DOUBLE) AS exempted, CAST(0 AS DOUBLE) AS non_gst_supply ',
    'FROM (SELECT 1 AS ID, ''Inter-State supplies to registered persons'' AS description UNION ALL ',
    'SELECT 2, ''Intra-State supplies to registered persons'' UNION ALL SELECT 3, ''Inter-State supplies to unregistered persons'' UNION ALL ',
    'SELECT 4, ''Intra-State supplies to unregistered persons'') D LEFT JOIN (',
    'SELECT billmaster.netamount, IF(LENGTH(TRIM(accountmaster.acexiseno)) = 15, 0, 2) + IF(IFNULL(co_state.st_code, '''') <> IFNULL(statemaster.st_code, ''''), 1, 2) AS ID ',
    'FROM billmaster LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = accountmaster.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IFNULL(pwhere, ''), ') S ON (S.ID = D.ID) GROUP BY D.ID, D.description ORDER BY D.ID');
  PREPARE g1x_stmt FROM @g1x_sql;
  EXECUTE g1x_stmt;
  DEALLOCATE PREPARE g1x_stmt;
END$$

-- HSN sheets: the bill lines (btrans) ST_WHERE keeps ("where ..." on billmaster, btrans, the party
-- as party, menumaster), grouped by ST_GROUPBY (on btrans.hsncode and the line's gst_rates) and
-- filtered by ST_HAVING; credit notes (701-799, 901-999) count against the sales. The unit (UQC)
-- and description come from hsnmst; PER is the lines' unit (P for pieces). ST_HSN_QTY (the
-- caller's quantity mode) picks between TOTPCS and TOTQTY on the caller's side.
DROP PROCEDURE IF EXISTS `gstr1_hsn_item`$$
CREATE PROCEDURE `gstr1_hsn_item`(IN ST_WHERE TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REPTITLE VARCHAR(255),
  IN ST_HAVING TEXT,
  IN ST_GROUPBY TEXT,
  IN ST_HSN_QTY VARCHAR(10))
BEGIN
  SET @g1h_sg = 'IF((billmaster.MenuType BETWEEN 701 AND 799) OR (billmaster.MenuType BETWEEN 901 AND 999), -1, 1)';
  SET @g1hi_sql = CONCAT(
    'SELECT btrans.hsncode AS HSN_CODE, IFNULL(MAX(hsnmst.hsndesc), SPACE(1)) AS HSNDESC, IFNULL(MAX(hsnmst.uqc), SPACE(0)) AS UQC, ',
    'CAST(SUM(', @g1h_sg, ' * btrans.pcs) AS DOUBLE) AS TOTPCS, CAST(SUM(', @g1h_sg, ' * btrans.qty) AS DOUBLE) AS TOTQTY, MAX(btrans.per) AS PER, ',
    'CAST(ROUND(SUM(', @g1h_sg, ' * (btrans.acc_value + btrans.igst_amt_hsn + btrans.cgst_amt_hsn + btrans.sgst_amt_hsn + btrans.gst_cess_hsn)), 2) AS DOUBLE) AS TOTVAL, ',
    'CAST(btrans.igst_rate_hsn + btrans.cgst_rate_hsn + btrans.sgst_rate_hsn AS DOUBLE) AS gst_rates, ',
    'CAST(SUM(', @g1h_sg, ' * btrans.acc_value) AS DOUBLE) AS TAXBLEVAL, CAST(SUM(', @g1h_sg, ' * btrans.igst_amt_hsn) AS DOUBLE) AS IGST, ',
    'CAST(SUM(', @g1h_sg, ' * btrans.cgst_amt_hsn) AS DOUBLE) AS CGST, CAST(SUM(', @g1h_sg, ' * btrans.sgst_amt_hsn) AS DOUBLE) AS SGST, ',
    'CAST(SUM(', @g1h_sg, ' * btrans.gst_cess_hsn) AS DOUBLE) AS CESS, ? AS PERIOD, ? AS REPTITLE ',
    'FROM btrans INNER JOIN billmaster ON (billmaster.TrnasID = btrans.billtransid) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'LEFT JOIN hsnmst ON (hsnmst.hsn = btrans.hsncode) ',
    IFNULL(ST_WHERE, ''), ' ',
    IF(TRIM(IFNULL(ST_GROUPBY, '')) = '', 'GROUP BY btrans.hsncode, gst_rates', ST_GROUPBY), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY LPAD(btrans.hsncode, 40, ''0''), gst_rates');
  SET @g1h_period = ST_PERIOD, @g1h_title = ST_REPTITLE;
  PREPARE g1hi_stmt FROM @g1hi_sql;
  EXECUTE g1hi_stmt USING @g1h_period, @g1h_title;
  DEALLOCATE PREPARE g1hi_stmt;
END$$

-- DOCS sheet (and the GSTR-1 bill list): one row per bill ST_WHERE keeps ("where ..." on billmaster,
-- its add-less lines as bill_add_less_trans and addless_master, the party as accountmaster,
-- menumaster), grouped by ST_GROUPBY, filtered by ST_HAVING, in ST_ORDER order: bill number (BNO),
-- menu type (MENU_TPE), party and GSTIN, bill value (NETAMT), taxable value (TAMT), taxes and cess.
DROP PROCEDURE IF EXISTS `gstr1_bill`$$
CREATE PROCEDURE `gstr1_bill`(IN ST_WHERE TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REPTITLE VARCHAR(255),
  IN ST_HAVING TEXT,
  IN ST_GROUPBY TEXT,
  IN ST_ORDERBY TEXT)
BEGIN
  SET @g1d_sql = CONCAT(
    'SELECT billmaster.TrnasID AS BILLID, billmaster.bill AS BNO, billmaster.billdate AS BDATE, billmaster.MenuType AS MENU_TPE, ',
    'accountmaster.AcName AS PARTY, TRIM(accountmaster.acexiseno) AS PARTY_GSTIN, companymaster.coname AS CONAME, ',
    'CAST(billmaster.netamount AS DOUBLE) AS NETAMT, CAST(billmaster.taxble_amt AS DOUBLE) AS TAMT, CAST(billmaster.igst_amt AS DOUBLE) AS IGST, ',
    'CAST(billmaster.cgst_amt AS DOUBLE) AS CGST, CAST(billmaster.sgst_amt AS DOUBLE) AS SGST, CAST(billmaster.gst_cess AS DOUBLE) AS CESS, ',
    '? AS PERIOD, ? AS REPTITLE ',
    'FROM billmaster LEFT JOIN bill_add_less_trans ON (bill_add_less_trans.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN addless_master ON (addless_master.TrnasID = bill_add_less_trans.altransid) ',
    'LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IFNULL(ST_WHERE, ''), ' ',
    IF(TRIM(IFNULL(ST_GROUPBY, '')) = '', 'GROUP BY billmaster.TrnasID', ST_GROUPBY), ' ', IFNULL(ST_HAVING, ''), ' ',
    IF(TRIM(IFNULL(ST_ORDERBY, '')) = '', 'ORDER BY billmaster.MenuType, LPAD(billmaster.bill, 35, ''0'')', ST_ORDERBY));
  SET @g1d_period = ST_PERIOD, @g1d_title = ST_REPTITLE;
  PREPARE g1d_stmt FROM @g1d_sql;
  EXECUTE g1d_stmt USING @g1d_period, @g1d_title;
  DEALLOCATE PREPARE g1d_stmt;
END$$

-- GSTR-3B table 3.2 (065 xtraGST3B, Get3BInterStateSupplyData, printed beside the 3B grid): the
-- interstate sales and credit notes with IGST, to unregistered parties or composition dealers
-- (accountmaster.gst_compo), of the bills that have a posting ST_WHERE keeps ("and ..." on garretra:
-- period, company, GST accounts); per place of supply and kind, taxable value and IGST, the notes
-- counting against the sales.
DROP PROCEDURE IF EXISTS `gst_3b_intr_supply`$$
CREATE PROCEDURE `gst_3b_intr_supply`(IN ST_WHERE TEXT)
BEGIN
  SET @g3s_sg = 'IF((billmaster.MenuType BETWEEN 701 AND 799) OR (billmaster.MenuType BETWEEN 901 AND 999), -1, 1)';
  SET @g3s_sql = CONCAT(
    'SELECT CONCAT(IFNULL(statemaster.st_code, ''''), ''-'', IFNULL(statemaster.StName, '''')) AS PLACE_OF_SUPPLY, ',
    'IF(LENGTH(TRIM(accountmaster.acexiseno)) = 15, ''COMPOSITION'', ''UNREGISTERED'') AS SUPPLY_TYPE, ',
    'CAST(SUM(', @g3s_sg, ' * billmaster.taxble_amt) AS DOUBLE) AS TAXABLE_VALUE, CAST(SUM(', @g3s_sg, ' * billmaster.igst_amt) AS DOUBLE) AS IGST ',
    'FROM billmaster LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = accountmaster.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'WHERE ((billmaster.MenuType BETWEEN 201 AND 299) OR (billmaster.MenuType BETWEEN 701 AND 799) OR ((billmaster.MenuType BETWEEN 901 AND 999) AND (menumaster.sw_gstr1 = ''1''))) ',
    'AND (billmaster.igst_amt <> 0) AND (IFNULL(co_state.st_code, '''') <> IFNULL(statemaster.st_code, '''')) ',
    'AND ((LENGTH(TRIM(accountmaster.acexiseno)) <> 15) OR (accountmaster.gst_compo > 0)) ',
    'AND billmaster.TrnasID IN (SELECT garretra.billid FROM garretra WHERE (0=0) ', IFNULL(ST_WHERE, ''), ') ',
    'GROUP BY PLACE_OF_SUPPLY, SUPPLY_TYPE ORDER BY PLACE_OF_SUPPLY, SUPPLY_TYPE');
  PREPARE g3s_stmt FROM @g3s_sql;
  EXECUTE g3s_stmt;
  DEALLOCATE PREPARE g3s_stmt;
END$$

-- e-Invoice offline workbook (065 XtraE_Invoice_Offline, WriteEInvoice): the header row of bill
-- pbill_id for the "eInvoice" sheet: supply type (B2B, SEZWP/SEZWOP, EXPWP/EXPWOP, DEXP from the
-- bill's invoice type), document type INV, CRN (701-799, 901-999) or DBN (801-899), the buyer (the
-- party, its GSTIN or URP, its state code as place of supply), the bill's taxes and value; what the
-- bill adds beyond its taxable value and taxes is its round off.
DROP PROCEDURE IF EXISTS `einvoice_invoice_offline`$$
CREATE PROCEDURE `einvoice_invoice_offline`(IN pbill_id INT)
BEGIN
  SELECT CASE WHEN UPPER(billmaster.inv_type) LIKE 'SEZ%WITHOUT%' THEN 'SEZWOP' WHEN UPPER(billmaster.inv_type) LIKE 'SEZ%' THEN 'SEZWP'
      WHEN UPPER(billmaster.inv_type) LIKE 'EXPORT%WITHOUT%' THEN 'EXPWOP' WHEN UPPER(billmaster.inv_type) LIKE 'EXPORT%' THEN 'EXPWP'
      WHEN UPPER(billmaster.inv_type) LIKE 'DEEMED%' THEN 'DEXP' ELSE 'B2B' END AS supply_type,
    IF(billmaster.rcm = '1', 'Y', 'N') AS reverse_charge, SPACE(0) AS ecomerce_gstin, 'N' AS igst_on_intra,
    CASE WHEN billmaster.MenuType BETWEEN 801 AND 899 THEN 'DBN' WHEN (billmaster.MenuType BETWEEN 701 AND 799) OR (billmaster.MenuType BETWEEN 901 AND 999) THEN 'CRN' ELSE 'INV' END AS doc_type,
    billmaster.bill AS doc_no, billmaster.billdate AS doc_date,
    IF(LENGTH(TRIM(IFNULL(accountmaster.acexiseno, ''))) = 15, TRIM(accountmaster.acexiseno), 'URP') AS buyer_gstin,
    IFNULL(accountmaster.AcName, SPACE(0)) AS buyer_name, IFNULL(statemaster.st_code, SPACE(0)) AS buyer_pos,
    TRIM(CONCAT(IFNULL(accountmaster.acflatno, ''), ' ', IFNULL(accountmaster.acstreetrd, ''))) AS buyer_add1, IFNULL(accountmaster.acothers, SPACE(0)) AS buyer_add2,
    IFNULL(accountmaster.cityname, SPACE(0)) AS buyer_loca, CAST(IFNULL(NULLIF(TRIM(accountmaster.acpin), ''), '0') AS UNSIGNED) AS buyer_pin,
    IFNULL(statemaster.st_code, SPACE(0)) AS buyer_state,
    CAST(billmaster.taxble_amt AS DOUBLE) AS taxable_value, CAST(billmaster.sgst_amt AS DOUBLE) AS sgst_amt, CAST(billmaster.cgst_amt AS DOUBLE) AS cgst_amt,
    CAST(billmaster.igst_amt AS DOUBLE) AS igst_amt, CAST(billmaster.gst_cess AS DOUBLE) AS cess_amt, CAST(0 AS DOUBLE) AS dis_amt,
    CAST(ROUND(billmaster.netamount - (billmaster.taxble_amt + billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt + billmaster.gst_cess), 2) AS DOUBLE) AS round_off,
    CAST(billmaster.netamount AS DOUBLE) AS invoice_value
  FROM billmaster LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID)
    LEFT JOIN statemaster ON (statemaster.TrnasID = accountmaster.AcState)
  WHERE billmaster.TrnasID = pbill_id;
END$$

-- e-Invoice offline workbook, "Items" sheet (WriteItems): one row per line (btrans) of bill
-- pbill_id in line order: the item, its HSN and unit (hsnmst.uqc, else the line's unit), quantity,
-- rate, amount, discount, taxable value, GST rate and taxes, cess, and the line total with taxes.
DROP PROCEDURE IF EXISTS `einvoice_items_offline`$$
CREATE PROCEDURE `einvoice_items_offline`(IN pbill_id INT)
BEGIN
  SELECT CASE WHEN billmaster.MenuType BETWEEN 801 AND 899 THEN 'DBN' WHEN (billmaster.MenuType BETWEEN 701 AND 799) OR (billmaster.MenuType BETWEEN 901 AND 999) THEN 'CRN' ELSE 'INV' END AS doc_type,
    billmaster.bill AS doc_no, billmaster.billdate AS doc_date, btrans.srno AS slno, btrans.item AS descriptn, 'N' AS is_service,
    btrans.hsncode AS hsn_code, btrans.barcode AS barcode, CAST(btrans.qty AS DOUBLE) AS quantity, CAST(0 AS DOUBLE) AS free_qty,
    UPPER(IF(TRIM(IFNULL(hsnmst.uqc, '')) <> '', SUBSTRING_INDEX(hsnmst.uqc, '-', 1), btrans.per)) AS unit,
    CAST(btrans.rate AS DOUBLE) AS unit_price, CAST(btrans.amount AS DOUBLE) AS gross_amt, CAST(btrans.itmdisc AS DOUBLE) AS discount,
    CAST(0 AS DOUBLE) AS pre_tax_value, CAST(btrans.acc_value AS DOUBLE) AS taxable_amt,
    CAST(btrans.igst_rate + btrans.cgst_rate + btrans.sgst_rate AS DOUBLE) AS gst_rate, CAST(btrans.sgst_amt AS DOUBLE) AS sgstamt,
    CAST(btrans.cgst_amt AS DOUBLE) AS cgstamt, CAST(btrans.igst_amt AS DOUBLE) AS igstamt, CAST(btrans.gst_cess_rate AS DOUBLE) AS cess_rate,
    CAST(btrans.gst_cess AS DOUBLE) AS cess_amt, CAST(0 AS DOUBLE) AS cess_non_advl, CAST(0 AS DOUBLE) AS state_cess, CAST(0 AS DOUBLE) AS state_cess_advl,
    CAST(0 AS DOUBLE) AS state_cess_non_advl, CAST(0 AS DOUBLE) AS other_chrgs,
    CAST(ROUND(btrans.acc_value + btrans.igst_amt + btrans.cgst_amt + btrans.sgst_amt + btrans.gst_cess, 2) AS DOUBLE) AS item_total
  FROM btrans INNER JOIN billmaster ON (billmaster.TrnasID = btrans.billtransid)
    LEFT JOIN hsnmst ON (hsnmst.hsn = btrans.hsncode)
  WHERE btrans.billtransid = pbill_id
  ORDER BY btrans.srno;
END$$

-- GSTR-2 workbook (065 xtraGSTR2, GetData): the purchase bills and notes ST_WHERE keeps ("and ..."
-- on billmaster, the supplier as party, menumaster), one row per bill and GST rate (ALRATE: the IGST
-- rate or CGST + SGST) as ST_GROUPBY groups them ("group by billmaster.trnasid,alrate"), filtered by
-- ST_HAVING: the supplier's GSTIN and name, bill number and date, value, place of supply (the
-- company's state), reverse charge, taxable value and taxes of that rate, all taken as eligible
-- input-tax credit (ELIG_ITC Inputs, the ITC columns equal to the taxes).
DROP PROCEDURE IF EXISTS `gstr2_bill`$$
CREATE PROCEDURE `gstr2_bill`(IN ST_WHERE TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REPTITLE VARCHAR(255),
  IN ST_HAVING TEXT,
  IN ST_GROUPBY TEXT)
BEGIN
  SET @g2b_sql = CONCAT(
    'SELECT billmaster.TrnasID AS BILLID, TRIM(party.acexiseno) AS PARTY_GSTIN, party.AcName AS PARTY_NAME, billmaster.bill AS BNO, billmaster.billdate AS BDT, ',
    'CAST(billmaster.netamount AS DOUBLE) AS NETAMT, CONCAT(IFNULL(co_state.st_code, ''''), ''-'', IFNULL(co_state.StName, '''')) AS POS, ',
    'IF(billmaster.rcm = ''1'', ''Y'', ''N'') AS RCM, IF(TRIM(billmaster.inv_type) = '''', ''Regular'', billmaster.inv_type) AS INV_TYPE, ',
    'IF(IFNULL(co_state.st_code, '''') <> IFNULL(statemaster.st_code, ''''), ''Inter State'', ''Intra State'') AS SUPLY_TYPE, ',
    'CAST(gstl.alrate AS DOUBLE) AS ALRATE, CAST(MAX(gstl.onamount) AS DOUBLE) AS TAMT, CAST(SUM(gstl.igst) AS DOUBLE) AS IGST, ',
    'CAST(SUM(gstl.cgst) AS DOUBLE) AS CGST, CAST(SUM(gstl.sgst) AS DOUBLE) AS SGST, CAST(SUM(gstl.cess) AS DOUBLE) AS CESS, ''Inputs'' AS ELIG_ITC, ',
    'CAST(SUM(gstl.igst) AS DOUBLE) AS IGST_ITC, CAST(SUM(gstl.cgst) AS DOUBLE) AS CGST_ITC, CAST(SUM(gstl.sgst) AS DOUBLE) AS SGST_ITC, ',
    'CAST(SUM(gstl.cess) AS DOUBLE) AS CESS_ITC, ? AS PERIOD, ? AS REPTITLE ',
    'FROM billmaster INNER JOIN (SELECT billtransid, IF(behavior = ''IGST'', rateamount, 2 * rateamount) AS alrate, onamount, ',
    'IF(behavior = ''IGST'', amount, 0) AS igst, IF(behavior = ''CGST'', amount, 0) AS cgst, IF(behavior = ''SGST'', amount, 0) AS sgst, gst_cess AS cess ',
    'FROM bill_add_less_trans WHERE behavior IN (''IGST'', ''CGST'', ''SGST'')) gstl ON (gstl.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = party.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'WHERE (1=1) ', IFNULL(ST_WHERE, ''), ' ',
    IF(TRIM(IFNULL(ST_GROUPBY, '')) = '', 'GROUP BY billmaster.TrnasID, alrate', ST_GROUPBY), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY billmaster.billdate, LPAD(billmaster.bill, 35, ''0''), ALRATE');
  SET @g2b_period = ST_PERIOD, @g2b_title = ST_REPTITLE;
  PREPARE g2b_stmt FROM @g2b_sql;
  EXECUTE g2b_stmt USING @g2b_period, @g2b_title;
  DEALLOCATE PREPARE g2b_stmt;
END$$

-- GSTR-2 HSN summary (HSNSUM sheet): the purchase lines (btrans) ST_WHERE keeps, per HSN as
-- ST_GROUPBY groups them, with the taxes the lines' HSN split writes (*_hsn), as GSTR-1's HSN
-- summary reads them; returns (601-699) and debit notes (801-899) count against the purchases.
-- TOTQTY is the pieces when ST_HSN_QTY is '0', else the quantity; UQC and HSNDESC from hsnmst.
DROP PROCEDURE IF EXISTS `gstr2_hsn_item`$$
CREATE PROCEDURE `gstr2_hsn_item`(IN ST_WHERE TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REPTITLE VARCHAR(255),
  IN ST_HAVING TEXT,
  IN ST_GROUPBY TEXT,
  IN ST_HSN_QTY VARCHAR(10))
BEGIN
  SET @g2h_sg = 'IF((billmaster.MenuType BETWEEN 601 AND 699) OR (billmaster.MenuType BETWEEN 801 AND 899), -1, 1)';
  SET @g2h_sql = CONCAT(
    'SELECT btrans.hsncode AS HSN, IFNULL(MAX(hsnmst.hsndesc), SPACE(1)) AS HSNDESC, IFNULL(MAX(hsnmst.uqc), SPACE(0)) AS UQC, ',
    'CAST(SUM(', @g2h_sg, IF(TRIM(IFNULL(ST_HSN_QTY, '')) = '0', ' * btrans.pcs', ' * btrans.qty'), ') AS DOUBLE) AS TOTQTY, ',
    'CAST(ROUND(SUM(', @g2h_sg, ' * (btrans.acc_value + btrans.igst_amt_hsn + btrans.cgst_amt_hsn + btrans.sgst_amt_hsn + btrans.gst_cess_hsn)), 2) AS DOUBLE) AS TOTVAL, ',
    'CAST(SUM(', @g2h_sg, ' * btrans.acc_value) AS DOUBLE) AS TAXBLEVAL, CAST(SUM(', @g2h_sg, ' * btrans.igst_amt_hsn) AS DOUBLE) AS IGST, ',
    'CAST(SUM(', @g2h_sg, ' * btrans.cgst_amt_hsn) AS DOUBLE) AS CGST, CAST(SUM(', @g2h_sg, ' * btrans.sgst_amt_hsn) AS DOUBLE) AS SGST, ',
    'CAST(SUM(', @g2h_sg, ' * btrans.gst_cess_hsn) AS DOUBLE) AS CESS, ? AS PERIOD, ? AS REPTITLE ',
    'FROM btrans INNER JOIN billmaster ON (billmaster.TrnasID = btrans.billtransid) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'LEFT JOIN hsnmst ON (hsnmst.hsn = btrans.hsncode) ',
    'WHERE (1=1) ', IFNULL(ST_WHERE, ''), ' ',
    IF(TRIM(IFNULL(ST_GROUPBY, '')) = '', 'GROUP BY btrans.hsncode', ST_GROUPBY), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY LPAD(btrans.hsncode, 40, ''0'')');
  SET @g2h_period = ST_PERIOD, @g2h_title = ST_REPTITLE;
  PREPARE g2h_stmt FROM @g2h_sql;
  EXECUTE g2h_stmt USING @g2h_period, @g2h_title;
  DEALLOCATE PREPARE g2h_stmt;
END$$

-- GSTR-2B reconciliation (065 xtraGSTR2B, LoadPurchaseRegister): the purchase register side. B2B:
-- the purchase bills (101-199, 1101-1199, 4101-4199, 6101-6199) from registered suppliers that
-- param_where keeps (a condition on billmaster: company, g2b_flg, period), doc_type Regular: the
-- supplier's GSTIN and name, bill number and date, taxable value, taxes and their sum (taxval), the
-- bill id, its month as the imported statement keeps it (mnth "APRIL, 2025", mnthno 202504), menu type.
DROP PROCEDURE IF EXISTS `gstr2b_b2b`$$
CREATE PROCEDURE `gstr2b_b2b`(IN param_where TEXT)
BEGIN
  SET @g2bb_sql = CONCAT(
    'SELECT UPPER(TRIM(accountmaster.acexiseno)) AS gstin, accountmaster.AcName AS lname, ''Regular'' AS doc_type, billmaster.bill AS doc_no, ',
    'billmaster.billdate AS doc_dt, CAST(billmaster.taxble_amt AS DOUBLE) AS taxbleval, CAST(billmaster.igst_amt AS DOUBLE) AS igst, ',
    'CAST(billmaster.cgst_amt AS DOUBLE) AS cgst, CAST(billmaster.sgst_amt AS DOUBLE) AS sgst, CAST(billmaster.gst_cess AS DOUBLE) AS cess, ',
    'CAST(billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt + billmaster.gst_cess AS DOUBLE) AS taxval, billmaster.TrnasID AS id, ',
    'UPPER(DATE_FORMAT(billmaster.billdate, ''%M, %Y'')) AS mnth, CAST(DATE_FORMAT(billmaster.billdate, ''%Y%m'') AS UNSIGNED) AS mnthno, billmaster.MenuType AS menutype ',
    'FROM billmaster LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'WHERE ((billmaster.MenuType BETWEEN 101 AND 199) OR (billmaster.MenuType BETWEEN 1101 AND 1199) OR (billmaster.MenuType BETWEEN 4101 AND 4199) OR (billmaster.MenuType BETWEEN 6101 AND 6199)) ',
    'AND (LENGTH(TRIM(accountmaster.acexiseno)) = 15) AND (billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt <> 0) AND (',
    IF(TRIM(IFNULL(param_where, '')) = '', '1=1', param_where), ') ORDER BY billmaster.billdate, LPAD(billmaster.bill, 35, ''0'')');
  PREPARE g2bb_stmt FROM @g2bb_sql;
  EXECUTE g2bb_stmt;
  DEALLOCATE PREPARE g2bb_stmt;
END$$

-- CDNR: the purchase returns (601-699) and the suppliers' notes (901-999 credit, 801-899 debit, of
-- menus not in GSTR-1) with registered suppliers, in the same columns.
DROP PROCEDURE IF EXISTS `gstr2b_cdnr`$$
CREATE PROCEDURE `gstr2b_cdnr`(IN param_where TEXT)
BEGIN
  SET @g2bc_sql = CONCAT(
    'SELECT UPPER(TRIM(accountmaster.acexiseno)) AS gstin, accountmaster.AcName AS lname, ',
    'IF(billmaster.MenuType BETWEEN 801 AND 899, ''Debit Note'', ''Credit Note'') AS doc_type, billmaster.bill AS doc_no, ',
    'billmaster.billdate AS doc_dt, CAST(billmaster.taxble_amt AS DOUBLE) AS taxbleval, CAST(billmaster.igst_amt AS DOUBLE) AS igst, ',
    'CAST(billmaster.cgst_amt AS DOUBLE) AS cgst, CAST(billmaster.sgst_amt AS DOUBLE) AS sgst, CAST(billmaster.gst_cess AS DOUBLE) AS cess, ',
    'CAST(billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt + billmaster.gst_cess AS DOUBLE) AS taxval, billmaster.TrnasID AS id, ',
    'UPPER(DATE_FORMAT(billmaster.billdate, ''%M, %Y'')) AS mnth, CAST(DATE_FORMAT(billmaster.billdate, ''%Y%m'') AS UNSIGNED) AS mnthno, billmaster.MenuType AS menutype ',
    'FROM billmaster LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'WHERE ((billmaster.MenuType BETWEEN 601 AND 699) OR (((billmaster.MenuType BETWEEN 801 AND 899) OR (billmaster.MenuType BETWEEN 901 AND 999)) AND (IFNULL(menumaster.sw_gstr1, '''') <> ''1''))) ',
    'AND (LENGTH(TRIM(accountmaster.acexiseno)) = 15) AND (billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt <> 0) AND (',
    IF(TRIM(IFNULL(param_where, '')) = '', '1=1', param_where), ') ORDER BY billmaster.billdate, LPAD(billmaster.bill, 35, ''0'')');
  PREPARE g2bc_stmt FROM @g2bc_sql;
  EXECUTE g2bc_stmt;
  DEALLOCATE PREPARE g2bc_stmt;
END$$

-- GSTR-2B statement search (005 DataSaver, SearchExactMatch/SearchPartialMatch/SearchProbableMatch):
-- the imported 2B statement rows (gstr2b_xl) that pwhere keeps ("where ..." on its columns), in
-- their order.
DROP PROCEDURE IF EXISTS `gstr2b_match`$$
CREATE PROCEDURE `gstr2b_match`(IN pwhere TEXT)
BEGIN
  SET @g2bm_sql = CONCAT('SELECT * FROM gstr2b_xl ', IFNULL(pwhere, ''), ' ORDER BY trnasid');
  PREPARE g2bm_stmt FROM @g2bm_sql;
  EXECUTE g2bm_stmt;
  DEALLOCATE PREPARE g2bm_stmt;
END$$

-- ITC-04 workbook (065 xtraITC04, GetData), HOME and Table 4 (goods sent to a job worker): one row
-- per outward challan ST_WHERE keeps (a condition on billmaster: company, months, period, the
-- outward menus) as ST_GROUPBY groups it (default per bill), filtered by ST_HAVING: the company's
-- GSTIN and state, the job worker's GSTIN and state, challan number and date, the goods (first line's
-- description, UQC and quantity, the challan's taxable value and GST rates; the window refines them
-- from btrans).
DROP PROCEDURE IF EXISTS `itc04_mfg_to_jw`$$
CREATE PROCEDURE `itc04_mfg_to_jw`(IN ST_WHERE TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REPTITLE VARCHAR(255),
  IN ST_HAVING TEXT,
  IN ST_GROUPBY TEXT)
BEGIN
  SET @i4o_sql = CONCAT(
    'SELECT billmaster.TrnasID AS BILLID, billmaster.MenuType AS MENU_TYPE, TRIM(companymaster.coexciseno) AS COMP_GSTIN, ',
    'CONCAT(IFNULL(co_state.st_code, ''''), ''-'', IFNULL(co_state.StName, '''')) AS COMP_STATE, TRIM(party.acexiseno) AS PARTY_GSTIN, ',
    'CONCAT(IFNULL(statemaster.st_code, ''''), ''-'', IFNULL(statemaster.StName, '''')) AS PARTY_STATE, billmaster.bill AS CHALN_NO, billmaster.billdate AS CHALN_DT, ',
    '''Inputs'' AS TYPE_GOODS, UPPER(TRIM(MAX(btrans.desc1))) AS DESC_GOODS, IF(UPPER(TRIM(MAX(btrans.per))) = ''P'', ''PIECES'', ''METERS'') AS UQC, ',
    'CAST(IF(UPPER(TRIM(MAX(btrans.per))) = ''P'', SUM(btrans.pcs), SUM(btrans.qty)) AS DOUBLE) AS QTY, CAST(SUM(btrans.amount) AS DOUBLE) AS TABLE_VLUE, ',
    'CAST(billmaster.igst_rate AS DOUBLE) AS IGST_RATE, CAST(billmaster.cgst_rate AS DOUBLE) AS CGST_RATE, CAST(billmaster.sgst_rate AS DOUBLE) AS SGST_RATE, ',
    'CAST(billmaster.gst_cess AS DOUBLE) AS CESS, ? AS PERIOD, ? AS REPTITLE ',
    'FROM billmaster LEFT JOIN btrans ON (btrans.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = party.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'WHERE ', IF(TRIM(IFNULL(ST_WHERE, '')) = '', '(1=1)', ST_WHERE), ' ',
    IF(TRIM(IFNULL(ST_GROUPBY, '')) = '', 'GROUP BY billmaster.TrnasID', ST_GROUPBY), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY billmaster.billdate, LPAD(billmaster.bill, 35, ''0'')');
  SET @i4o_period = ST_PERIOD, @i4o_title = ST_REPTITLE;
  PREPARE i4o_stmt FROM @i4o_sql;
  EXECUTE i4o_stmt USING @i4o_period, @i4o_title;
  DEALLOCATE PREPARE i4o_stmt;
END$$

-- ITC-04 Table 5A (goods received back from a job worker): one row per inward challan (inw_tr_id)
-- ST_WHERE keeps (company, months, period, the inward menus), filtered by ST_HAVING (on out_date,
-- the date of the original challan its lines name in btrans.out_bill_id, else its own): the job
-- worker's GSTIN and state, the original challan's number and date, the job worker's challan
-- (PREMI_JOB_NO/DT), the goods and their consumed quantity (QTY, PCS: conqty/conpcs where saved)
-- and received quantity (ACTUL_QTY, ACTUL_PCS), the loss (SHORT_QTY).
DROP PROCEDURE IF EXISTS `itc04_jw_to_mfg`$$
CREATE PROCEDURE `itc04_jw_to_mfg`(IN ST_WHERE TEXT,
  IN ST_PERIOD VARCHAR(255),
  IN ST_REPTITLE VARCHAR(255),
  IN ST_HAVING TEXT,
  IN ST_GROUPBY TEXT)
BEGIN
  SET @i4i_sql = CONCAT(
    'SELECT billmaster.TrnasID AS BILLID, billmaster.TrnasID AS inw_tr_id, billmaster.MenuType AS MENU_TYPE, IFNULL(MAX(btrans.out_bill_id), 0) AS OUT_BILL_ID, ',
    'IFNULL(MIN(orig.billdate), billmaster.billdate) AS out_date, TRIM(companymaster.coexciseno) AS COMP_GSTIN, ',
    'CONCAT(IFNULL(co_state.st_code, ''''), ''-'', IFNULL(co_state.StName, '''')) AS COMP_STATE, TRIM(party.acexiseno) AS PARTY_GSTIN, ',
    'CONCAT(IFNULL(statemaster.st_code, ''''), ''-'', IFNULL(statemaster.StName, '''')) AS PARTY_STATE, ',
    'IFNULL(MIN(orig.bill), SPACE(0)) AS ORG_CHALN_NO, MIN(orig.billdate) AS ORG_CHALN_DT, billmaster.bill AS PREMI_JOB_NO, billmaster.billdate AS PREMI_JOB_DT, ',
    '''Goods received back from job worker'' AS NTUR_TRANS, UPPER(TRIM(MAX(btrans.desc1))) AS DESC_GOODS, ',
    'IF(UPPER(TRIM(MAX(btrans.per))) = ''P'', ''PIECES'', ''METERS'') AS UQC, MAX(btrans.per) AS PER, ',
    'CAST(SUM(IF(btrans.conpcs <> 0, btrans.conpcs, btrans.pcs)) AS DOUBLE) AS PCS, CAST(SUM(IF(btrans.conqty <> 0, btrans.conqty, btrans.qty)) AS DOUBLE) AS QTY, ',
    'CAST(SUM(btrans.pcs) AS DOUBLE) AS ACTUL_PCS, CAST(SUM(btrans.qty) AS DOUBLE) AS ACTUL_QTY, CAST(SUM(btrans.short) AS DOUBLE) AS SHORT_QTY, ',
    '? AS PERIOD, ? AS REPTITLE ',
    'FROM billmaster LEFT JOIN btrans ON (btrans.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN billmaster orig ON (orig.TrnasID = btrans.out_bill_id) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = party.AcState) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState) ',
    'WHERE ', IF(TRIM(IFNULL(ST_WHERE, '')) = '', '(1=1)', ST_WHERE), ' ',
    IF(TRIM(IFNULL(ST_GROUPBY, '')) = '', 'GROUP BY inw_tr_id', ST_GROUPBY), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY billmaster.billdate, LPAD(billmaster.bill, 35, ''0'')');
  SET @i4i_period = ST_PERIOD, @i4i_title = ST_REPTITLE;
  PREPARE i4i_stmt FROM @i4i_sql;
  EXECUTE i4i_stmt USING @i4i_period, @i4i_title;
  DEALLOCATE PREPARE i4i_stmt;
END$$

-- GSTR-9 annual return (065 xtraGSTR9, GetGSTRData), table 4 (outward supplies): for the bills
-- ST_WHERE keeps ("and ..." on billmaster: company, months, period) one row per row of the table
-- (row_index): A sales to unregistered persons, B to registered persons, C exports, D SEZ supplies
-- with payment, E deemed exports, G inward supplies on reverse charge, I credit notes, J debit
-- notes; with their taxable value and taxes.
DROP PROCEDURE IF EXISTS `gstr9_4outward`$$
CREATE PROCEDURE `gstr9_4outward`(IN ST_WHERE TEXT)
BEGIN
  SET @g94_sql = CONCAT(
    'SELECT row_index, CAST(SUM(taxble_amt) AS DOUBLE) AS taxble_amt, CAST(SUM(cgst_amt) AS DOUBLE) AS cgst_amt, CAST(SUM(sgst_amt) AS DOUBLE) AS sgst_amt, ',
    'CAST(SUM(igst_amt) AS DOUBLE) AS igst_amt, CAST(SUM(gst_cess) AS DOUBLE) AS gst_cess FROM (',
    'SELECT CASE WHEN billmaster.MenuType BETWEEN 201 AND 299 THEN ',
    '(CASE WHEN UPPER(billmaster.inv_type) LIKE ''EXPORT%'' THEN ''C'' WHEN UPPER(billmaster.inv_type) LIKE ''SEZ%WITHOUT%'' THEN NULL ',
    'WHEN UPPER(billmaster.inv_type) LIKE ''SEZ%'' THEN ''D'' WHEN UPPER(billmaster.inv_type) LIKE ''DEEMED%'' THEN ''E'' ',
    'WHEN LENGTH(TRIM(accountmaster.acexiseno)) = 15 THEN ''B'' ELSE ''A'' END) ',
    'WHEN ((billmaster.MenuType BETWEEN 101 AND 199) OR (billmaster.MenuType BETWEEN 1101 AND 1199) OR (billmaster.MenuType BETWEEN 4101 AND 4199)) AND (billmaster.rcm = ''1'') THEN ''G'' ',
    'WHEN (billmaster.MenuType BETWEEN 701 AND 799) OR ((billmaster.MenuType BETWEEN 901 AND 999) AND (menumaster.sw_gstr1 = ''1'')) THEN ''I'' ',
    'WHEN (billmaster.MenuType BETWEEN 801 AND 899) AND (menumaster.sw_gstr1 = ''1'') THEN ''J'' END AS row_index, ',
    'billmaster.taxble_amt, billmaster.cgst_amt, billmaster.sgst_amt, billmaster.igst_amt, billmaster.gst_cess ',
    'FROM billmaster LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'WHERE (1=1) ', IFNULL(ST_WHERE, ''), ') R WHERE row_index IS NOT NULL GROUP BY row_index ORDER BY row_index');
  PREPARE g94_stmt FROM @g94_sql;
  EXECUTE g94_stmt;
  DEALLOCATE PREPARE g94_stmt;
END$$

-- GSTR-9 table 6 (input tax credit availed): one row with the taxes of the purchase bills ST_WHERE
-- keeps ("and ..." on billmaster: company, months, period, the purchase menus) as credit on inputs
-- (inpu_*); the bills keep no mark for capital goods or input services, so those (cgds_*, iser_*)
-- stay 0.
DROP PROCEDURE IF EXISTS `gstr9_6itc_availed`$$
CREATE PROCEDURE `gstr9_6itc_availed`(IN ST_WHERE TEXT)
BEGIN
  SET @g96_sql = CONCAT(
    'SELECT CAST(IFNULL(SUM(billmaster.cgst_amt), 0) AS DOUBLE) AS inpu_cgst_amt, CAST(IFNULL(SUM(billmaster.sgst_amt), 0) AS DOUBLE) AS inpu_sgst_amt, ',
    'CAST(IFNULL(SUM(billmaster.igst_amt), 0) AS DOUBLE) AS inpu_igst_amt, CAST(IFNULL(SUM(billmaster.gst_cess), 0) AS DOUBLE) AS inpu_gst_cess, ',
    'CAST(0 AS DOUBLE) AS cgds_cgst_amt, CAST(0 AS DOUBLE) AS cgds_sgst_amt, CAST(0 AS DOUBLE) AS cgds_igst_amt, CAST(0 AS DOUBLE) AS cgds_gst_cess, ',
    'CAST(0 AS DOUBLE) AS iser_cgst_amt, CAST(0 AS DOUBLE) AS iser_sgst_amt, CAST(0 AS DOUBLE) AS iser_igst_amt, CAST(0 AS DOUBLE) AS iser_gst_cess ',
    'FROM billmaster LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'WHERE (IFNULL(billmaster.rcm, '''') <> ''1'') ', IFNULL(ST_WHERE, ''));
  PREPARE g96_stmt FROM @g96_sql;
  EXECUTE g96_stmt;
  DEALLOCATE PREPARE g96_stmt;
END$$

-- GSTR-9 table 6, the debit notes and purchase returns ST_WHERE keeps ("and ..." on billmaster and
-- menumaster): one row with their taxes (inpu_*), which the window takes off the credit on inputs.
DROP PROCEDURE IF EXISTS `gstr9_6itc_drnote`$$
CREATE PROCEDURE `gstr9_6itc_drnote`(IN ST_WHERE TEXT)
BEGIN
  SET @g9d_sql = CONCAT(
    'SELECT CAST(IFNULL(SUM(billmaster.cgst_amt), 0) AS DOUBLE) AS inpu_cgst_amt, CAST(IFNULL(SUM(billmaster.sgst_amt), 0) AS DOUBLE) AS inpu_sgst_amt, ',
    'CAST(IFNULL(SUM(billmaster.igst_amt), 0) AS DOUBLE) AS inpu_igst_amt, CAST(IFNULL(SUM(billmaster.gst_cess), 0) AS DOUBLE) AS inpu_gst_cess ',
    'FROM billmaster LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'WHERE (1=1) ', IFNULL(ST_WHERE, ''));
  PREPARE g9d_stmt FROM @g9d_sql;
  EXECUTE g9d_stmt;
  DEALLOCATE PREPARE g9d_stmt;
END$$

-- GSTR-9 table 17 (HSN of outward supplies): the lines (btrans) of the sales (201-299) and of the
-- notes of GSTR-1 (credit notes 701-799 and 901-999 against them, debit notes 801-899 with them)
-- ST_WHERE keeps ("and ..." on billmaster: company, months, period), per HSN and GST rate: the
-- description and UQC (hsnmst), the quantity as st_uqc asks (PIECES: pieces, QTY: quantity,
-- UNIT-WISE: pieces for lines kept in pieces, else quantity, UQC: quantity in the HSN's UQC),
-- taxable value, rate and taxes.
DROP PROCEDURE IF EXISTS `gstr9_hsn_outward`$$
CREATE PROCEDURE `gstr9_hsn_outward`(IN st_where TEXT,
  IN st_uqc VARCHAR(50))
BEGIN
  SET @g9o_sg = 'IF((billmaster.MenuType BETWEEN 701 AND 799) OR (billmaster.MenuType BETWEEN 901 AND 999), -1, 1)';
  SET @g9o_sql = CONCAT(
    'SELECT btrans.hsncode AS hsncode, IFNULL(MAX(hsnmst.hsndesc), SPACE(1)) AS desciption, ',
    CASE UPPER(TRIM(IFNULL(st_uqc, ''))) WHEN 'PIECES' THEN '''PCS-PIECES''' WHEN 'QTY' THEN '''MTR-METERS'''
      WHEN 'UNIT-WISE' THEN 'IF(UPPER(TRIM(MAX(btrans.per))) = ''P'', ''PCS-PIECES'', ''MTR-METERS'')' ELSE 'IFNULL(MAX(hsnmst.uqc), SPACE(0))' END, ' AS uqc, ',
    'CAST(SUM(', @g9o_sg, ' * ', CASE UPPER(TRIM(IFNULL(st_uqc, ''))) WHEN 'PIECES' THEN 'btrans.pcs'
      WHEN 'UNIT-WISE' THEN 'IF(UPPER(TRIM(btrans.per)) = ''P'', btrans.pcs, btrans.qty)' ELSE 'btrans.qty' END, ') AS DOUBLE) AS total_quantity, ',
    'CAST(SUM(', @g9o_sg, ' * btrans.acc_value) AS DOUBLE) AS taxble_amt, ''N'' AS conce_rate_tax, ',
    'CAST(btrans.igst_rate_hsn + btrans.cgst_rate_hsn + btrans.sgst_rate_hsn AS DOUBLE) AS rate_of_tax, CAST(SUM(', @g9o_sg, ' * btrans.igst_amt_hsn) AS DOUBLE) AS igst_amt, ',
    'CAST(SUM(', @g9o_sg, ' * btrans.cgst_amt_hsn) AS DOUBLE) AS cgst_amt, CAST(SUM(', @g9o_sg, ' * btrans.sgst_amt_hsn) AS DOUBLE) AS sgst_amt, ',
    'CAST(SUM(', @g9o_sg, ' * btrans.gst_cess_hsn) AS DOUBLE) AS cess_amt ',
    'FROM btrans INNER JOIN billmaster ON (billmaster.TrnasID = btrans.billtransid) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'LEFT JOIN hsnmst ON (hsnmst.hsn = btrans.hsncode) ',
    'WHERE ((billmaster.MenuType BETWEEN 201 AND 299) OR (billmaster.MenuType BETWEEN 701 AND 799) ',
    'OR (((billmaster.MenuType BETWEEN 801 AND 899) OR (billmaster.MenuType BETWEEN 901 AND 999)) AND (menumaster.sw_gstr1 = ''1''))) ',
    'AND (btrans.acc_value <> 0) ', IFNULL(st_where, ''),
    ' GROUP BY btrans.hsncode, rate_of_tax ORDER BY LPAD(btrans.hsncode, 40, ''0''), rate_of_tax');
  PREPARE g9o_stmt FROM @g9o_sql;
  EXECUTE g9o_stmt;
  DEALLOCATE PREPARE g9o_stmt;
END$$

-- GSTR-9 table 18 (HSN of inward supplies): as table 17 for the purchase lines (101-199, 1101-1199,
-- 4101-4199, and the job-work inward 6101-6199 when st_hndinw is '1'), the purchase returns
-- (601-699) and debit notes not in GSTR-1 (801-899) counting against them.
DROP PROCEDURE IF EXISTS `gstr9_hsn_inward`$$
CREATE PROCEDURE `gstr9_hsn_inward`(IN st_where TEXT,
  IN st_uqc VARCHAR(50),
  IN st_hndinw VARCHAR(5))
BEGIN
  SET @g9i_sg = 'IF((billmaster.MenuType BETWEEN 601 AND 699) OR (billmaster.MenuType BETWEEN 801 AND 899), -1, 1)';
  SET @g9i_sql = CONCAT(
    'SELECT btrans.hsncode AS hsncode, IFNULL(MAX(hsnmst.hsndesc), SPACE(1)) AS desciption, ',
    CASE UPPER(TRIM(IFNULL(st_uqc, ''))) WHEN 'PIECES' THEN '''PCS-PIECES''' WHEN 'QTY' THEN '''MTR-METERS'''
      WHEN 'UNIT-WISE' THEN 'IF(UPPER(TRIM(MAX(btrans.per))) = ''P'', ''PCS-PIECES'', ''MTR-METERS'')' ELSE 'IFNULL(MAX(hsnmst.uqc), SPACE(0))' END, ' AS uqc, ',
    'CAST(SUM(', @g9i_sg, ' * ', CASE UPPER(TRIM(IFNULL(st_uqc, ''))) WHEN 'PIECES' THEN 'btrans.pcs'
      WHEN 'UNIT-WISE' THEN 'IF(UPPER(TRIM(btrans.per)) = ''P'', btrans.pcs, btrans.qty)' ELSE 'btrans.qty' END, ') AS DOUBLE) AS total_quantity, ',
    'CAST(SUM(', @g9i_sg, ' * btrans.acc_value) AS DOUBLE) AS taxble_amt, ''N'' AS conce_rate_tax, ',
    'CAST(btrans.igst_rate_hsn + btrans.cgst_rate_hsn + btrans.sgst_rate_hsn AS DOUBLE) AS rate_of_tax, CAST(SUM(', @g9i_sg, ' * btrans.igst_amt_hsn) AS DOUBLE) AS igst_amt, ',
    'CAST(SUM(', @g9i_sg, ' * btrans.cgst_amt_hsn) AS DOUBLE) AS cgst_amt, CAST(SUM(', @g9i_sg, ' * btrans.sgst_amt_hsn) AS DOUBLE) AS sgst_amt, ',
    'CAST(SUM(', @g9i_sg, ' * btrans.gst_cess_hsn) AS DOUBLE) AS cess_amt ',
    'FROM btrans INNER JOIN billmaster ON (billmaster.TrnasID = btrans.billtransid) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'LEFT JOIN hsnmst ON (hsnmst.hsn = btrans.hsncode) ',
    'WHERE ((billmaster.MenuType BETWEEN 101 AND 199) OR (billmaster.MenuType BETWEEN 1101 AND 1199) OR (billmaster.MenuType BETWEEN 4101 AND 4199) ',
    IF(TRIM(IFNULL(st_hndinw, '')) = '1', 'OR (billmaster.MenuType BETWEEN 6101 AND 6199) ', ''),
    'OR (billmaster.MenuType BETWEEN 601 AND 699) OR ((billmaster.MenuType BETWEEN 801 AND 899) AND (IFNULL(menumaster.sw_gstr1, '''') <> ''1''))) ',
    'AND (btrans.acc_value <> 0) ', IFNULL(st_where, ''),
    ' GROUP BY btrans.hsncode, rate_of_tax ORDER BY LPAD(btrans.hsncode, 40, ''0''), rate_of_tax');
  PREPARE g9i_stmt FROM @g9i_sql;
  EXECUTE g9i_stmt;
  DEALLOCATE PREPARE g9i_stmt;
END$$

-- GST refund Statement 1A and Annexure-B (065 XtraStatement1A, GetData): one row per bill pWHERE
-- keeps (a condition on billmaster and menumaster: company, period, the purchase or sales menus):
-- the company's GSTIN, the party's GSTIN and name, the kind of supply (B2B for a registered
-- party, else B2C; inward ones as Inputs), the document type (Invoice, Credit Note for returns and
-- credit notes 601-799 and 901-999, Debit Note for 801-899), number, date, first HSN, taxable value,
-- taxes and cess, and the credit they give (eligible_for_itc Yes when any tax was paid).
DROP PROCEDURE IF EXISTS `gstr_stment_1a`$$
CREATE PROCEDURE `gstr_stment_1a`(IN pWHERE TEXT)
BEGIN
  SET @g1a_sql = CONCAT(
    'SELECT TRIM(companymaster.coexciseno) AS co_gstin, TRIM(accountmaster.acexiseno) AS gstin, accountmaster.AcName AS supplier_name, ',
    'IF(LENGTH(TRIM(accountmaster.acexiseno)) = 15, ''B2B'', ''B2BUR'') AS type_of_inw_supply, ',
    'IF(LENGTH(TRIM(accountmaster.acexiseno)) = 15, ''B2B'', ''B2C'') AS type_of_out_supply, ''Inputs'' AS category_of_supplies, ',
    'CASE WHEN billmaster.MenuType BETWEEN 801 AND 899 THEN ''Debit Note'' WHEN (billmaster.MenuType BETWEEN 601 AND 799) OR (billmaster.MenuType BETWEEN 901 AND 999) THEN ''Credit Note'' ELSE ''Invoice'' END AS type_of_doc, ',
    'billmaster.bill AS bill_no, billmaster.billdate AS bill_dt, ',
    '(SELECT btrans.hsncode FROM btrans WHERE btrans.billtransid = billmaster.TrnasID ORDER BY btrans.srno LIMIT 1) AS hsncode, ',
    'CAST(billmaster.taxble_amt AS DOUBLE) AS taxable_value, CAST(billmaster.igst_amt AS DOUBLE) AS igst_amt, CAST(billmaster.cgst_amt AS DOUBLE) AS cgst_amt, ',
    'CAST(billmaster.sgst_amt AS DOUBLE) AS sgst_amt, CAST(billmaster.gst_cess AS DOUBLE) AS cess, ',
    'IF(billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt + billmaster.gst_cess <> 0, ''Yes'', ''No'') AS eligible_for_itc, ',
    'CAST(billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt + billmaster.gst_cess AS DOUBLE) AS amount_of_itc ',
    'FROM billmaster LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'WHERE ', IF(TRIM(IFNULL(pWHERE, '')) = '', '(1=1)', pWHERE),
    ' ORDER BY billmaster.billdate, billmaster.MenuType, LPAD(billmaster.bill, 35, ''0'')');
  PREPARE g1a_stmt FROM @g1a_sql;
  EXECUTE g1a_stmt;
  DEALLOCATE PREPARE g1a_stmt;
END$$

-- e-Invoice online (065 XtraE_Invoice_Online, GetData, JSon.GenerateEInvoiceJSonString): the
-- invoice row of bill pbill_id: supply and document type as the offline sheet has them (INV, CRN,
-- DBN), the company as seller and dispatcher, the party as buyer (its GSTIN or URP, its state code
-- as place of supply), the consignee (billmaster.delivery, else the party) as ship-to; transaction
-- type "Bill To-Ship To" when they differ; the bill's values and round off; dates as dd/mm/yyyy.
DROP PROCEDURE IF EXISTS `einvoice_invoice`$$
CREATE PROCEDURE `einvoice_invoice`(IN pbill_id INT)
BEGIN
  SELECT CASE WHEN UPPER(billmaster.inv_type) LIKE 'SEZ%WITHOUT%' THEN 'SEZWOP' WHEN UPPER(billmaster.inv_type) LIKE 'SEZ%' THEN 'SEZWP'
      WHEN UPPER(billmaster.inv_type) LIKE 'EXPORT%WITHOUT%' THEN 'EXPWOP' WHEN UPPER(billmaster.inv_type) LIKE 'EXPORT%' THEN 'EXPWP'
      WHEN UPPER(billmaster.inv_type) LIKE 'DEEMED%' THEN 'DEXP' ELSE 'B2B' END AS supply_type,
    IF(IFNULL(billmaster.delivery, 0) > 0 AND billmaster.delivery <> billmaster.AcTrnasID, 'Bill To-Ship To', 'Regular') AS transaction_type,
    TRIM(companymaster.coexciseno) AS user_gstin, 'erp' AS data_source, IF(billmaster.rcm = '1', 'Y', 'N') AS charge_type, 'N' AS igst_on_intra,
    SPACE(0) AS ecommerce_gstin,
    CASE WHEN billmaster.MenuType BETWEEN 801 AND 899 THEN 'DBN' WHEN (billmaster.MenuType BETWEEN 701 AND 799) OR (billmaster.MenuType BETWEEN 901 AND 999) THEN 'CRN' ELSE 'INV' END AS document_type,
    billmaster.bill AS document_number, DATE_FORMAT(billmaster.billdate, '%d/%m/%Y') AS document_date,
    TRIM(companymaster.coexciseno) AS seller_gstin, companymaster.coname AS seller_legal_name, companymaster.coname AS seller_trade_name,
    TRIM(CONCAT(IFNULL(companymaster.coshopno, ''), ' ', IFNULL(companymaster.costreetrd, ''))) AS seller_address1, IFNULL(companymaster.coothers, SPACE(0)) AS seller_address2,
    IFNULL(companymaster.cityname, SPACE(0)) AS seller_location, CAST(IFNULL(companymaster.copin, 0) AS UNSIGNED) AS seller_pincode,
    IFNULL(co_state.st_code, SPACE(0)) AS seller_state_code, IFNULL(companymaster.cophone, SPACE(0)) AS seller_phone_number, IFNULL(companymaster.coemail, SPACE(0)) AS seller_email,
    IF(LENGTH(TRIM(IFNULL(party.acexiseno, ''))) = 15, TRIM(party.acexiseno), 'URP') AS buyer_gstin, IFNULL(party.AcName, SPACE(0)) AS buyer_legal_name,
    IFNULL(party.AcName, SPACE(0)) AS buyer_trade_name, TRIM(CONCAT(IFNULL(party.acflatno, ''), ' ', IFNULL(party.acstreetrd, ''))) AS buyer_address1,
    IFNULL(party.acothers, SPACE(0)) AS buyer_address2, IFNULL(party.cityname, SPACE(0)) AS buyer_location,
    CAST(IFNULL(NULLIF(TRIM(party.acpin), ''), '0') AS UNSIGNED) AS buyer_pincode, IFNULL(pstate.st_code, SPACE(0)) AS buyer_place_of_supply,
    IFNULL(pstate.st_code, SPACE(0)) AS buyer_state_code, IFNULL(party.mobile, SPACE(0)) AS buyer_phone_number, IFNULL(party.acemail, SPACE(0)) AS buyer_email,
    companymaster.coname AS disp_company_name, TRIM(CONCAT(IFNULL(companymaster.coshopno, ''), ' ', IFNULL(companymaster.costreetrd, ''))) AS disp_address1,
    IFNULL(companymaster.coothers, SPACE(0)) AS disp_address2, IFNULL(companymaster.cityname, SPACE(0)) AS disp_location,
    CAST(IFNULL(companymaster.copin, 0) AS UNSIGNED) AS disp_pincode, IFNULL(co_state.st_code, SPACE(0)) AS disp_state_code,
    IF(LENGTH(TRIM(IFNULL(cons.acexiseno, ''))) = 15, TRIM(cons.acexiseno), 'URP') AS ship_gstin, IFNULL(cons.AcName, SPACE(0)) AS ship_legal_name,
    IFNULL(cons.AcName, SPACE(0)) AS ship_trade_name, TRIM(CONCAT(IFNULL(cons.acflatno, ''), ' ', IFNULL(cons.acstreetrd, ''))) AS ship_address1,
    IFNULL(cons.acothers, SPACE(0)) AS ship_address2, IFNULL(cons.cityname, SPACE(0)) AS ship_location,
    CAST(IFNULL(NULLIF(TRIM(cons.acpin), ''), '0') AS UNSIGNED) AS ship_pincode, IFNULL(cstate.st_code, SPACE(0)) AS ship_state_code,
    IF(UPPER(billmaster.inv_type) LIKE 'EXPORT%WITHOUT%', 'Y', 'N') AS EXPW, IFNULL(billmaster.remarks, SPACE(0)) AS invoice_remarks,
    DATE_FORMAT(billmaster.billdate, '%d/%m/%Y') AS invoice_period_start_date, DATE_FORMAT(billmaster.billdate, '%d/%m/%Y') AS invoice_period_end_date,
    CAST(billmaster.taxble_amt AS DOUBLE) AS total_assessable_value, CAST(billmaster.cgst_amt AS DOUBLE) AS total_cgst_value,
    CAST(billmaster.sgst_amt AS DOUBLE) AS total_sgst_value, CAST(billmaster.igst_amt AS DOUBLE) AS total_igst_value,
    CAST(billmaster.gst_cess AS DOUBLE) AS total_cess_value, CAST(0 AS DOUBLE) AS total_cess_value_of_state, CAST(0 AS DOUBLE) AS total_discount,
    CAST(0 AS DOUBLE) AS total_other_charge, CAST(billmaster.netamount AS DOUBLE) AS total_invoice_value,
    CAST(ROUND(billmaster.netamount - (billmaster.taxble_amt + billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt + billmaster.gst_cess), 2) AS DOUBLE) AS round_off_amount,
    CAST(0 AS DOUBLE) AS total_invoice_value_additional_currency
  FROM billmaster LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID)
    LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState)
    LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID)
    LEFT JOIN statemaster pstate ON (pstate.TrnasID = party.AcState)
    LEFT JOIN accountmaster cons ON (cons.TrnasID = IF(IFNULL(billmaster.delivery, 0) > 0, billmaster.delivery, billmaster.AcTrnasID))
    LEFT JOIN statemaster cstate ON (cstate.TrnasID = cons.AcState)
  WHERE billmaster.TrnasID = pbill_id;
END$$

-- e-Invoice online, the item rows of bill pbill_id (one per btrans line, in line order): as the
-- offline Items sheet, with the line's amount before discount (total_amount), taxable value
-- (assessable_value) and total with taxes (total_item_value).
DROP PROCEDURE IF EXISTS `einvoice_items`$$
CREATE PROCEDURE `einvoice_items`(IN pbill_id INT)
BEGIN
  SELECT btrans.srno AS item_serial_number, btrans.item AS product_description, 'N' AS is_service, btrans.hsncode AS hsn_code, btrans.barcode AS bar_code,
    CAST(btrans.qty AS DOUBLE) AS quantity, CAST(0 AS DOUBLE) AS free_quantity,
    UPPER(IF(TRIM(IFNULL(hsnmst.uqc, '')) <> '', SUBSTRING_INDEX(hsnmst.uqc, '-', 1), IF(TRIM(btrans.per) = '', 'OTH', btrans.per))) AS unit,
    CAST(btrans.rate AS DOUBLE) AS unit_price, CAST(btrans.amount AS DOUBLE) AS total_amount, CAST(0 AS DOUBLE) AS pre_tax_value,
    CAST(btrans.itmdisc AS DOUBLE) AS discount, CAST(0 AS DOUBLE) AS other_charge, CAST(btrans.acc_value AS DOUBLE) AS assessable_value,
    CAST(btrans.igst_rate + btrans.cgst_rate + btrans.sgst_rate AS DOUBLE) AS gst_rate, CAST(btrans.igst_amt AS DOUBLE) AS igst_amount,
    CAST(btrans.cgst_amt AS DOUBLE) AS cgst_amount, CAST(btrans.sgst_amt AS DOUBLE) AS sgst_amount, CAST(btrans.gst_cess_rate AS DOUBLE) AS cess_rate,
    CAST(btrans.gst_cess AS DOUBLE) AS cess_amount, CAST(0 AS DOUBLE) AS cess_nonadvol_amount, CAST(0 AS DOUBLE) AS state_cess_rate,
    CAST(0 AS DOUBLE) AS state_cess_amount, CAST(0 AS DOUBLE) AS state_cess_nonadvol_amount,
    CAST(ROUND(btrans.acc_value + btrans.igst_amt + btrans.cgst_amt + btrans.sgst_amt + btrans.gst_cess, 2) AS DOUBLE) AS total_item_value
  FROM btrans LEFT JOIN hsnmst ON (hsnmst.hsn = btrans.hsncode)
  WHERE btrans.billtransid = pbill_id
  ORDER BY btrans.srno;
END$$

-- e-Way bill online (065 xtraE_Way_Online, GetInvoiceData): one row per line of bill billid, the
-- header fields repeated: the company as consignor, the party and the consignee (billmaster.delivery,
-- else the party; transaction type 2 when they differ, else 1), state names, the bill's e-way details
-- (eway: supply, sub-supply and document type, mode, distance, vehicle), its transporter
-- (transportermaster) and LR, its values (other_value: what the bill adds beyond taxable value and
-- taxes), and the line's item, HSN, quantity, unit, rates and taxable value; dates as dd/mm/yyyy.
DROP PROCEDURE IF EXISTS `json_eway_api`$$
CREATE PROCEDURE `json_eway_api`(IN billid INT)
BEGIN
  SELECT TRIM(companymaster.coexciseno) AS usergstin, IFNULL(NULLIF(TRIM(eway.sup_type), ''), 'Outward') AS supply_type,
    IFNULL(NULLIF(TRIM(eway.sub_type), ''), 'Supply') AS sub_supply_type, IFNULL(NULLIF(TRIM(eway.sub_type), ''), 'Supply') AS sub_supply_description,
    IFNULL(NULLIF(TRIM(eway.doc_type), ''), 'Tax Invoice') AS document_type, billmaster.bill AS document_number,
    DATE_FORMAT(billmaster.billdate, '%d/%m/%Y') AS document_date,
    IF(IFNULL(billmaster.delivery, 0) > 0 AND billmaster.delivery <> billmaster.AcTrnasID, 2, 1) AS transaction_type,
    TRIM(companymaster.coexciseno) AS gstin_of_consignor, companymaster.coname AS legal_name_of_consignor,
    TRIM(CONCAT(IFNULL(companymaster.coshopno, ''), ' ', IFNULL(companymaster.costreetrd, ''))) AS address1_of_consignor,
    IFNULL(companymaster.coothers, SPACE(0)) AS address2_of_consignor, IFNULL(companymaster.cityname, SPACE(0)) AS place_of_consignor,
    CAST(IFNULL(companymaster.copin, 0) AS UNSIGNED) AS pincode_of_consignor, IFNULL(co_state.StName, SPACE(0)) AS state_of_consignor,
    IFNULL(co_state.StName, SPACE(0)) AS actual_from_state_name,
    IF(LENGTH(TRIM(IFNULL(party.acexiseno, ''))) = 15, TRIM(party.acexiseno), 'URP') AS gstin_of_consignee, IFNULL(party.AcName, SPACE(0)) AS legal_name_of_consignee,
    TRIM(CONCAT(IFNULL(cons.acflatno, ''), ' ', IFNULL(cons.acstreetrd, ''))) AS address1_of_consignee, IFNULL(cons.acothers, SPACE(0)) AS address2_of_consignee,
    IFNULL(cons.cityname, SPACE(0)) AS place_of_consignee,
    CAST(IFNULL(NULLIF(TRIM(party.acpin), ''), '0') AS UNSIGNED) AS actual_party_pin, IFNULL(pstate.StName, SPACE(0)) AS actual_party_state,
    CAST(IFNULL(NULLIF(TRIM(cons.acpin), ''), '0') AS UNSIGNED) AS pincode_of_consignee, IFNULL(cstate.StName, SPACE(0)) AS state_of_supply,
    IFNULL(transportermaster.gstin, SPACE(0)) AS transporter_id, IFNULL(transportermaster.trnsname, SPACE(0)) AS transporter_name,
    IFNULL(billmaster.lrnumber, SPACE(0)) AS transporter_document_number, DATE_FORMAT(IFNULL(billmaster.lrdate, billmaster.billdate), '%d/%m/%Y') AS transporter_document_date,
    IFNULL(NULLIF(TRIM(eway.distance), ''), '0') AS transportation_distance, IFNULL(NULLIF(TRIM(eway.eway_mode), ''), 'Road') AS transportation_mode,
    'Y' AS auto_print, IFNULL(eway.vheclno, SPACE(0)) AS vehicle_number,
    CAST(ROUND(billmaster.netamount - (billmaster.taxble_amt + billmaster.igst_amt + billmaster.cgst_amt + billmaster.sgst_amt + billmaster.gst_cess), 2) AS DOUBLE) AS other_value,
    CAST(billmaster.netamount AS DOUBLE) AS total_invoice_value, CAST(billmaster.taxble_amt AS DOUBLE) AS taxable_amount,
    CAST(billmaster.cgst_amt AS DOUBLE) AS cgst_amount, CAST(billmaster.sgst_amt AS DOUBLE) AS sgst_amount, CAST(billmaster.igst_amt AS DOUBLE) AS igst_amount,
    CAST(billmaster.gst_cess AS DOUBLE) AS cess_amount, CAST(0 AS DOUBLE) AS cess_nonadvol_value, 1 AS generate_status, 'erp' AS data_source,
    CAST(billmaster.TrnasID AS CHAR) AS user_ref, SPACE(0) AS location_code, IFNULL(companymaster.coemail, SPACE(0)) AS email,
    btrans.item AS product_name, IFNULL(itemmaster.itemdesc, btrans.item) AS product_description, btrans.hsncode AS hsn_code,
    CAST(btrans.qty AS DOUBLE) AS quantity, UPPER(IF(TRIM(btrans.per) = '', 'OTH', btrans.per)) AS unit_of_product,
    CAST(btrans.cgst_rate AS DOUBLE) AS cgst_rate, CAST(btrans.sgst_rate AS DOUBLE) AS sgst_rate, CAST(btrans.igst_rate AS DOUBLE) AS igst_rate,
    CAST(btrans.gst_cess_rate AS DOUBLE) AS cess_rate, CAST(0 AS DOUBLE) AS cessNonAdvol, CAST(btrans.acc_value AS DOUBLE) AS item_taxable_amount
  FROM billmaster INNER JOIN btrans ON (btrans.billtransid = billmaster.TrnasID)
    LEFT JOIN itemmaster ON (itemmaster.TrnasID = btrans.itemcode)
    LEFT JOIN eway ON (eway.billid = billmaster.TrnasID)
    LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID)
    LEFT JOIN statemaster co_state ON (co_state.TrnasID = companymaster.CoState)
    LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID)
    LEFT JOIN statemaster pstate ON (pstate.TrnasID = party.AcState)
    LEFT JOIN accountmaster cons ON (cons.TrnasID = IF(IFNULL(billmaster.delivery, 0) > 0, billmaster.delivery, billmaster.AcTrnasID))
    LEFT JOIN statemaster cstate ON (cstate.TrnasID = cons.AcState)
    LEFT JOIN transportermaster ON (CAST(transportermaster.TrnasID AS CHAR) = billmaster.tranportrcode)
  WHERE billmaster.TrnasID = billid
  ORDER BY btrans.srno;
END$$

-- e-Way bill print (xtraE_Way_Online, Get_eway_data for eway_transport.repx): one row for bill
-- bill_id with its e-way bill (number, date, validity: eway), the company and party GSTINs and names,
-- document number and date, value, first HSN, places, transporter, LR and vehicle; uniq_no,
-- entered_dt_header, entered_by and gstin_of_recipient are filled in by the window.
DROP PROCEDURE IF EXISTS `pirnt_eway_bill`$$
CREATE PROCEDURE `pirnt_eway_bill`(IN bill_id INT)
BEGIN
  SELECT CAST(SPACE(0) AS CHAR(255)) AS uniq_no, IFNULL(eway.eway_no, SPACE(0)) AS eway_no, IFNULL(NULLIF(TRIM(eway.eway_dt), ''), DATE_FORMAT(billmaster.billdate, '%d/%m/%Y')) AS entered_dt,
    CAST(SPACE(0) AS CHAR(255)) AS entered_dt_header, IFNULL(eway.eway_vlid_dt, SPACE(0)) AS valid_upto, TRIM(companymaster.coexciseno) AS company_gstin,
    companymaster.coname AS company_name, CAST(SPACE(0) AS CHAR(255)) AS entered_by,
    IF(LENGTH(TRIM(IFNULL(party.acexiseno, ''))) = 15, TRIM(party.acexiseno), 'URP') AS recipient_gstin, IFNULL(party.AcName, SPACE(0)) AS recipient_name,
    CAST(SPACE(0) AS CHAR(255)) AS gstin_of_recipient, billmaster.bill AS document_no, billmaster.billdate AS document_date,
    IFNULL(NULLIF(TRIM(eway.doc_type), ''), 'Tax Invoice') AS document_type, CAST(billmaster.netamount AS DOUBLE) AS value_of_goods,
    (SELECT btrans.hsncode FROM btrans WHERE btrans.billtransid = billmaster.TrnasID ORDER BY btrans.srno LIMIT 1) AS hsn_code,
    CONCAT(IFNULL(eway.sup_type, 'Outward'), ' - ', IFNULL(NULLIF(TRIM(eway.sub_type), ''), 'Supply')) AS reason_for_transport,
    IFNULL(companymaster.cityname, SPACE(0)) AS place_of_dispatch, IFNULL(party.cityname, SPACE(0)) AS place_of_delivery,
    IFNULL(transportermaster.gstin, SPACE(0)) AS transporter_id, IFNULL(transportermaster.trnsname, SPACE(0)) AS transporter_name,
    IFNULL(billmaster.lrnumber, SPACE(0)) AS transporter_doc_no, billmaster.lrdate AS transporter_doc_date,
    IFNULL(NULLIF(TRIM(eway.eway_mode), ''), 'Road') AS transport_mode, IFNULL(eway.vheclno, SPACE(0)) AS vehicle_number
  FROM billmaster LEFT JOIN eway ON (eway.billid = billmaster.TrnasID)
    LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID)
    LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID)
    LEFT JOIN transportermaster ON (CAST(transportermaster.TrnasID AS CHAR) = billmaster.tranportrcode)
  WHERE billmaster.TrnasID = bill_id;
END$$

-- ==== procedures of the GST returns jobs (end) ====

-- ==== procedures of the bill and voucher print jobs (begin) ====
-- Sales bill print (082 GetData.GetInvoiceData, frmPreview SALE_INVOICE; also the sales/purchase
-- return and grey purchase return prints, and through SALE_CHALLAN etc. below): one row per item
-- line of the bill (btrans.billtransid = billmaster.trnasid as the sales pad saves them; ctrans for
-- the challans, packing slips and orders that save their lines there), each carrying the bill head, the company
-- (companymaster of billmaster.coid), the party (accountmaster of billmaster.actrnasid), the delivery
-- party (billmaster.delivery, else the party), the transporter, the e-way bill and the totals.
-- GST_AMT is the bill's IGST/CGST/SGST add/less lines, TAXBLE_AMT the amount they were worked on
-- (else the items' total). pDBPREFIX is taken as the callers pass it; the year database holds all.
DROP PROCEDURE IF EXISTS `INVOICE`$$
CREATE PROCEDURE `INVOICE`(IN pBILLID INT, IN pDBPREFIX VARCHAR(150), IN pAMTWORDS TEXT, IN pCHALNNOS TEXT)
BEGIN
  SELECT b.trnasid AS BIL_ID, b.voucherno AS BIL_VHNO, b.bill AS BIL_NO, b.billdate AS BIL_DATE,
    b.challn AS BIL_CHLN, IFNULL(pCHALNNOS, '') AS BIL_CHLN_NOS, b.menutype AS BIL_MENUTYPE,
    b.lrnumber AS BIL_LRNO, IFNULL(DATE_FORMAT(b.lrdate, '%d/%m/%Y'), '') AS BIL_LRDATE, b.caseno AS BIL_CASENO,
    b.noofcases AS BIL_NOOFCASES, b.weight AS BIL_WEIGHT, b.freight AS BIL_FREIGHT, b.paydays AS BIL_PAYDAYS,
    IFNULL(DATE_FORMAT(b.duedate, '%d/%m/%Y'), '') AS BIL_DUEDATE, b.remarks AS BIL_REMARKS, b.terms AS BIL_TERMS,
    b.orderno AS BIL_ORDERNO, IFNULL(DATE_FORMAT(b.orderdate, '%d/%m/%Y'), '') AS BIL_ORDERDATE,
    b.destination AS BIL_DESTINATION, b.godown AS BIL_GODOWN, b.lotno AS BIL_LOTNO,
    CAST(b.gamt AS DOUBLE) AS BIL_GAMT, CAST(b.netamount AS DOUBLE) AS BIL_NETAMT,
    CAST(b.tot_pcs AS DOUBLE) AS BIL_TOTPCS, CAST(b.tot_qty AS DOUBLE) AS BIL_TOTQTY,
    IFNULL(pAMTWORDS, '') AS BIL_AMTWORDS,
    CAST(IF(b.taxble_amt <> 0, b.taxble_amt, IFNULL(gst.onamt, itm.amt)) AS DOUBLE) AS TAXBLE_AMT,
    CAST(IFNULL(gst.amt, 0) AS DOUBLE) AS GST_AMT,
    CAST(IFNULL(gst.igst, 0) AS DOUBLE) AS IGST_AMT, CAST(IFNULL(gst.cgst, 0) AS DOUBLE) AS CGST_AMT,
    CAST(IFNULL(gst.sgst, 0) AS DOUBLE) AS SGST_AMT,
    c.trnasid AS CO_ID, c.coname AS CO_NAME, TRIM(CONCAT(c.coshopno, ' ', c.costreetrd)) AS CO_ADD1,
    TRIM(CONCAT(c.coothers, ' ', IFNULL(cc.cityname, ''), ' ', IFNULL(cs.stname, ''))) AS CO_ADD2,
    IFNULL(cc.cityname, '') AS CO_CITY, IFNULL(cs.stname, '') AS CO_STATE, IFNULL(cs.st_code, '') AS CO_STATE_CODE,
    CAST(c.copin AS SIGNED) AS CO_PIN, TRIM(CONCAT(c.cophone, ' ', c.comobile)) AS CO_PHONE, c.coemail AS CO_EMAIL,
    c.copan AS CO_PAN, c.costatetin AS CO_STIN, c.cocentraltin AS CO_CTIN, c.coexciseno AS CO_EXNO,
    c.bnk_detail1 AS CO_BANK1, c.bnk_detail2 AS CO_BANK2,
    b.actrnasid AS party_id, p.acname AS PARTY_NAME, TRIM(CONCAT(p.acflatno, ' ', p.acstreetrd)) AS PARTY_ADD1,
    TRIM(p.acothers) AS PARTY_ADD2, p.cityname AS PARTY_CITY, p.acpin AS PARTY_PIN, p.acstate AS PARTY_STATE,
    TRIM(CONCAT(p.acphone, ' ', p.mobile)) AS PARTY_PHONE, p.acpan AS PARTY_PAN, p.acgsttin AS PARTY_STIN,
    p.accsttin AS PARTY_CTIN, p.acexiseno AS PARTY_EXNO,
    IFNULL(d.acname, p.acname) AS DELVTO, TRIM(CONCAT(IFNULL(d.acflatno, p.acflatno), ' ', IFNULL(d.acstreetrd, p.acstreetrd))) AS DELVTO_ADD1,
    IFNULL(d.cityname, p.cityname) AS DELVTO_CITY, IFNULL(d.acstate, p.acstate) AS DELVTO_STATE,
    IFNULL(d.acpin, p.acpin) AS DELVTO_PIN, IFNULL(d.acexiseno, p.acexiseno) AS DELVTO_EXNO,
    IFNULL(brk.acname, '') AS BROKER, IFNULL(t.trnsname, '') AS TRANSPORT, IFNULL(t.gstin, '') AS TRNP_GSTIN,
    IFNULL(e.eway_no, '') AS EWAY_NO, IFNULL(e.eway_dt, '') AS EW_ENTERED_DT, IFNULL(e.vheclno, '') AS EW_VEHICLE,
    IFNULL(b.irn, '') AS IRN,
    i.srno AS SRNO, i.desc1 AS DESC1, i.desc2 AS DESC2, i.itemcode AS ITEMCODE, i.hsncode AS HSNCODE, i.per AS PER,
    CAST(i.pcs AS DOUBLE) AS PCS, CAST(i.qty AS DOUBLE) AS QTY, CAST(i.rate AS DOUBLE) AS RATE,
    CAST(i.amount AS DOUBLE) AS AMOUNT, CAST(i.disper AS DOUBLE) AS DISC_PERC, i.lotno AS LOTNO, i.batchno AS BATCHNO,
    i.desg AS DESIGN, i.cut AS CUT, i.taka AS TAKA, i.remark AS REMARK,
    CAST(i.gst_percentage AS DOUBLE) AS GST_PERC, CAST(i.gst AS DOUBLE) AS ITM_GST_AMT,
    IFNULL((SELECT GROUP_CONCAT(CONCAT_WS(';', s.srno, s.pcs, IFNULL(s.taka, ''), s.qty) ORDER BY s.srno SEPARATOR '|')
            FROM btransub s WHERE s.billid = b.trnasid AND s.itmsrno = CAST(i.srno AS CHAR)), '') AS ISUB_ENTRY
  FROM billmaster b
  INNER JOIN (SELECT trnasid, srno, desc1, desc2, itemcode, hsncode, per, pcs, qty, rate, amount, disper, lotno, batchno,
                desg, IFNULL(cut, '') AS cut, IFNULL(taka, '') AS taka, remark, gst_percentage, igst_amt + cgst_amt + sgst_amt AS gst
              FROM btrans WHERE billtransid = pBILLID
              UNION ALL
              SELECT trnasid, srno, desc1, desc2, itemcode, hsncode, per, pcs, qty, rate, amount, disper, lotno, '',
                desg, IFNULL(cut, ''), IFNULL(taka, ''), '', vatpercentage, 0
              FROM ctrans WHERE billtransid = pBILLID) i ON 1 = 1
  LEFT JOIN companymaster c ON c.trnasid = b.coid
  LEFT JOIN citymaster cc ON cc.trnasid = c.cocitycode
  LEFT JOIN statemaster cs ON cs.trnasid = c.costate
  LEFT JOIN accountmaster p ON p.trnasid = b.actrnasid
  LEFT JOIN accountmaster d ON d.trnasid = b.delivery AND b.delivery <> 0
  LEFT JOIN accountmaster brk ON brk.trnasid = b.brokercode AND b.brokercode <> 0
  LEFT JOIN transportermaster t ON t.trnasid = b.tranportrcode
  LEFT JOIN eway e ON e.billid = b.trnasid
  LEFT JOIN (SELECT SUM(amount) AS amt FROM (SELECT amount FROM btrans WHERE billtransid = pBILLID
               UNION ALL SELECT amount FROM ctrans WHERE billtransid = pBILLID) x) itm ON 1 = 1
  LEFT JOIN (SELECT SUM(amount) AS amt, MAX(onamount) AS onamt,
               SUM(IF(behavior = 'IGST', amount, 0)) AS igst, SUM(IF(behavior = 'CGST', amount, 0)) AS cgst,
               SUM(IF(behavior = 'SGST', amount, 0)) AS sgst
             FROM bill_add_less_trans WHERE billtransid = pBILLID AND ttype LIKE 'B%' AND behavior IN ('IGST', 'CGST', 'SGST')
             HAVING COUNT(*) > 0) gst ON 1 = 1
  WHERE b.trnasid = pBILLID
  ORDER BY i.srno, i.trnasid;
END$$

-- Add/less lines of a bill (table ALDATA of the invoice, challan, packing slip and job invoice
-- prints): the bill's own lines as the bill screens save them (bill_add_less_trans of ttype BILL),
-- in their order, with the add/less master's name when the line has none; AL_AMT as saved.
DROP PROCEDURE IF EXISTS `INVOICE_ADDLESS`$$
CREATE PROCEDURE `INVOICE_ADDLESS`(IN pBILLID INT)
BEGIN
  SELECT a.billtransid AS BIL_ID, a.srno AS AL_SRNO, a.altransid AS AL_ID, a.actransid AS AL_AC_ID,
    IF(TRIM(a.description) <> '', a.description, IFNULL(m.aldescptn, '')) AS AL_DESC,
    a.behavior AS AL_BEHAVIOR, CAST(a.rateamount AS DOUBLE) AS AL_RATE, CAST(a.onamount AS DOUBLE) AS AL_ONAMT,
    CAST(a.amount AS DOUBLE) AS AL_AMT, CAST(a.outputamount AS DOUBLE) AS AL_OUTPUT,
    a.remark AS AL_REMARK
  FROM bill_add_less_trans a
  LEFT JOIN addless_master m ON m.trnasid = a.altransid
  WHERE a.billtransid = pBILLID AND a.ttype LIKE 'B%'
  ORDER BY a.srno, a.trnasid;
END$$

-- Payment/receipt voucher print (082 GetData.GetReceiptPaymentVoucherData, frmPreview option
-- VOUCHER of the payment and receipt windows): RECD_TRN_ID is the voucher line (recdtrn.trnasid);
-- one row per bill it settles (recdtrn_trans of that slipid, typeitem BILL; a line settling no bill
-- gives one row with BILID 0), and one more row per add/less line worked on that bill (recdtrn_trans
-- with altransid): ALOUTPUT its add/less name in column form (upper case, spaces as _), ALAMOUNT
-- its signed amount, which comfunc.SetHorizVoucher lays out as column "_" & ALOUTPUT.
DROP PROCEDURE IF EXISTS `RECPAY_VOUCHER`$$
CREATE PROCEDURE `RECPAY_VOUCHER`(IN RECD_TRN_ID INT)
BEGIN
  SELECT r.trnasid AS VHID, r.voucherno AS VH_NO, r.transdate AS VH_DATE, r.slipno AS SLIPNO, r.mnutype AS MENUTYPE,
    CAST(r.amount AS DOUBLE) AS VH_AMOUNT, r.chq_no AS CHQ_NO, IFNULL(DATE_FORMAT(r.chq_dt, '%d/%m/%Y'), '') AS CHQ_DATE,
    r.bank AS BANK, r.remarks AS VH_REMARKS, r.mnuactransid AS BOOK_ID, IFNULL(bk.acname, '') AS BOOK_NAME,
    r.actransid AS party_id, IFNULL(p.acname, '') AS PARTY_NAME, TRIM(CONCAT(IFNULL(p.acflatno, ''), ' ', IFNULL(p.acstreetrd, ''))) AS PARTY_ADD1,
    IFNULL(p.cityname, '') AS PARTY_CITY, IFNULL(p.acgsttin, '') AS PARTY_STIN, IFNULL(p.acpan, '') AS PARTY_PAN,
    IFNULL(c.coname, '') AS CO_NAME, TRIM(CONCAT(IFNULL(c.coshopno, ''), ' ', IFNULL(c.costreetrd, ''))) AS CO_ADD1,
    TRIM(CONCAT(IFNULL(c.cophone, ''), ' ', IFNULL(c.comobile, ''))) AS CO_PHONE, IFNULL(c.costatetin, '') AS CO_STIN,
    IFNULL(t.billid, 0) AS BILID, IFNULL(t.billno, '') AS BILL_NO, IFNULL(bm.billdate, t.billorchqdate) AS BILL_DATE,
    CAST(IFNULL(t.cramount, 0) AS DOUBLE) AS BILL_AMT, CAST(IFNULL(t.dramount, r.amount) AS DOUBLE) AS PAID_AMT,
    CAST(IFNULL(t.tdsamount, 0) AS DOUBLE) AS TDS_AMT, CAST(IFNULL(t.totaldays, 0) AS DOUBLE) AS DAYS,
    CAST(IFNULL(t.balance, 0) AS DOUBLE) AS BILL_BALANCE, r.partentry AS PART_ENTRY,
    '' AS ALOUTPUT, CAST(0 AS DOUBLE) AS ALAMOUNT, IFNULL(t.srno, 0) AS SRNO, 0 AS AL_LINE
  FROM recdtrn r
  LEFT JOIN recdtrn_trans t ON t.slipid = CAST(r.trnasid AS CHAR) AND t.typeitem = 'BILL'
  LEFT JOIN billmaster bm ON bm.trnasid = t.billid
  LEFT JOIN accountmaster p ON p.trnasid = r.actransid
  LEFT JOIN accountmaster bk ON bk.trnasid = r.mnuactransid
  LEFT JOIN companymaster c ON c.trnasid = r.companyid
  WHERE r.trnasid = RECD_TRN_ID
  UNION ALL
  SELECT r.trnasid, r.voucherno, r.transdate, r.slipno, r.mnutype, CAST(r.amount AS DOUBLE), r.chq_no,
    IFNULL(DATE_FORMAT(r.chq_dt, '%d/%m/%Y'), ''), r.bank, r.remarks, r.mnuactransid, IFNULL(bk.acname, ''),
    r.actransid, IFNULL(p.acname, ''), TRIM(CONCAT(IFNULL(p.acflatno, ''), ' ', IFNULL(p.acstreetrd, ''))),
    IFNULL(p.cityname, ''), IFNULL(p.acgsttin, ''), IFNULL(p.acpan, ''),
    IFNULL(c.coname, ''), TRIM(CONCAT(IFNULL(c.coshopno, ''), ' ', IFNULL(c.costreetrd, ''))),
    TRIM(CONCAT(IFNULL(c.cophone, ''), ' ', IFNULL(c.comobile, ''))), IFNULL(c.costatetin, ''),
    a.billid, a.billno, IFNULL(bm.billdate, a.billorchqdate), CAST(0 AS DOUBLE), CAST(0 AS DOUBLE), CAST(0 AS DOUBLE),
    CAST(0 AS DOUBLE), CAST(0 AS DOUBLE), r.partentry,
    UPPER(REPLACE(TRIM(IFNULL(m.aldescptn, a.typeitem)), ' ', '_')), CAST(a.aloutput AS DOUBLE), a.srno, 1
  FROM recdtrn r
  INNER JOIN recdtrn_trans a ON a.slipid = CAST(r.trnasid AS CHAR) AND a.altransid > 0
  LEFT JOIN addless_master m ON m.trnasid = a.altransid
  LEFT JOIN billmaster bm ON bm.trnasid = a.billid
  LEFT JOIN accountmaster p ON p.trnasid = r.actransid
  LEFT JOIN accountmaster bk ON bk.trnasid = r.mnuactransid
  LEFT JOIN companymaster c ON c.trnasid = r.companyid
  WHERE r.trnasid = RECD_TRN_ID
  ORDER BY BILID, AL_LINE, SRNO;
END$$

-- The same voucher with its part payments (frmPreview PAYMENTPRNT_WITHPART / RECEIPTPRNT_WITHPART):
-- as RECPAY_VOUCHER, each bill also carrying what was paid on it before this voucher (PREV_PAID:
-- the BILL lines of other vouchers on the bill) and the RG bills an RG voucher paid (RG_BILLS).
DROP PROCEDURE IF EXISTS `RECPAY_VOUCHER_RG_PART`$$
CREATE PROCEDURE `RECPAY_VOUCHER_RG_PART`(IN RECD_TRN_ID INT)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmp_rpv_part;
  CREATE TEMPORARY TABLE tmp_rpv_part AS
  SELECT r.trnasid AS VHID, r.voucherno AS VH_NO, r.transdate AS VH_DATE, r.slipno AS SLIPNO, r.mnutype AS MENUTYPE,
    CAST(r.amount AS DOUBLE) AS VH_AMOUNT, r.chq_no AS CHQ_NO, IFNULL(DATE_FORMAT(r.chq_dt, '%d/%m/%Y'), '') AS CHQ_DATE,
    r.bank AS BANK, r.remarks AS VH_REMARKS, r.actransid AS party_id, IFNULL(p.acname, '') AS PARTY_NAME,
    IFNULL(p.cityname, '') AS PARTY_CITY, IFNULL(c.coname, '') AS CO_NAME,
    IFNULL(t.billid, 0) AS BILID, IFNULL(t.billno, '') AS BILL_NO, IFNULL(bm.billdate, t.billorchqdate) AS BILL_DATE,
    CAST(IFNULL(t.cramount, 0) AS DOUBLE) AS BILL_AMT, CAST(IFNULL(t.dramount, r.amount) AS DOUBLE) AS PAID_AMT,
    CAST(IFNULL(t.balance, 0) AS DOUBLE) AS BILL_BALANCE, r.partentry AS PART_ENTRY,
    CAST(IFNULL((SELECT SUM(o.dramount) FROM recdtrn_trans o WHERE o.billid = t.billid AND o.typeitem = 'BILL'
                   AND o.slipid <> t.slipid), 0) AS DOUBLE) AS PREV_PAID,
    IFNULL((SELECT GROUP_CONCAT(g.billno ORDER BY g.trnasid SEPARATOR ',') FROM billrg g WHERE g.rgvhid = r.trnasid AND g.rg_paid <> 0), '') AS RG_BILLS
  FROM recdtrn r
  LEFT JOIN recdtrn_trans t ON t.slipid = CAST(r.trnasid AS CHAR) AND t.typeitem = 'BILL'
  LEFT JOIN billmaster bm ON bm.trnasid = t.billid
  LEFT JOIN accountmaster p ON p.trnasid = r.actransid
  LEFT JOIN companymaster c ON c.trnasid = r.companyid
  WHERE r.trnasid = RECD_TRN_ID;
  SELECT v.*, '' AS ALOUTPUT, CAST(0 AS DOUBLE) AS ALAMOUNT FROM tmp_rpv_part v
  UNION ALL
  SELECT v.*, UPPER(REPLACE(TRIM(IFNULL(m.aldescptn, a.typeitem)), ' ', '_')), CAST(a.aloutput AS DOUBLE)
  FROM tmp_rpv_part v
  INNER JOIN recdtrn_trans a ON a.slipid = CAST(v.VHID AS CHAR) AND a.billid = v.BILID AND a.altransid > 0
  LEFT JOIN addless_master m ON m.trnasid = a.altransid
  ORDER BY BILID;
  DROP TEMPORARY TABLE IF EXISTS tmp_rpv_part;
END$$

-- Cheque print of a payment (082 GetData.GetChequeData, table PAYDATA): the payment line
-- pVHERID (recdtrn.trnasid) with the payee, amount, cheque number/date and the amount in words.
DROP PROCEDURE IF EXISTS `PAYMENT_PRINT`$$
CREATE PROCEDURE `PAYMENT_PRINT`(IN pVHERID INT, IN pAMTWORDS TEXT)
BEGIN
  SELECT r.trnasid AS VHID, r.voucherno AS VH_NO, r.transdate AS VH_DATE, r.actransid AS party_id,
    IF(TRIM(IFNULL(r.acalias, '')) <> '', r.acalias, IFNULL(p.acname, '')) AS PAYEE, IFNULL(p.acname, '') AS PARTY_NAME,
    CAST(r.amount AS DOUBLE) AS AMOUNT, r.chq_no AS CHQ_NO, r.chq_dt AS CHQ_DATE,
    IFNULL(DATE_FORMAT(r.chq_dt, '%d%m%Y'), '') AS CHQ_DATE_DIGITS, r.bank AS BANK, IFNULL(bk.acname, '') AS BOOK_NAME,
    IFNULL(pAMTWORDS, '') AS AMT_IN_WORDS, r.remarks AS REMARKS, IFNULL(c.coname, '') AS CO_NAME
  FROM recdtrn r
  LEFT JOIN accountmaster p ON p.trnasid = r.actransid
  LEFT JOIN accountmaster bk ON bk.trnasid = r.mnuactransid
  LEFT JOIN companymaster c ON c.trnasid = r.companyid
  WHERE r.trnasid = pVHERID;
END$$

-- Bank deposit slip of a receipt slip (082 GetData.GetBankSlipData, table BANKSLIP): the receipt
-- lines of slip pSLIPNO of the menu and company (as GetTotalReceipt sums them), one row per cheque,
-- with the bank account they go into (the receipt book) and the slip total in words.
DROP PROCEDURE IF EXISTS `BANK_SLIP`$$
CREATE PROCEDURE `BANK_SLIP`(IN pSLIPNO VARCHAR(150), IN pCOMPANYID INT, IN pMENUTYPE INT, IN pAMTWORDS TEXT)
BEGIN
  SELECT r.slipno AS SLIPNO, r.transdate AS SLIP_DATE, r.trnasid AS VHID, r.voucherno AS VH_NO,
    r.actransid AS party_id, IFNULL(p.acname, '') AS PARTY_NAME, r.chq_no AS CHQ_NO,
    IFNULL(DATE_FORMAT(r.chq_dt, '%d/%m/%Y'), '') AS CHQ_DATE, r.bank AS DRAWEE_BANK, CAST(r.amount AS DOUBLE) AS AMOUNT,
    CAST(tot.amt AS DOUBLE) AS SLIP_TOTAL, tot.cnt AS SLIP_CHQS, IFNULL(pAMTWORDS, '') AS AMT_IN_WORDS,
    r.mnuactransid AS BANK_ID, IFNULL(bk.acname, '') AS BANK_NAME, IFNULL(bk.acno, '') AS BANK_ACNO,
    IFNULL(bk.ifccode, '') AS BANK_IFSC, IFNULL(c.coname, '') AS CO_NAME
  FROM recdtrn r
  INNER JOIN (SELECT SUM(amount) AS amt, COUNT(*) AS cnt FROM recdtrn
              WHERE slipno = pSLIPNO AND mnutype = pMENUTYPE AND companyid = pCOMPANYID) tot ON 1 = 1
  LEFT JOIN accountmaster p ON p.trnasid = r.actransid
  LEFT JOIN accountmaster bk ON bk.trnasid = r.mnuactransid
  LEFT JOIN companymaster c ON c.trnasid = r.companyid
  WHERE r.slipno = pSLIPNO AND r.mnutype = pMENUTYPE AND r.companyid = pCOMPANYID
  ORDER BY r.voucherno + 0, r.trnasid;
END$$

-- Bank transfer sheet of a payment slip (082 GetData.GetPaymentBankSlipData, table RBIADAPTER):
-- one row per payment of slip pSLIPNO of the menu and company, with the payee's bank account
-- (accountmaster acno/ifccode/bank), PAY_MODE (recdtrn.txntype as the NEFT payment window saves
-- it) and PAY_AMOUNT; TRN_TYPE_HDFC is filled by the caller from PAY_MODE.
DROP PROCEDURE IF EXISTS `RBI_ADAPTER`$$
CREATE PROCEDURE `RBI_ADAPTER`(IN pSLIPNO VARCHAR(150), IN pCOMPANYID INT, IN pMENUTYPE INT)
BEGIN
  SELECT r.slipno AS SLIPNO, r.transdate AS PAY_DATE, IFNULL(DATE_FORMAT(r.transdate, '%d/%m/%Y'), '') AS PAY_DATE_TEXT,
    r.trnasid AS VHID, r.voucherno AS VH_NO, IFNULL(r.txntype, '') AS PAY_MODE, CAST('' AS CHAR(20)) AS TRN_TYPE_HDFC,
    CAST(r.amount AS DOUBLE) AS PAY_AMOUNT, r.chq_no AS CHQ_NO, IFNULL(r.instdate, '') AS INST_DATE,
    r.actransid AS party_id, IFNULL(p.acname, '') AS BENE_NAME, IFNULL(p.acno, '') AS BENE_ACNO,
    IFNULL(p.ifccode, '') AS BENE_IFSC, IFNULL(p.bank, '') AS BENE_BANK, IFNULL(p.acemail, '') AS BENE_EMAIL,
    IFNULL(p.mobile, '') AS BENE_MOBILE, TRIM(CONCAT(IFNULL(p.acflatno, ''), ' ', IFNULL(p.acstreetrd, ''), ' ', IFNULL(p.cityname, ''))) AS BENE_ADDRESS,
    IFNULL(bk.acname, '') AS DEBIT_BANK, IFNULL(bk.acno, '') AS DEBIT_ACNO, IFNULL(bk.ifccode, '') AS DEBIT_IFSC,
    r.remarks AS REMARKS, IFNULL(c.coname, '') AS CO_NAME
  FROM recdtrn r
  LEFT JOIN accountmaster p ON p.trnasid = r.actransid
  LEFT JOIN accountmaster bk ON bk.trnasid = r.mnuactransid
  LEFT JOIN companymaster c ON c.trnasid = r.companyid
  WHERE r.slipno = pSLIPNO AND r.mnutype = pMENUTYPE AND r.companyid = pCOMPANYID
  ORDER BY r.voucherno + 0, r.trnasid;
END$$

-- Sale challan, order (082 GetData.GetSaleChallanData), packing slip (GetPackingSlipData), job work
-- invoice (GetJobInvoiceData) and grey purchase bill (GetGreyPurchaseBill): the same bill rows as
-- INVOICE (their screens save the head in billmaster and the lines in btrans or ctrans).
DROP PROCEDURE IF EXISTS `SALE_CHALLAN`$$
CREATE PROCEDURE `SALE_CHALLAN`(IN pBILLID INT, IN pDBPREFIX VARCHAR(150), IN pAMTWORDS TEXT)
BEGIN
  CALL INVOICE(pBILLID, pDBPREFIX, pAMTWORDS, '');
END$$

DROP PROCEDURE IF EXISTS `PACKING_SLIP`$$
CREATE PROCEDURE `PACKING_SLIP`(IN pBILLID INT, IN pDBPREFIX VARCHAR(150))
BEGIN
  CALL INVOICE(pBILLID, pDBPREFIX, '', '');
END$$

DROP PROCEDURE IF EXISTS `JOBINVOICE`$$
CREATE PROCEDURE `JOBINVOICE`(IN pBILLID INT, IN pDBPREFIX VARCHAR(150), IN pAMTWORDS TEXT)
BEGIN
  CALL INVOICE(pBILLID, pDBPREFIX, pAMTWORDS, '');
END$$

DROP PROCEDURE IF EXISTS `GREYPBILL`$$
CREATE PROCEDURE `GREYPBILL`(IN pBILLID INT, IN pDBPREFIX VARCHAR(150), IN pAMTWORDS TEXT)
BEGIN
  CALL INVOICE(pBILLID, pDBPREFIX, pAMTWORDS, '');
END$$

-- Takas of a job work invoice (table TAKAS; GetData.SetJobInvoiceTakaDataSet lays them out four
-- lots across): the takas rows of the bill, TAKA_LOT_HEADER grouping them by lot.
DROP PROCEDURE IF EXISTS `JOBINVOICE_TAKA`$$
CREATE PROCEDURE `JOBINVOICE_TAKA`(IN pBILLID INT)
BEGIN
  SELECT t.billid AS BIL_ID, t.bsrno AS BSRNO, t.takano AS TAKA_NO, t.lotno AS TAKA_LOTNO,
    IF(TRIM(t.lotno) = '', 'LOT', t.lotno) AS TAKA_LOT_HEADER,
    CAST(t.cqty AS DOUBLE) AS TAKA_CQTY, CAST(t.qty AS DOUBLE) AS TAKA_QTY, CAST(t.short AS DOUBLE) AS TAKA_SHORT,
    t.tp AS TAKA_TP, t.tp_desc AS TAKA_TP_DESC, CAST(t.pcs AS DOUBLE) AS TAKA_PCS, CAST(t.rate AS DOUBLE) AS TAKA_RATE,
    CAST(t.amount AS DOUBLE) AS TAKA_AMOUNT
  FROM takas t
  WHERE t.billid = pBILLID
  ORDER BY t.lotno, t.bsrno, t.trnasid;
END$$

-- Job work challan (082 GetData.GetJobChallanData / GetJobInwardChallanData): the bill head, company
-- and party with the lines of the item table the caller names (pTABLE, btrans by default), each
-- with its design image path under pIMGPATH.
DROP PROCEDURE IF EXISTS `JOBCHALLAN`$$
CREATE PROCEDURE `JOBCHALLAN`(IN pBILLID INT, IN pDBPREFIX VARCHAR(150), IN pAMTWORDS TEXT, IN pTABLE VARCHAR(64), IN pIMGPATH TEXT)
BEGIN
  SET @jch_sql = CONCAT(
    'SELECT b.trnasid AS BIL_ID, b.voucherno AS BIL_VHNO, b.bill AS BIL_NO, b.billdate AS BIL_DATE, b.challn AS BIL_CHLN, ',
    'b.lrnumber AS BIL_LRNO, b.remarks AS BIL_REMARKS, CAST(b.netamount AS DOUBLE) AS BIL_NETAMT, ? AS BIL_AMTWORDS, ',
    'IFNULL(c.coname, '''') AS CO_NAME, TRIM(CONCAT(IFNULL(c.coshopno, ''''), '' '', IFNULL(c.costreetrd, ''''))) AS CO_ADD1, ',
    'IFNULL(c.costatetin, '''') AS CO_STIN, IFNULL(c.coexciseno, '''') AS CO_EXNO, ',
    'b.actrnasid AS party_id, IFNULL(p.acname, '''') AS PARTY_NAME, TRIM(CONCAT(IFNULL(p.acflatno, ''''), '' '', IFNULL(p.acstreetrd, ''''))) AS PARTY_ADD1, ',
    'IFNULL(p.cityname, '''') AS PARTY_CITY, IFNULL(p.acgsttin, '''') AS PARTY_STIN, ',
    'i.srno AS SRNO, i.desc1 AS DESC1, i.desc2 AS DESC2, i.itemcode AS ITEMCODE, i.hsncode AS HSNCODE, i.per AS PER, ',
    'CAST(i.pcs AS DOUBLE) AS PCS, CAST(i.qty AS DOUBLE) AS QTY, CAST(i.rate AS DOUBLE) AS RATE, CAST(i.amount AS DOUBLE) AS AMOUNT, ',
    'i.lotno AS LOTNO, i.desg AS DESIGN, IFNULL(i.cut, '''') AS CUT, IFNULL(i.taka, '''') AS TAKA, ',
    'IF(IFNULL(i.design_img, '''') = '''', '''', CONCAT(?, i.design_img)) AS DESIGN_IMG ',
    'FROM billmaster b INNER JOIN `', REPLACE(pTABLE, '`', ''), '` i ON i.billtransid = b.trnasid ',
    'LEFT JOIN companymaster c ON c.trnasid = b.coid LEFT JOIN accountmaster p ON p.trnasid = b.actrnasid ',
    'WHERE b.trnasid = ? ORDER BY i.srno');
  SET @jch_words = IFNULL(pAMTWORDS, ''), @jch_img = IFNULL(pIMGPATH, ''), @jch_id = pBILLID;
  PREPARE jch_stmt FROM @jch_sql;
  EXECUTE jch_stmt USING @jch_words, @jch_img, @jch_id;
  DEALLOCATE PREPARE jch_stmt;
END$$

-- Mill outward challan (082 GetData.GetMillOutwardData, table OUTDATA; frmPreview.SetMillChallanTaka
-- lays the takas side by side): one row per taka of the outward bill pOUTID (takas.billid), TAKANO
-- its number in the challan (characters 17-19 of takarow, as the mill inward print reads it).
DROP PROCEDURE IF EXISTS `MILL_OUT_CHALAN`$$
CREATE PROCEDURE `MILL_OUT_CHALAN`(IN pOUTID INT)
BEGIN
  SELECT b.trnasid AS OUT_ID, b.voucherno AS OUT_VHNO, b.bill AS OUT_CHALLAN, b.billdate AS OUT_DATE, b.challn AS PARTY_CHALN,
    b.lotno AS OUT_LOTNO, b.remarks AS REMARKS, IFNULL(c.coname, '') AS CO_NAME,
    TRIM(CONCAT(IFNULL(c.coshopno, ''), ' ', IFNULL(c.costreetrd, ''))) AS CO_ADD1, IFNULL(c.costatetin, '') AS CO_STIN,
    b.actrnasid AS party_id, IFNULL(p.acname, '') AS PARTY_NAME, TRIM(CONCAT(IFNULL(p.acflatno, ''), ' ', IFNULL(p.acstreetrd, ''))) AS PARTY_ADD1,
    IFNULL(p.cityname, '') AS PARTY_CITY, IFNULL(p.acgsttin, '') AS PARTY_STIN,
    IFNULL(i.desc1, IFNULL(im.itemname, '')) AS QUALITY, IFNULL(i.hsncode, '') AS HSNCODE, CAST(IFNULL(i.rate, t.rate) AS DOUBLE) AS OUT_RATE,
    IFNULL(CAST(SUBSTRING(t.takarow, 17, 3) AS SIGNED), 0) AS TAKANO, t.takano AS TAKA_NO, t.lotno AS LOTNO,
    CAST(t.pcs AS SIGNED) AS OUT_PCS, CAST(t.qty AS DOUBLE) AS OUT_MTRS, CAST(t.weight AS DOUBLE) AS WEIGHT,
    CAST(IF(t.qty <> 0, t.weight / t.qty, 0) AS DOUBLE) AS AVG_WEIGHT
  FROM billmaster b
  INNER JOIN takas t ON t.billid = b.trnasid
  LEFT JOIN btrans i ON i.billtransid = b.trnasid AND i.srno = t.bsrno
  LEFT JOIN itemmaster im ON im.trnasid = t.itemcode
  LEFT JOIN companymaster c ON c.trnasid = b.coid
  LEFT JOIN accountmaster p ON p.trnasid = b.actrnasid
  WHERE b.trnasid = pOUTID
  ORDER BY t.takarow, t.trnasid;
END$$

-- Mill inward voucher (082 GetData.GetMillInwardData with voucherprint, table INWDATA): one row per
-- taka received on the inward bill pINWID (takas.billid), with the outward taka it returns
-- (takarow = contakarow) and the outward bill, in the columns of the challan-wise inward print.
DROP PROCEDURE IF EXISTS `MILL_INW_CHALAN`$$
CREATE PROCEDURE `MILL_INW_CHALAN`(IN pINWID INT)
BEGIN
  SELECT IFNULL(c.coname, '') AS CO_NAME, TRIM(CONCAT(IFNULL(c.coshopno, ''), ' ', IFNULL(c.costreetrd, ''))) AS CO_ADD1,
    TRIM(CONCAT(IFNULL(c.coothers, ''), ' ', IFNULL(cc.cityname, ''), ' ', IFNULL(cs.stname, ''))) AS CO_ADD2,
    TRIM(CONCAT(IFNULL(c.cophone, ''), ' ', IFNULL(c.comobile, ''))) AS CO_PHONE, IFNULL(c.copan, '') AS CO_PAN,
    IFNULL(c.costatetin, '') AS CO_STIN, IFNULL(c.coexciseno, '') AS CO_EXNO, IFNULL(c.coemail, '') AS CO_EMAIL,
    IFNULL(p.acname, '') AS PARTY_NAME, TRIM(CONCAT(IFNULL(p.acflatno, ''), ' ', IFNULL(p.acstreetrd, ''))) AS PARTY_ADD1,
    TRIM(IFNULL(p.acothers, '')) AS PARTY_ADD2, IFNULL(p.acgsttin, '') AS PARTY_STIN, IFNULL(p.cityname, '') AS PARTY_CITY,
    IFNULL(p.acpin, '') AS PARTY_PIN,
    ib.challn AS PARTY_CHALN, ib.voucherno AS IN_VHNO, ib.bill AS IN_CHALLAN, DATE_FORMAT(ib.billdate, '%d/%m/%Y') AS IN_DATE,
    IFNULL(ob.bill, '') AS OUT_CHALLAN, ob.billdate AS OUT_DATE, IFNULL(ob.voucherno, '') AS OUT_VHNO,
    IFNULL(oi.desc1, IFNULL(im.itemname, '')) AS QUALITY, CAST(IFNULL(oi.rate, 0) AS DOUBLE) AS OUT_RATE,
    IFNULL(CAST(SUBSTRING(IFNULL(o.takarow, t.contakarow), 17, 3) AS SIGNED), 0) AS TAKANO, IFNULL(o.lotno, t.lotno) AS LOTNO,
    CAST(IFNULL(o.qty, 0) AS DOUBLE) AS DQTY, CAST(IFNULL(t.taka, 0) AS DOUBLE) AS INW_PCS, CAST(t.qty AS DOUBLE) AS INW_MTRS,
    CAST(t.qty AS DOUBLE) AS INW_RQTY, CAST(t.short AS DOUBLE) AS INW_SHRTQTY,
    CAST(IF(t.cqty <> 0, t.short / t.cqty * 100, 0) AS DOUBLE) AS INW_SHRT_PERC,
    CAST(IFNULL(o.qty, 0) - (t.qty + t.short) AS DOUBLE) AS BALQTY, CAST(t.rate AS DOUBLE) AS INW_RATE,
    ib.godown AS INW_HSNCODE, IFNULL(im.cut, '') AS CUT
  FROM billmaster ib
  INNER JOIN takas t ON t.billid = ib.trnasid
  LEFT JOIN takas o ON o.takarow = t.contakarow AND o.billid <> ib.trnasid
  LEFT JOIN billmaster ob ON ob.trnasid = o.billid
  LEFT JOIN btrans oi ON oi.billtransid = o.billid AND oi.srno = o.bsrno
  LEFT JOIN itemmaster im ON im.trnasid = t.itemcode
  LEFT JOIN companymaster c ON c.trnasid = ib.coid
  LEFT JOIN citymaster cc ON cc.trnasid = c.cocitycode
  LEFT JOIN statemaster cs ON cs.trnasid = c.costate
  LEFT JOIN accountmaster p ON p.trnasid = ib.actrnasid
  WHERE ib.trnasid = pINWID
  ORDER BY t.takarow, t.trnasid;
END$$

-- Sale challan taka-wise (082 GetData.GetSaleChallanTakawise, table SCHALLANTAKA): the challan
-- pID with one row per taka of its lines (takas.billid), with the line's quality and rate.
DROP PROCEDURE IF EXISTS `SALECHALN_TAKA`$$
CREATE PROCEDURE `SALECHALN_TAKA`(IN pID INT)
BEGIN
  SELECT b.trnasid AS BIL_ID, b.voucherno AS BIL_VHNO, b.bill AS BIL_NO, b.billdate AS BIL_DATE, b.challn AS BIL_CHLN,
    b.lrnumber AS BIL_LRNO, IFNULL(tr.trnsname, '') AS TRANSPORT, IFNULL(c.coname, '') AS CO_NAME,
    TRIM(CONCAT(IFNULL(c.coshopno, ''), ' ', IFNULL(c.costreetrd, ''))) AS CO_ADD1, IFNULL(c.costatetin, '') AS CO_STIN,
    b.actrnasid AS party_id, IFNULL(p.acname, '') AS PARTY_NAME, TRIM(CONCAT(IFNULL(p.acflatno, ''), ' ', IFNULL(p.acstreetrd, ''))) AS PARTY_ADD1,
    IFNULL(p.cityname, '') AS PARTY_CITY, IFNULL(p.acgsttin, '') AS PARTY_STIN,
    t.bsrno AS SRNO, IFNULL(i.desc1, IFNULL(im.itemname, '')) AS DESC1, CAST(IFNULL(i.rate, t.rate) AS DOUBLE) AS RATE,
    t.takano AS TAKA_NO, t.lotno AS LOTNO, CAST(t.pcs AS DOUBLE) AS PCS, CAST(t.qty AS DOUBLE) AS QTY,
    CAST(t.weight AS DOUBLE) AS WEIGHT
  FROM billmaster b
  INNER JOIN takas t ON t.billid = b.trnasid
  LEFT JOIN btrans i ON i.billtransid = b.trnasid AND i.srno = t.bsrno
  LEFT JOIN itemmaster im ON im.trnasid = t.itemcode
  LEFT JOIN transportermaster tr ON tr.trnasid = b.tranportrcode
  LEFT JOIN companymaster c ON c.trnasid = b.coid
  LEFT JOIN accountmaster p ON p.trnasid = b.actrnasid
  WHERE b.trnasid = pID
  ORDER BY t.bsrno, t.takarow, t.trnasid;
END$$

-- Cutting voucher (082 GetData.GetCuttingVoucherData, table CUTNGVHER): the cutting entry pBILLID
-- (cutting.trnasid, as the cutting window 031 saves it) with its finished lines (cutting_trans.bilid),
-- its book, party and weaver.
DROP PROCEDURE IF EXISTS `CUTTINGVOUCHER`$$
CREATE PROCEDURE `CUTTINGVOUCHER`(IN pBILLID INT, IN pDBPREFIX VARCHAR(150))
BEGIN
  SELECT k.trnasid AS CUTID, k.vhno AS VHNO, k.dates AS VH_DATE, k.lotno AS LOTNO, k.cardno AS CARDNO, k.design AS DESIGN,
    k.screen AS SCREEN, k.cut AS CUT, k.cutshrt AS CUT_SHORT, k.box AS BOX, k.packing AS PACKING, k.greyqual AS GREY_QUALITY,
    IFNULL(im.itemname, '') AS ITEM, UPPER(IFNULL(bk.acname, '')) AS BOOK, UPPER(IFNULL(p.acname, '')) AS PARTY,
    IFNULL(w.acname, '') AS WEAVER, IFNULL(c.coname, '') AS CO_NAME,
    CAST(k.gry_mtr AS DOUBLE) AS GRY_MTR, CAST(k.gry_rate AS DOUBLE) AS GRY_RATE, CAST(k.gry_gamt AS DOUBLE) AS GRY_GAMT,
    CAST(k.gry_disc AS DOUBLE) AS GRY_DISC, CAST(k.gry_netamt AS DOUBLE) AS GRY_NETAMT,
    CAST(k.pro_mtr AS DOUBLE) AS PRO_MTR, CAST(k.pro_rate AS DOUBLE) AS PRO_RATE, CAST(k.pro_gamt AS DOUBLE) AS PRO_GAMT,
    CAST(k.pro_disc AS DOUBLE) AS PRO_DISC, CAST(k.pro_netamt AS DOUBLE) AS PRO_NETAMT,
    CAST(k.secd_pcs AS DOUBLE) AS SECD_PCS, CAST(k.secd_rate AS DOUBLE) AS SECD_RATE, CAST(k.secd_amt AS DOUBLE) AS SECD_AMT,
    CAST(k.cut_chrge AS DOUBLE) AS CUT_CHRGE, CAST(k.cst_basic AS DOUBLE) AS CST_BASIC, CAST(k.cst_rate_mtr AS DOUBLE) AS CST_RATE_MTR,
    CAST(k.cst_rate_pcs AS DOUBLE) AS CST_RATE_PCS, CAST(k.sale_rate AS DOUBLE) AS SALE_RATE, CAST(k.net_income AS DOUBLE) AS NET_INCOME,
    CAST(k.pcs AS DOUBLE) AS TOT_PCS, CAST(k.qty AS DOUBLE) AS TOT_QTY,
    IFNULL(t.srno, 0) AS SRNO, CAST(IFNULL(t.dqty, 0) AS DOUBLE) AS DQTY, CAST(IFNULL(t.qty, 0) AS DOUBLE) AS FIN_QTY,
    CAST(IFNULL(t.pcs, 0) AS DOUBLE) AS FIN_PCS, CAST(IFNULL(t.mshort, 0) AS DOUBLE) AS MSHORT, CAST(IFNULL(t.shrt_per, 0) AS DOUBLE) AS SHRT_PER,
    IFNULL(t.fold, '') AS FOLD, IFNULL(t.cut, '') AS LINE_CUT, CAST(IFNULL(t.fpcs, 0) AS DOUBLE) AS FPCS, CAST(IFNULL(t.fmtrs, 0) AS DOUBLE) AS FMTRS,
    CAST(IFNULL(t.seconds, 0) AS DOUBLE) AS SECONDS, CAST(IFNULL(t.cutpcs, 0) AS DOUBLE) AS CUTPCS
  FROM cutting k
  LEFT JOIN cutting_trans t ON t.bilid = k.trnasid
  LEFT JOIN itemmaster im ON im.trnasid = k.itmid
  LEFT JOIN accountmaster bk ON bk.trnasid = k.bookid
  LEFT JOIN accountmaster p ON p.trnasid = k.partyid
  LEFT JOIN accountmaster w ON w.trnasid = k.weaverid
  LEFT JOIN companymaster c ON c.trnasid = k.coid
  WHERE k.trnasid = pBILLID
  ORDER BY t.srno;
END$$

-- Multi journal voucher (082 GetData.GetMultiJournalVoucherData, table MLTIJRNLVH): the journal
-- pBILLID (journaltrn.trnasid) with its lines (journaltrn_trans.mastertransid): the main and the
-- party account, debit or credit amount.
DROP PROCEDURE IF EXISTS `MLTIJRNLVH`$$
CREATE PROCEDURE `MLTIJRNLVH`(IN pBILLID INT)
BEGIN
  SELECT j.trnasid AS VHID, j.voucherno AS VHNO, j.transdate AS VH_DATE, j.slipno AS SLIPNO, j.mnutype AS MENUTYPE,
    CAST(j.amt AS DOUBLE) AS VH_AMOUNT, j.rmk AS VH_REMARKS, IFNULL(c.coname, '') AS CO_NAME,
    t.srno AS SRNO, t.mainacid AS MAIN_ACID, IFNULL(m.acname, '') AS MAIN_ACNAME, t.partyacid AS PARTY_ACID,
    IFNULL(p.acname, '') AS PARTY_ACNAME, t.debit AS DRCR, CAST(t.amount AS DOUBLE) AS AMOUNT,
    CAST(IF(UPPER(t.debit) IN ('1', 'D', 'DR', 'DEBIT'), t.amount, 0) AS DOUBLE) AS DR_AMOUNT,
    CAST(IF(UPPER(t.debit) IN ('1', 'D', 'DR', 'DEBIT'), 0, t.amount) AS DOUBLE) AS CR_AMOUNT,
    t.billid AS BILID, t.chqno AS CHQNO, t.remarks AS REMARKS, t.crremark AS CR_REMARK
  FROM journaltrn j
  INNER JOIN journaltrn_trans t ON t.mastertransid = j.trnasid
  LEFT JOIN accountmaster m ON m.trnasid = t.mainacid
  LEFT JOIN accountmaster p ON p.trnasid = t.partyacid
  LEFT JOIN companymaster c ON c.trnasid = j.companyid
  WHERE j.trnasid = pBILLID
  ORDER BY t.srno, t.trnasid;
END$$

-- Brokerage list (082 xtraBrokerage through GetData.GetBrokerageList): the bills the form's
-- ST_WHERE picks (" WHERE ..." on billmaster as BILL, as the form builds it), each with its broker,
-- party and brokerage: at rate ST_BR_PRC on the bill's gross amount, or with 0 the brokerage
-- entered for the bill (brokerage table). ST_PERIOD is the period text of the report.
DROP PROCEDURE IF EXISTS `BROKLIST`$$
CREATE PROCEDURE `BROKLIST`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_BR_PRC DOUBLE)
BEGIN
  SET @brl_sql = CONCAT(
    'SELECT ? AS PERIOD, BILL.trnasid AS BILID, BILL.voucherno AS VHNO, BILL.bill AS BILL_NO, BILL.billdate AS BILL_DATE, ',
    'BILL.recd_dt AS RECD_DT, BILL.coid AS CO_ID, BILL.brokercode AS BROKER_ID, IFNULL(BRK.acname, '''') AS BROKER, ',
    'BILL.actrnasid AS party_id, IFNULL(PARTY.acname, '''') AS PARTY_NAME, IFNULL(PARTY.cityname, '''') AS PARTY_CITY, ',
    'BILL.salesman AS SALESMAN, CAST(BILL.netamount AS DOUBLE) AS BILL_AMT, ',
    'CAST(IF(? <> 0, IF(BILL.gamt <> 0, BILL.gamt, BILL.netamount), IFNULL(BK.brok_on, 0)) AS DOUBLE) AS BRK_ON, ',
    'CAST(IF(? <> 0, ?, IFNULL(BK.brok_rate, 0)) AS DOUBLE) AS BRK_PERC, ',
    'CAST(IF(? <> 0, ROUND(IF(BILL.gamt <> 0, BILL.gamt, BILL.netamount) * ? / 100, 2), IFNULL(BK.brok_amt, 0)) AS DOUBLE) AS BRK_AMT ',
    'FROM billmaster BILL LEFT JOIN accountmaster BRK ON BRK.trnasid = BILL.brokercode ',
    'LEFT JOIN accountmaster PARTY ON PARTY.trnasid = BILL.actrnasid LEFT JOIN brokerage BK ON BK.billid = BILL.trnasid ',
    IFNULL(ST_WHERE, ''), ' ORDER BY BROKER, BILL.billdate, BILL.trnasid');
  SET @brl_period = IFNULL(ST_PERIOD, ''), @brl_rate = IFNULL(ST_BR_PRC, 0);
  PREPARE brl_stmt FROM @brl_sql;
  EXECUTE brl_stmt USING @brl_period, @brl_rate, @brl_rate, @brl_rate, @brl_rate, @brl_rate;
  DEALLOCATE PREPARE brl_stmt;
END$$

-- Patient card (082 frmPreview PATIENT_CARD, GetData.GetPatientCardData, table PCARD): the card
-- pBILLID (pcard.trnasid) with its doctor and book (accountmaster), the company and the amount in
-- words.
DROP PROCEDURE IF EXISTS `PCARD`$$
CREATE PROCEDURE `PCARD`(IN pBILLID INT, IN pDBPREFIX VARCHAR(150), IN pAMTWORDS TEXT)
BEGIN
  SELECT k.trnasid AS CARD_ID, k.cdno AS CARD_NO, k.cddt AS CARD_DATE, k.pcaseno AS CASE_NO, k.psrno AS SRNO,
    k.patient AS PATIENT, k.age AS AGE, k.gender AS GENDER, k.mobile AS MOBILE, k.add1 AS ADDRESS,
    k.pcdt AS VISIT_DATE, k.pcdaycnt AS DAY_COUNT, k.valdays AS VALID_DAYS, k.todate AS VALID_TO,
    k.etypes AS ENTRY_TYPE, k.foc AS FOC, k.cancel AS CANCELLED, CAST(k.amount AS DOUBLE) AS AMOUNT,
    IFNULL(pAMTWORDS, '') AS AMT_IN_WORDS, k.docid AS DOC_ID, IFNULL(d.acname, '') AS DOCTOR, k.self_doc AS SELF_DOC,
    IFNULL(bk.acname, '') AS BOOK_NAME, IFNULL(c.coname, '') AS CO_NAME,
    TRIM(CONCAT(IFNULL(c.coshopno, ''), ' ', IFNULL(c.costreetrd, ''))) AS CO_ADD1,
    TRIM(CONCAT(IFNULL(c.cophone, ''), ' ', IFNULL(c.comobile, ''))) AS CO_PHONE
  FROM pcard k
  LEFT JOIN accountmaster d ON d.trnasid = k.docid
  LEFT JOIN accountmaster bk ON bk.trnasid = k.bookid
  LEFT JOIN companymaster c ON c.trnasid = k.coid
  WHERE k.trnasid = pBILLID;
END$$

-- Diagnosis slip (082 frmPreview Diagnosis, GetData.GetDiagnosisData, table DIAGNOSIS): the slip
-- pBILLID (diagnosis.trnasid) with one row per test on it (diagtrans.diagslpid, the test's name
-- from diag_items) and the patient of its card (pcard of crdid).
DROP PROCEDURE IF EXISTS `DIAGNOSISSLIP`$$
CREATE PROCEDURE `DIAGNOSISSLIP`(IN pBILLID INT, IN pDBPREFIX VARCHAR(150), IN pAMTWORDS TEXT)
BEGIN
  SELECT s.trnasid AS SLIP_ID, s.slipno AS SLIPNO, s.slipdt AS SLIP_DATE, s.foc AS FOC, s.cancel AS CANCELLED,
    CAST(s.amount AS DOUBLE) AS SLIP_AMOUNT, IFNULL(pAMTWORDS, '') AS AMT_IN_WORDS,
    s.crdid AS CARD_ID, IFNULL(k.cdno, '') AS CARD_NO, IFNULL(k.patient, '') AS PATIENT, IFNULL(k.age, '') AS AGE,
    IFNULL(k.gender, '') AS GENDER, IFNULL(k.mobile, '') AS MOBILE, IFNULL(d.acname, '') AS DOCTOR,
    IFNULL(bk.acname, '') AS BOOK_NAME, IFNULL(c.coname, '') AS CO_NAME,
    TRIM(CONCAT(IFNULL(c.coshopno, ''), ' ', IFNULL(c.costreetrd, ''))) AS CO_ADD1,
    IFNULL(t.diagid, 0) AS DIAG_ID, IFNULL(i.diag, '') AS DIAGNOSIS, IFNULL(i.dcd, '') AS DIAG_CODE,
    CAST(IFNULL(t.amount, 0) AS DOUBLE) AS AMOUNT
  FROM diagnosis s
  LEFT JOIN diagtrans t ON t.diagslpid = s.trnasid
  LEFT JOIN diag_items i ON i.trnasid = t.diagid
  LEFT JOIN pcard k ON k.trnasid = s.crdid
  LEFT JOIN accountmaster d ON d.trnasid = k.docid
  LEFT JOIN accountmaster bk ON bk.trnasid = s.bookid
  LEFT JOIN companymaster c ON c.trnasid = s.coid
  WHERE s.trnasid = pBILLID
  ORDER BY t.trnasid;
END$$

-- Agency payment voucher (082 GetData.GetAgPayVher; frmPreview.ArrangeAgPayVherData sets the debit
-- and credit lines side by side): the lines of the agency payment ST_VHID (recdtrn_trans_ag of that
-- slipid, as the agency payment window 055 saves them, broker holding the primary bill
-- ST_PRMRYBID) in their own column names, with the voucher's head in columns named with "_" (the
-- supplier paid is party_id, the customer the book) and its commission.
DROP PROCEDURE IF EXISTS `AG_PAY_VHER`$$
CREATE PROCEDURE `AG_PAY_VHER`(IN ST_PRMRYBID INT, IN ST_VHID INT)
BEGIN
  SELECT r.actransid AS party_id, r.trnasid AS VH_ID, r.voucherno AS VH_NO, r.transdate AS VH_DATE, r.slipno AS VH_SLIPNO,
    CAST(r.amount AS DOUBLE) AS VH_AMOUNT, r.remarks AS VH_REMARKS, IFNULL(s.acname, '') AS SUPPLIER_NAME,
    IFNULL(s.cityname, '') AS SUPPLIER_CITY, IFNULL(cu.acname, '') AS CUSTOMER_NAME, IFNULL(cu.cityname, '') AS CUSTOMER_CITY,
    IFNULL(pb.bill, '') AS PRM_BILL, pb.billdate AS PRM_BILL_DATE, CAST(IFNULL(pb.netamount, 0) AS DOUBLE) AS PRM_BILL_AMT,
    r.ddno AS DD_NO, CAST(r.ddamt AS DOUBLE) AS DD_AMT, IFNULL(c.coname, '') AS CO_NAME,
    CAST(r.brokper AS DOUBLE) AS COMM_PERC, CAST(r.brokamt AS DOUBLE) AS COMM_ON_AMT, CAST(r.brok AS DOUBLE) AS COMM_AMT,
    t.srno, t.billid AS BillID, t.billorchqdate AS BillOrChqDate, t.billorcheqno AS BillOrCheqNo, t.typeitem AS TypeItem,
    t.typeid AS TypeID, t.remarks AS Remarks, CAST(t.sdorrateamt AS DOUBLE) AS SDorRateAmt,
    CAST(t.intperoronamt AS DOUBLE) AS IntPerOrOnAmt, CAST(t.dramount AS DOUBLE) AS DrAmount,
    CAST(t.cramount AS DOUBLE) AS CrAmount, CAST(t.alamount AS DOUBLE) AS ALAmount, t.alkind AS ALKind,
    t.billno AS BillNo, CAST(t.balance AS DOUBLE) AS Balance, CAST(t.totaldays AS DOUBLE) AS TotalDays
  FROM recdtrn_ag r
  INNER JOIN recdtrn_trans_ag t ON t.slipid = r.trnasid
  LEFT JOIN billmaster pb ON pb.trnasid = ST_PRMRYBID
  LEFT JOIN accountmaster s ON s.trnasid = r.actransid
  LEFT JOIN accountmaster cu ON cu.trnasid = r.mnuactransid
  LEFT JOIN companymaster c ON c.trnasid = r.companyid
  WHERE r.trnasid = ST_VHID AND (ST_PRMRYBID = 0 OR CAST(t.broker AS UNSIGNED) = ST_PRMRYBID)
  ORDER BY t.srno, t.trnasid;
END$$

-- The same voucher printed single side (frmPreview binds the rows as they come).
DROP PROCEDURE IF EXISTS `AG_PAY_VH_SINLE_SIDE`$$
CREATE PROCEDURE `AG_PAY_VH_SINLE_SIDE`(IN ST_PRMRYBID INT, IN ST_VHID INT)
BEGIN
  CALL AG_PAY_VHER(ST_PRMRYBID, ST_VHID);
END$$

-- ==== procedures of the bill and voucher print jobs (end) ====

-- ==== procedures of the printer reports jobs (begin) ====
-- Agency reports of 083 (GARRETRA.Printer): the window passes its filter as a WHERE fragment
-- written on the aliases below (recdtrn_ag / recdtrn_trans_ag for payments, billmaster for agency
-- bills 10001 and RG vouchers 10010, SUPP = supplier, CUST = customer, their cities and states);
-- the period and title come back on every row.
DROP PROCEDURE IF EXISTS `REP_AG_COMM_LIST`$$
CREATE PROCEDURE `REP_AG_COMM_LIST`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT)
BEGIN
  -- One row per agency payment with its commission: the amount it is charged on, the rate, the
  -- brokerage, what the supplier has paid of it (received + deducted) and the rest.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, recdtrn_ag.TrnasID AS VHID, recdtrn_ag.VoucherNo AS VHNO, ',
    'recdtrn_ag.TransDate AS VHDT, recdtrn_ag.BrkDate AS BRK_DT, recdtrn_ag.CompanyID AS COID, ',
    'IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(SUPP_CITY.CityName, SUPP.CityName) AS SUPP_CITY, ',
    'CAST(CONCAT(IFNULL(SUPP.AcName, SPACE(1)), ''_'', recdtrn_ag.AcTransID) AS CHAR) AS SUPP_HEADER, ',
    'IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, IFNULL(CUST.CityName, SPACE(1)) AS CUST_CITY, ',
    'CAST(recdtrn_ag.BrokAmt AS DOUBLE) AS COMM_ON_AMT, CAST(recdtrn_ag.BrokPer AS DOUBLE) AS COMM_PERC, ',
    'CAST(recdtrn_ag.brok AS DOUBLE) AS COMM_AMT, CAST(recdtrn_ag.Recived AS DOUBLE) AS RECEIVED, ',
    'CAST(recdtrn_ag.Deducted AS DOUBLE) AS DEDUCTED, CAST(recdtrn_ag.brok - recdtrn_ag.Recived - recdtrn_ag.Deducted AS DOUBLE) AS COMM_BAL, ',
    'recdtrn_ag.FullPaid AS FULLPAID, recdtrn_ag.brok_remk AS COMM_REMARK ',
    'FROM recdtrn_ag ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = recdtrn_ag.AcTransID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = recdtrn_ag.mnuAcTransID) ',
    'LEFT JOIN citymaster SUPP_CITY ON (SUPP_CITY.TrnasID = SUPP.CityCode) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY SUPP_NAME, recdtrn_ag.BrkDate, LPAD(recdtrn_ag.VoucherNo, 15, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `REP_AG_PAYLIST`$$
CREATE PROCEDURE `REP_AG_PAYLIST`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT)
BEGIN
  -- One row per agency payment voucher: the bills it settles (lines of type 0), the money paid
  -- (type -1), the RG and discount lines (add/less lines by their behaviour) and the interest.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, recdtrn_ag.TrnasID AS VHID, recdtrn_ag.VoucherNo AS VHNO, ',
    'recdtrn_ag.TransDate AS VHDT, recdtrn_ag.CompanyID AS COID, IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, ',
    'IFNULL(SUPP_CITY.CityName, SUPP.CityName) AS SUPP_CITY, IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, ',
    'IFNULL(CUST_CITY.CityName, CUST.CityName) AS CUST_CITY, ',
    'CAST(GROUP_CONCAT(DISTINCT CASE WHEN recdtrn_trans_ag.TypeID = 0 THEN recdtrn_trans_ag.BillNo END ORDER BY recdtrn_trans_ag.SrNo SEPARATOR '', '') AS CHAR) AS BILLS, ',
    'CAST(SUM(CASE WHEN recdtrn_trans_ag.TypeID = 0 THEN recdtrn_trans_ag.DrAmount + recdtrn_trans_ag.CrAmount ELSE 0 END) AS DOUBLE) AS BILL_AMT, ',
    'CAST(SUM(CASE WHEN recdtrn_trans_ag.TypeID = -1 THEN recdtrn_trans_ag.DrAmount + recdtrn_trans_ag.CrAmount ELSE 0 END) AS DOUBLE) AS PAYMENT, ',
    'CAST(GROUP_CONCAT(DISTINCT CASE WHEN recdtrn_trans_ag.TypeID = -1 THEN recdtrn_trans_ag.BillOrCheqNo END SEPARATOR '', '') AS CHAR) AS CHQ_NOS, ',
    'CAST(SUM(CASE WHEN recdtrn_trans_ag.TypeID > 0 AND recdtrn_trans_ag.ALBehavior = ''RGP'' THEN recdtrn_trans_ag.DrAmount + recdtrn_trans_ag.CrAmount ELSE 0 END) AS DOUBLE) AS RGPAID, ',
    'CAST(IFNULL(MAX(CASE WHEN recdtrn_trans_ag.ALBehavior = ''RGP'' THEN recdtrn_trans_ag.Remarks END), SPACE(1)) AS CHAR) AS RGP_REMARS, ',
    'CAST(SUM(CASE WHEN recdtrn_trans_ag.TypeID > 0 AND recdtrn_trans_ag.ALBehavior = ''RGB'' THEN recdtrn_trans_ag.DrAmount + recdtrn_trans_ag.CrAmount ELSE 0 END) AS DOUBLE) AS BILRG_AMT, ',
    'CAST(SUM(CASE WHEN recdtrn_trans_ag.TypeID > 0 AND recdtrn_trans_ag.ALBehavior NOT IN (''RGP'', ''RGB'') THEN recdtrn_trans_ag.DrAmount + recdtrn_trans_ag.CrAmount ELSE 0 END) AS DOUBLE) AS BILDISC_AMT, ',
    'CAST(SUM(recdtrn_trans_ag.IntDisAmount) AS DOUBLE) AS INTEREST_AMT, ',
    'CAST(SUM(CASE WHEN recdtrn_trans_ag.TypeID = -1 THEN recdtrn_trans_ag.DrAmount + recdtrn_trans_ag.CrAmount ELSE 0 END) ',
    '  - SUM(CASE WHEN recdtrn_trans_ag.TypeID = 0 THEN recdtrn_trans_ag.DrAmount + recdtrn_trans_ag.CrAmount ELSE 0 END) AS DOUBLE) AS EXCESS_AMT, ',
    'CAST(IFNULL(MAX(recdtrn_trans_ag.ExPayUpd), ''0'') AS CHAR) AS EXCESS_UPD, ',
    'CAST(SUM(CASE WHEN recdtrn_trans_ag.TypeID > 0 AND recdtrn_trans_ag.ALBehavior = ''RGP'' THEN recdtrn_trans_ag.DrAmount + recdtrn_trans_ag.CrAmount ELSE 0 END) ',
    '  - SUM(CASE WHEN recdtrn_trans_ag.TypeID > 0 AND recdtrn_trans_ag.ALBehavior = ''RGB'' THEN recdtrn_trans_ag.DrAmount + recdtrn_trans_ag.CrAmount ELSE 0 END) AS DOUBLE) AS RG_EXCESS, ',
    'CAST(recdtrn_ag.brok AS DOUBLE) AS COMM_AMT, CAST(IF(recdtrn_ag.FullPaid = ''1'', ''1'', ''0'') AS CHAR) AS COMM_PAID, recdtrn_ag.Remarks AS REMARKS ',
    'FROM recdtrn_ag ',
    'INNER JOIN recdtrn_trans_ag ON (recdtrn_trans_ag.SlipID = recdtrn_ag.TrnasID) ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = recdtrn_ag.AcTransID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = recdtrn_ag.mnuAcTransID) ',
    'LEFT JOIN citymaster SUPP_CITY ON (SUPP_CITY.TrnasID = SUPP.CityCode) ',
    'LEFT JOIN citymaster CUST_CITY ON (CUST_CITY.TrnasID = CUST.CityCode) ',
    'LEFT JOIN statemaster SUPP_ST ON (SUPP_ST.TrnasID = SUPP.AcState) ',
    'LEFT JOIN statemaster CUST_ST ON (CUST_ST.TrnasID = CUST.AcState) ',
    IFNULL(ST_WHERE, ''), ' GROUP BY recdtrn_ag.TrnasID ', IFNULL(ST_HAVING, ''),
    ' ORDER BY recdtrn_ag.TransDate, LPAD(recdtrn_ag.VoucherNo, 15, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `AG_CHECKLIST`$$
CREATE PROCEDURE `AG_CHECKLIST`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255))
BEGIN
  -- Every line of the agency payment vouchers (bill, payment and add/less lines) under its
  -- voucher, for checking them against the documents.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, recdtrn_ag.TrnasID AS VHID, recdtrn_ag.VoucherNo AS VHNO, ',
    'recdtrn_ag.TransDate AS VHDT, CAST(CONCAT(LPAD(recdtrn_ag.VoucherNo, 15, ''0''), ''_'', recdtrn_ag.TrnasID) AS CHAR) AS VH_HEADER, ',
    'IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(SUPP.CityName, SPACE(1)) AS SUPP_CITY, ',
    'IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, IFNULL(CUST.CityName, SPACE(1)) AS CUST_CITY, ',
    'recdtrn_trans_ag.SrNo AS SRNO, recdtrn_trans_ag.TypeID AS TYPEID, ',
    'CAST(CASE WHEN recdtrn_trans_ag.TypeID = 0 THEN ''BILL'' WHEN recdtrn_trans_ag.TypeID = -1 THEN ''PAYMENT'' ELSE IFNULL(recdtrn_trans_ag.TypeItem, SPACE(1)) END AS CHAR) AS LINE_TYPE, ',
    'recdtrn_trans_ag.BillOrCheqNo AS BILL_CHQ_NO, recdtrn_trans_ag.BillOrChqDate AS BILL_CHQ_DT, ',
    'CAST(recdtrn_trans_ag.DrAmount AS DOUBLE) AS DR_AMT, CAST(recdtrn_trans_ag.CrAmount AS DOUBLE) AS CR_AMT, ',
    'recdtrn_trans_ag.Remarks AS LINE_REMARKS, CAST(recdtrn_ag.brok AS DOUBLE) AS COMM_AMT, recdtrn_ag.Remarks AS REMARKS ',
    'FROM recdtrn_ag ',
    'INNER JOIN recdtrn_trans_ag ON (recdtrn_trans_ag.SlipID = recdtrn_ag.TrnasID) ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = recdtrn_ag.AcTransID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = recdtrn_ag.mnuAcTransID) ',
    IFNULL(ST_WHERE, ''),
    ' ORDER BY recdtrn_ag.TransDate, LPAD(recdtrn_ag.VoucherNo, 15, ''0''), recdtrn_ag.TrnasID, recdtrn_trans_ag.SrNo');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `AG_DEALING`$$
CREATE PROCEDURE `AG_DEALING`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255))
BEGIN
  -- The business done between each supplier and customer: the agency bills (10001) of the
  -- period summed per pair.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, ',
    'IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(SUPP.CityName, SPACE(1)) AS SUPP_CITY, ',
    'CAST(CONCAT(IFNULL(SUPP.AcName, SPACE(1)), ''_'', billmaster.MnuAcTransID) AS CHAR) AS SUPP_HEADER, ',
    'IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, IFNULL(CUST.CityName, SPACE(1)) AS CUST_CITY, ',
    'IFNULL(areamaster.AreaName, SPACE(1)) AS MARKET, COUNT(*) AS BILLS, ',
    'CAST(SUM(billmaster.Tot_Pcs) AS DOUBLE) AS PCS, CAST(SUM(billmaster.Tot_Qty) AS DOUBLE) AS QTY, ',
    'CAST(SUM(billmaster.GAmt) AS DOUBLE) AS GROS_AMT, CAST(SUM(billmaster.NetAmount) AS DOUBLE) AS NETAMT, ',
    'CAST(SUM(billmaster.RecPayAmount) AS DOUBLE) AS RECD_AMT, CAST(SUM(billmaster.NetAmount - billmaster.RecPayAmount) AS DOUBLE) AS BALANCE ',
    'FROM billmaster ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = billmaster.MnuAcTransID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN citymaster SUPP_CITY ON (SUPP_CITY.TrnasID = SUPP.CityCode) ',
    'LEFT JOIN citymaster CUST_CITY ON (CUST_CITY.TrnasID = CUST.CityCode) ',
    'LEFT JOIN statemaster SUPP_ST ON (SUPP_ST.TrnasID = SUPP.AcState) ',
    'LEFT JOIN statemaster CUST_ST ON (CUST_ST.TrnasID = CUST.AcState) ',
    'LEFT JOIN areamaster ON (areamaster.TrnasID = CUST.AreaCode) ',
    IFNULL(ST_WHERE, ''),
    ' GROUP BY billmaster.MnuAcTransID, billmaster.AcTrnasID ORDER BY SUPP_NAME, CUST_NAME');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `AG_DISPTCH_LETTER`$$
CREATE PROCEDURE `AG_DISPTCH_LETTER`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255))
BEGIN
  -- The dispatch report of 083 (Printer's AGENCYDISPATCH): each agency bill (10001) of the
  -- filter with the goods sent by the supplier to the customer (LR, transport, cases, pieces).
  -- The filter names the bill, its customer (AcTrnasID) and supplier (MnuAcTransID).
  SET @pp_period = IFNULL(ST_PERIOD, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, billmaster.TrnasID AS BIL_ID, billmaster.VoucherNo AS VHNO, billmaster.Bill AS BILNO, billmaster.BillDate AS BILDATE, ',
    'IFNULL(companymaster.CoName, SPACE(1)) AS COMPANY, IFNULL(companymaster.CoShtName, SPACE(1)) AS CO_SHRT, ',
    'IFNULL(supplier.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(supplier.CityName, SPACE(1)) AS SUPP_CITY, ',
    'TRIM(CONCAT(IFNULL(supplier.AcFlatNo, ''''), SPACE(1), IFNULL(supplier.AcStreetRd, ''''), SPACE(1), IFNULL(supplier.AcOthers, ''''))) AS SUPP_ADD, ',
    'IFNULL(customer.AcName, SPACE(1)) AS CUST_NAME, IFNULL(customer.CityName, SPACE(1)) AS CUST_CITY, ',
    'TRIM(CONCAT(IFNULL(customer.AcFlatNo, ''''), SPACE(1), IFNULL(customer.AcStreetRd, ''''), SPACE(1), IFNULL(customer.AcOthers, ''''))) AS CUST_ADD, ',
    'TRIM(CONCAT(IFNULL(customer.AcPhone, ''''), SPACE(1), IFNULL(customer.Mobile, ''''))) AS CUST_PHONE, IFNULL(broker.AcName, SPACE(1)) AS BROKER, ',
    'IFNULL(transportermaster.TrnsName, SPACE(1)) AS TRANSPORT, billmaster.LRNumber AS LRNO, billmaster.LRDate AS LRDATE, ',
    'billmaster.NoOfCases AS CASES, billmaster.Destination AS DESTINATION, CAST(billmaster.Tot_Pcs AS DOUBLE) AS PCS, CAST(billmaster.Tot_Qty AS DOUBLE) AS QTY, ',
    'CAST(billmaster.GAmt AS DOUBLE) AS GROS_AMT, CAST(billmaster.NetAmount AS DOUBLE) AS NETAMT, billmaster.SignRecd AS SIGN_RECD, billmaster.Remarks AS REMARKS ',
    'FROM billmaster ',
    'LEFT JOIN accountmaster supplier ON (supplier.TrnasID = billmaster.MnuAcTransID) ',
    'LEFT JOIN accountmaster customer ON (customer.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN accountmaster broker ON (broker.TrnasID = customer.AcBrokerCode) ',
    'LEFT JOIN transportermaster ON (transportermaster.TrnasID = billmaster.TranportrCode) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    IFNULL(ST_WHERE, ''),
    ' ORDER BY billmaster.BillDate, LPAD(billmaster.VoucherNo, 15, ''0''), billmaster.TrnasID');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `AG_AC_REGITER`$$
CREATE PROCEDURE `AG_AC_REGITER`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT, IN ST_JOIN TEXT, IN ST_TYPE INT)
BEGIN
  -- The agency postings (garretra_agency) with their bills, or the agency bills with their
  -- postings (ST_JOIN gives the FROM part and which side leads; ST_TYPE 0 is ledger-wise).
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, ''), @pp_type = IFNULL(ST_TYPE, 0);
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, @pp_type AS REP_TYPE, ',
    'garretra_agency.TrnasID AS TRN_ID, garretra_agency.VoucherNo AS VHNO, garretra_agency.AcDate AS ACDATE, ',
    'garretra_agency.MenuType AS MENU_TYPE, garretra_agency.RecType AS RECTYPE, ',
    'IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, ',
    'IFNULL(billmaster.TrnasID, 0) AS BIL_ID, IFNULL(billmaster.Bill, garretra_agency.Bill) AS BILNO, billmaster.BillDate AS BILDATE, ',
    'CAST(IFNULL(billmaster.NetAmount, 0) AS DOUBLE) AS NETAMT, ',
    'CAST(IFNULL(garretra_agency.DrAmount, 0) AS DOUBLE) AS DR_AMT, CAST(IFNULL(garretra_agency.CrAmount, 0) AS DOUBLE) AS CR_AMT, ',
    'IFNULL(garretra_agency.Remarks, SPACE(1)) AS REMARKS, IFNULL(garretra_agency.UserID, billmaster.UserID) AS USER_ID ',
    IFNULL(ST_JOIN, ' FROM garretra_agency LEFT JOIN billmaster ON (garretra_agency.billid = billmaster.trnasid AND billmaster.menutype = 10001) '),
    ' LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = IFNULL(garretra_agency.AcTrnasID, billmaster.MnuAcTransID)) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = IFNULL(garretra_agency.RefAcTrnasID, billmaster.AcTrnasID)) ',
    'LEFT JOIN citymaster SUPP_CITY ON (SUPP_CITY.TrnasID = SUPP.CityCode) ',
    'LEFT JOIN citymaster CUST_CITY ON (CUST_CITY.TrnasID = CUST.CityCode) ',
    'LEFT JOIN statemaster SUPP_ST ON (SUPP_ST.TrnasID = SUPP.AcState) ',
    'LEFT JOIN statemaster CUST_ST ON (CUST_ST.TrnasID = CUST.AcState) ',
    -- the users (USMT) are joined only when the filter names them: they live in defaultsas
    IF(LOCATE('USMT', UPPER(IFNULL(ST_WHERE, ''))) > 0, 'LEFT JOIN defaultsas.usermster USMT ON (USMT.uid = IFNULL(garretra_agency.UserID, billmaster.UserID)) ', ''),
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY ACDATE, BILDATE, LPAD(VHNO, 15, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `AG_PENDINGLST`$$
CREATE PROCEDURE `AG_PENDINGLST`(IN ST_PERIOD VARCHAR(255), IN ST_WHERE TEXT, IN ST_FRDCHQ_WHERE TEXT, IN ST_HAVING TEXT)
BEGIN
  -- The agency outstanding list: the agency bills (10001) chosen by ST_WHERE with what is
  -- received and the balance, as the pending list window (082) reads them; then, under
  -- ST_FRDCHQ_WHERE, the cheques forwarded against bills (payment lines of type -1 as pay_tble,
  -- paydt their date), each as a row of its own with FRWRD_CHQ_HEADER 'B001'. The callers add ORDER BY / title parameters that a
  -- procedure shared by both cannot take, so the rows come in bill date order.
  SET @pp_period = IFNULL(ST_PERIOD, '');
  SET @pp_from = CONCAT(
    ' FROM billmaster ',
    'LEFT JOIN accountmaster supp ON (billmaster.mnuactransid = supp.trnasid) ',
    'LEFT JOIN accountmaster cust ON (billmaster.actrnasid = cust.trnasid) ',
    'LEFT JOIN statemaster cust_state ON (cust.acstate = cust_state.trnasid) ',
    'LEFT JOIN citymaster supp_city ON (supp.citycode = supp_city.trnasid) ',
    'LEFT JOIN citymaster cust_city ON (cust.citycode = cust_city.trnasid) ',
    'LEFT JOIN accountmaster broker ON (broker.trnasid = cust.acbrokercode) ',
    'LEFT JOIN transportermaster ON (billmaster.tranportrcode = transportermaster.trnasid) ',
    'LEFT JOIN companymaster ON (billmaster.coid = companymaster.trnasid) ');
  SET @pp_cols = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, IFNULL(companymaster.CoShtName, SPACE(1)) AS CO_SHRT, IFNULL(companymaster.CoName, SPACE(1)) AS CO_NAME_CUST, ',
    'billmaster.TrnasID AS BIL_ID, billmaster.VoucherNo AS VHNO, billmaster.Bill AS BILNO, billmaster.BillDate AS BILDATE, ',
    'billmaster.LRNumber AS LRNO, billmaster.LRDate AS LRDT, CAST(billmaster.NetAmount AS DOUBLE) AS NETAMT, ',
    'CAST(billmaster.RecPayAmount AS DOUBLE) AS RECD_AMT, CAST(billmaster.RG_AMT AS DOUBLE) AS RG_AMT, CAST(billmaster.RG_PAID AS DOUBLE) AS RG_PAID, ',
    'CAST(billmaster.TOT_AL AS DOUBLE) AS TOT_ADDLESS, CAST(billmaster.act_recamt AS DOUBLE) AS ACTUAL_RECAMT, ',
    'CAST(billmaster.tot_pcs AS DOUBLE) AS PCS, CAST(billmaster.tot_qty AS DOUBLE) AS QTY, IFNULL(transportermaster.TrnsName, SPACE(1)) AS TRANSPORTER, ',
    'IFNULL(supp.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(supp.CityName, SPACE(1)) AS SUPP_CITY, ',
    'CAST(CONCAT(IFNULL(supp.AcName, SPACE(1)), ''_'', billmaster.MnuAcTransID) AS CHAR) AS SUPP_HEADER, ',
    'IFNULL(cust.AcName, SPACE(1)) AS CUST_NAME, IFNULL(cust.CityName, SPACE(1)) AS CUST_CITY, IFNULL(UPPER(cust_state.StName), SPACE(1)) AS CUST_STATE, ',
    'CAST(CONCAT(IFNULL(cust.AcName, SPACE(1)), ''_'', billmaster.AcTrnasID) AS CHAR) AS CUST_HEADER, IFNULL(broker.AcName, SPACE(1)) AS BROKER, ',
    'CAST(CASE WHEN (billmaster.RecPayAmount = 0 AND billmaster.upd = ''1'') THEN 0 ',
    '  ELSE billmaster.act_recamt + billmaster.TOT_AL - billmaster.RG_AMT - billmaster.RG_PAID - billmaster.RecPayAmount END AS DOUBLE) AS BALANCE, ',
    'CAST(TO_DAYS(CURDATE()) - TO_DAYS(billmaster.BillDate) AS SIGNED) AS DAYS, ',
    'CAST(DATE_FORMAT(billmaster.BillDate, ''%Y%m'') AS UNSIGNED) AS MONTH_HEADER, UPPER(CAST(MONTHNAME(billmaster.BillDate) AS CHAR)) AS MONTHS, ',
    'billmaster.Remarks AS BIL_REMARKS, CAST(billmaster.upd AS SIGNED) AS UPD, ');
  SET @pp_sql = CONCAT(
    @pp_cols,
    '''A001'' AS FRWRD_CHQ_HEADER, CAST(IFNULL(DATE_FORMAT(recdvh.vhdt, ''%d/%m/%Y''), SPACE(1)) AS CHAR) AS PAYVHDT, ',
    'CAST(IFNULL(recdvh.VoucherNo, SPACE(1)) AS CHAR) AS PAYVHNO, CAST(SPACE(1) AS CHAR) AS CHQ_NO, CAST(0 AS DOUBLE) AS CHQ_AMT',
    @pp_from,
    'LEFT JOIN (SELECT MAX(recdtrn_ag.TransDate) AS vhdt, recdtrn_trans_ag.Broker AS id, MAX(recdtrn_ag.VoucherNo) AS VoucherNo ',
    '  FROM recdtrn_ag INNER JOIN recdtrn_trans_ag ON (recdtrn_ag.TrnasID = recdtrn_trans_ag.SlipID) GROUP BY recdtrn_trans_ag.Broker) recdvh ',
    '  ON (recdvh.id = billmaster.TrnasID) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''),
    ' UNION ALL ',
    @pp_cols,
    '''B001'' AS FRWRD_CHQ_HEADER, CAST(DATE_FORMAT(pay_tble.paydt, ''%d/%m/%Y'') AS CHAR) AS PAYVHDT, ',
    'CAST(recdtrn_ag.VoucherNo AS CHAR) AS PAYVHNO, CAST(recdtrn_trans_ag.BillOrCheqNo AS CHAR) AS CHQ_NO, ',
    'CAST(recdtrn_trans_ag.DrAmount + recdtrn_trans_ag.CrAmount AS DOUBLE) AS CHQ_AMT',
    @pp_from,
    'INNER JOIN recdtrn_trans_ag ON (recdtrn_trans_ag.Broker = billmaster.TrnasID AND recdtrn_trans_ag.TypeID = -1) ',
    'INNER JOIN recdtrn_ag ON (recdtrn_ag.TrnasID = recdtrn_trans_ag.SlipID) ',
    'INNER JOIN (SELECT TrnasID AS lineid, BillOrChqDate AS paydt FROM recdtrn_trans_ag) pay_tble ON (pay_tble.lineid = recdtrn_trans_ag.TrnasID) ',
    IFNULL(ST_FRDCHQ_WHERE, ' WHERE (1=2) '),
    ' ORDER BY FRWRD_CHQ_HEADER, BILDATE, LPAD(BILNO, 20, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `REP_DDRETURN`$$
CREATE PROCEDURE `REP_DDRETURN`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT)
BEGIN
  -- The DD / LR returns (ddretmst_ag) of the period with supplier, customer, salesman, the draft
  -- and the payment voucher it came back from.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, ddretmst_ag.TrnasID AS DDR_ID, ddretmst_ag.VHNO AS VHNO, ddretmst_ag.TDATE AS VHDT, ',
    'ddretmst_ag.ETYPE AS ETYPE, IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(SUPP.CityName, SPACE(1)) AS SUPP_CITY, ',
    'IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, IFNULL(CUST.CityName, SPACE(1)) AS CUST_CITY, IFNULL(SMAN.AcName, SPACE(1)) AS SALESMAN, ',
    'ddretmst_ag.BNO AS BILNO, ddretmst_ag.DDNO AS DDNO, ddretmst_ag.DDDT AS DDDT, ddretmst_ag.BANK AS BANK, ',
    'CAST(ddretmst_ag.DDAMT AS DOUBLE) AS DDAMT, ddretmst_ag.PAYVHNO AS PAYVHNO, ddretmst_ag.REASON AS REASON, ',
    'ddretmst_ag.REMARK AS REMARK, ddretmst_ag.CLEAR AS CLEARED, ddretmst_ag.DDTOPARTY AS DDTOPARTY, ',
    'CAST(ddretmst_ag.COM_PAID_AMT AS DOUBLE) AS COMM_PAID_AMT ',
    'FROM ddretmst_ag ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = ddretmst_ag.SUPPID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = ddretmst_ag.CUSTID) ',
    'LEFT JOIN accountmaster SMAN ON (SMAN.TrnasID = ddretmst_ag.SMANAC) ',
    'LEFT JOIN citymaster SUPP_CITY ON (SUPP_CITY.TrnasID = SUPP.CityCode) ',
    'LEFT JOIN citymaster CUST_CITY ON (CUST_CITY.TrnasID = CUST.CityCode) ',
    'LEFT JOIN citymaster SMAN_CITY ON (SMAN_CITY.TrnasID = SMAN.CityCode) ',
    'LEFT JOIN statemaster SUPP_ST ON (SUPP_ST.TrnasID = SUPP.AcState) ',
    'LEFT JOIN statemaster CUST_ST ON (CUST_ST.TrnasID = CUST.AcState) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY ddretmst_ag.TDATE, LPAD(ddretmst_ag.VHNO, 15, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `AG_RG_REPORT`$$
CREATE PROCEDURE `AG_RG_REPORT`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255))
BEGIN
  -- The RG vouchers (10010) with what their dispatches (rg_dispatch) have paid of them
  -- (DISPACTH.RRGPAID) and the rest.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, billmaster.TrnasID AS RGID, billmaster.VoucherNo AS VHNO, ',
    'billmaster.BillDate AS VHDT, billmaster.Bill AS BILNO, IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(SUPP.CityName, SPACE(1)) AS SUPP_CITY, ',
    'IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, IFNULL(CUST.CityName, SPACE(1)) AS CUST_CITY, IFNULL(areamaster.AreaName, SPACE(1)) AS MARKET, ',
    'CAST(billmaster.Tot_Pcs AS DOUBLE) AS PCS, CAST(billmaster.NetAmount AS DOUBLE) AS RG_AMT, ',
    'CAST(IFNULL(DISPACTH.RRGPAID, 0) AS DOUBLE) AS RG_DISPATCHED, CAST(billmaster.NetAmount - IFNULL(DISPACTH.RRGPAID, 0) AS DOUBLE) AS RG_BALANCE, ',
    'billmaster.Remarks AS REMARKS ',
    'FROM billmaster ',
    'LEFT JOIN (SELECT rgvhid, SUM(rgamt) AS RRGPAID FROM rg_dispatch GROUP BY rgvhid) DISPACTH ON (DISPACTH.rgvhid = billmaster.TrnasID) ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = billmaster.MnuAcTransID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN citymaster SUPP_CITY ON (SUPP_CITY.TrnasID = SUPP.CityCode) ',
    'LEFT JOIN citymaster CUST_CITY ON (CUST_CITY.TrnasID = CUST.CityCode) ',
    'LEFT JOIN statemaster SUPP_ST ON (SUPP_ST.TrnasID = SUPP.AcState) ',
    'LEFT JOIN statemaster CUST_ST ON (CUST_ST.TrnasID = CUST.AcState) ',
    'LEFT JOIN areamaster ON (areamaster.TrnasID = CUST.AreaCode) ',
    IFNULL(ST_WHERE, ''),
    ' ORDER BY billmaster.BillDate, LPAD(billmaster.VoucherNo, 15, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `AG_RG_PAID_PENDING`$$
CREATE PROCEDURE `AG_RG_PAID_PENDING`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255))
BEGIN
  -- RG paid directly in the payments: the RG vouchers (10010) with what the agency payments have
  -- adjusted of them (billmaster.RG_PAID) and what is still pending (upd '0').
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, billmaster.TrnasID AS RGID, billmaster.VoucherNo AS VHNO, ',
    'billmaster.BillDate AS VHDT, billmaster.Bill AS BILNO, IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, ',
    'IFNULL(CUST.CityName, SPACE(1)) AS CUST_CITY, CAST(billmaster.NetAmount AS DOUBLE) AS RG_AMT, CAST(billmaster.RG_PAID AS DOUBLE) AS RG_PAID, ',
    'CAST(billmaster.NetAmount - billmaster.RG_PAID AS DOUBLE) AS RG_BALANCE, ',
    'CAST(IF(billmaster.upd = ''1'', ''PAID'', ''PENDING'') AS CHAR) AS RG_STATUS, billmaster.Remarks AS REMARKS ',
    'FROM billmaster ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = billmaster.MnuAcTransID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN citymaster SUPP_CITY ON (SUPP_CITY.TrnasID = SUPP.CityCode) ',
    'LEFT JOIN citymaster CUST_CITY ON (CUST_CITY.TrnasID = CUST.CityCode) ',
    'LEFT JOIN statemaster SUPP_ST ON (SUPP_ST.TrnasID = SUPP.AcState) ',
    'LEFT JOIN statemaster CUST_ST ON (CUST_ST.TrnasID = CUST.AcState) ',
    'LEFT JOIN areamaster ON (areamaster.TrnasID = CUST.AreaCode) ',
    IFNULL(ST_WHERE, ''),
    ' ORDER BY billmaster.BillDate, LPAD(billmaster.VoucherNo, 15, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `AG_RGDISPATCH`$$
CREATE PROCEDURE `AG_RGDISPATCH`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255))
BEGIN
  -- The RG dispatches (rg_dispatch) of the period with the RG voucher each pays and the dealer
  -- bill it went with.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, rg_dispatch.TrnasID AS DISP_ID, rg_dispatch.VHNO AS VHNO, rg_dispatch.VHDT AS VHDT, ',
    'IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, IFNULL(CUST.CityName, SPACE(1)) AS CUST_CITY, ',
    'rg_dispatch.RGVHID AS RGID, IFNULL(RG.VoucherNo, SPACE(1)) AS RG_VHNO, RG.BillDate AS RG_DATE, ',
    'CAST(rg_dispatch.PCS AS DOUBLE) AS PCS, CAST(rg_dispatch.BALPCS AS DOUBLE) AS BALPCS, CAST(rg_dispatch.RGAMT AS DOUBLE) AS RGAMT, ',
    'CAST(rg_dispatch.EXPAMT AS DOUBLE) AS EXPAMT, CAST(rg_dispatch.EXTRAMT AS DOUBLE) AS EXTRAMT, ',
    'rg_dispatch.DLR_LRNO AS LRNO, rg_dispatch.DLR_LRDT AS LRDT, rg_dispatch.ADJRG AS ADJRG, rg_dispatch.UPD AS UPD, rg_dispatch.REMARK AS REMARKS ',
    'FROM rg_dispatch ',
    'LEFT JOIN billmaster RG ON (RG.TrnasID = rg_dispatch.RGVHID) ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = rg_dispatch.SUPPID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = rg_dispatch.CUSTID) ',
    'LEFT JOIN citymaster SUPP_CITY ON (SUPP_CITY.TrnasID = SUPP.CityCode) ',
    'LEFT JOIN citymaster CUST_CITY ON (CUST_CITY.TrnasID = CUST.CityCode) ',
    'LEFT JOIN statemaster SUPP_ST ON (SUPP_ST.TrnasID = SUPP.AcState) ',
    'LEFT JOIN statemaster CUST_ST ON (CUST_ST.TrnasID = CUST.AcState) ',
    'LEFT JOIN areamaster ON (areamaster.TrnasID = CUST.AreaCode) ',
    IFNULL(ST_WHERE, ''),
    ' ORDER BY rg_dispatch.VHDT, LPAD(rg_dispatch.VHNO, 15, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `AG_RGDISPVHR`$$
CREATE PROCEDURE `AG_RGDISPVHR`(IN ST_WHERE TEXT, IN ST_TITLE VARCHAR(255))
BEGIN
  -- One RG dispatch voucher for printing (058 passes its TrnasID in ST_WHERE).
  SET @pp_title = IFNULL(ST_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_title AS REP_TITLE, rg_dispatch.TrnasID AS DISP_ID, rg_dispatch.VHNO AS VHNO, rg_dispatch.VHDT AS VHDT, rg_dispatch.TITLE AS VH_TITLE, ',
    'IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(SUPP.CityName, SPACE(1)) AS SUPP_CITY, ',
    'IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, IFNULL(CUST.CityName, SPACE(1)) AS CUST_CITY, ',
    'IFNULL(RG.VoucherNo, SPACE(1)) AS RG_VHNO, RG.BillDate AS RG_DATE, CAST(IFNULL(RG.NetAmount, 0) AS DOUBLE) AS RG_NETAMT, ',
    'CAST(rg_dispatch.PCS AS DOUBLE) AS PCS, CAST(rg_dispatch.RGAMT AS DOUBLE) AS RGAMT, CAST(rg_dispatch.EXPAMT AS DOUBLE) AS EXPAMT, ',
    'CAST(rg_dispatch.EXTRAMT AS DOUBLE) AS EXTRAMT, IFNULL(DLR.Bill, SPACE(1)) AS DLR_BILNO, rg_dispatch.DLR_LRNO AS LRNO, rg_dispatch.DLR_LRDT AS LRDT, ',
    'IFNULL(transportermaster.TrnsName, SPACE(1)) AS TRANSPORTER, rg_dispatch.REMARK AS REMARKS ',
    'FROM rg_dispatch ',
    'LEFT JOIN billmaster RG ON (RG.TrnasID = rg_dispatch.RGVHID) ',
    'LEFT JOIN billmaster DLR ON (DLR.TrnasID = rg_dispatch.DLR_BILID) ',
    'LEFT JOIN transportermaster ON (transportermaster.TrnasID = rg_dispatch.DLR_TRNSP_ID) ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = rg_dispatch.SUPPID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = rg_dispatch.CUSTID) ',
    IFNULL(ST_WHERE, ''), ' ORDER BY rg_dispatch.TrnasID');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `REP_AGFINAL`$$
CREATE PROCEDURE `REP_AGFINAL`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255))
BEGIN
  -- The agency bills (10001) of the period with their supplier and customer, amounts, what is
  -- received and the balance (083 total transactions).
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, billmaster.TrnasID AS BIL_ID, billmaster.VoucherNo AS VHNO, ',
    'billmaster.Bill AS BILNO, billmaster.BillDate AS BILDATE, billmaster.LotNo AS ITEM, billmaster.LRNumber AS LRNO, ',
    'IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(SUPP.CityName, SPACE(1)) AS SUPP_CITY, ',
    'CAST(CONCAT(IFNULL(SUPP.AcName, SPACE(1)), ''_'', billmaster.MnuAcTransID) AS CHAR) AS SUPP_HEADER, ',
    'IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, IFNULL(CUST.CityName, SPACE(1)) AS CUST_CITY, ',
    'CAST(billmaster.Tot_Pcs AS DOUBLE) AS PCS, CAST(billmaster.Tot_Qty AS DOUBLE) AS QTY, CAST(billmaster.GAmt AS DOUBLE) AS GROS_AMT, ',
    'CAST(billmaster.Taxble_Amt AS DOUBLE) AS TAXABLE_AMT, CAST(billmaster.NetAmount AS DOUBLE) AS NETAMT, ',
    'CAST(billmaster.RecPayAmount AS DOUBLE) AS RECD_AMT, CAST(billmaster.NetAmount - billmaster.RecPayAmount AS DOUBLE) AS BALANCE ',
    'FROM billmaster ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = billmaster.MnuAcTransID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN citymaster SUPP_CITY ON (SUPP_CITY.TrnasID = SUPP.CityCode) ',
    'LEFT JOIN citymaster CUST_CITY ON (CUST_CITY.TrnasID = CUST.CityCode) ',
    'LEFT JOIN statemaster SUPP_ST ON (SUPP_ST.TrnasID = SUPP.AcState) ',
    'LEFT JOIN statemaster CUST_ST ON (CUST_ST.TrnasID = CUST.AcState) ',
    IFNULL(ST_WHERE, ''),
    ' ORDER BY billmaster.BillDate, LPAD(billmaster.Bill, 20, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

-- Pending lists, registers and checks of 085, 086 and 088 (GARRETRA.Printer).
DROP PROCEDURE IF EXISTS `INW_OUT_PENDINGLIST`$$
CREATE PROCEDURE `INW_OUT_PENDINGLIST`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT,
  IN ST_PRNT_TBLE VARCHAR(20), IN ST_CHLD_TBLE VARCHAR(20), IN ST_PSRK_01 TEXT, IN ST_PSRK_02 TEXT)
BEGIN
  -- One row per line of the chosen inward/outward documents (ST_WHERE on billmaster) with what
  -- the documents made against it have taken (lines of ST_CHLD_TBLE whose link column, uid or
  -- ST_PSRK_02, holds the line's TrnasID: their conpcs/conqty) and the balance (BALPCS, BALQTY).
  -- ST_PSRK_01 adds to the child join.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, billmaster.TrnasID AS BIL_ID, billmaster.MenuType AS MENU_TYPE, ',
    'IFNULL(menumaster.MenuDesc, SPACE(1)) AS MENU, billmaster.VoucherNo AS VHNO, billmaster.Bill AS BILNO, billmaster.BillDate AS BILDATE, ',
    'IFNULL(party.AcName, SPACE(1)) AS PARTY, IFNULL(companymaster.CoShtName, SPACE(1)) AS CO_SHRT, ',
    'PARNT.srno AS SRNO, IFNULL(itemmaster.ItemName, SPACE(1)) AS ITEM, PARNT.lotno AS LOTNO, ',
    'CAST(PARNT.pcs AS DOUBLE) AS PCS, CAST(PARNT.qty AS DOUBLE) AS QTY, ',
    'CAST(IFNULL(SUM(CHLD.conpcs), 0) AS DOUBLE) AS RECD_PCS, CAST(IFNULL(SUM(CHLD.conqty), 0) AS DOUBLE) AS RECD_QTY, ',
    'CAST(PARNT.pcs - IFNULL(SUM(CHLD.conpcs), 0) AS DOUBLE) AS BALPCS, CAST(PARNT.qty - IFNULL(SUM(CHLD.conqty), 0) AS DOUBLE) AS BALQTY, ',
    'CAST(TO_DAYS(CURDATE()) - TO_DAYS(billmaster.BillDate) AS SIGNED) AS DAYS ',
    'FROM billmaster INNER JOIN ', IF(LOWER(TRIM(IFNULL(ST_PRNT_TBLE, ''))) = 'ctrans', 'ctrans', 'btrans'), ' PARNT ',
    'ON (PARNT.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN ', IF(LOWER(TRIM(IFNULL(ST_CHLD_TBLE, ''))) = 'ctrans', 'ctrans', 'btrans'), ' CHLD ',
    'ON (CHLD.', IF(TRIM(IFNULL(ST_PSRK_02, '')) REGEXP '^[A-Za-z_][A-Za-z_0-9]*$', TRIM(ST_PSRK_02), 'uid'), ' = PARNT.trnasid) ',
    'AND (CHLD.trnasid <> PARNT.trnasid) ', IFNULL(ST_PSRK_01, ''), ' ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = PARNT.itemcode) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    IF(TRIM(IFNULL(ST_WHERE, '')) = '', ' WHERE (0=0) ', ST_WHERE),
    ' GROUP BY PARNT.trnasid ', IFNULL(ST_HAVING, ''), ' ORDER BY BILDATE, LPAD(VHNO, 15, ''0''), BIL_ID, SRNO');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `REP_CHALN_PENDING`$$
CREATE PROCEDURE `REP_CHALN_PENDING`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT)
BEGIN
  -- The commission challans (billmaster 22xx, lines in ctrans) with what sale bills have taken
  -- of their lines (btrans lines whose uid is the challan line): SALE_AMT 0 is still pending.
  -- The agency payment saves a challan with the supplier in AcTrnasID, the customer in
  -- MnuAcTransID and its payment voucher in BRKCHLNID (recdtrn_ag: the amount and rate of the
  -- commission, which the change of commission rate filters on and rewrites).
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, billmaster.TrnasID AS CHLN_ID, billmaster.MenuType AS MENU_TYPE, ',
    'billmaster.VoucherNo AS VHNO, billmaster.Bill AS CHLN_NO, billmaster.BillDate AS CHLN_DATE, ',
    'IFNULL(SUPP.AcName, SPACE(1)) AS SUPP_NAME, IFNULL(SUPP.CityName, SPACE(1)) AS SUPP_CITY, ',
    'CAST(CONCAT(IFNULL(SUPP.AcName, SPACE(1)), ''_'', billmaster.AcTrnasID) AS CHAR) AS SUPP_HEADER, ',
    'IFNULL(CUST.AcName, SPACE(1)) AS CUST_NAME, CAST(billmaster.NetAmount AS DOUBLE) AS CHLN_AMT, ',
    'CAST(IFNULL((SELECT SUM(ctrans.amount) FROM ctrans WHERE ctrans.billtransid = billmaster.TrnasID), 0) AS DOUBLE) AS COMM_AMT, ',
    'CAST(IFNULL((SELECT SUM(btrans.amount) FROM ctrans INNER JOIN btrans ON (btrans.uid = ctrans.trnasid) ',
    '  WHERE ctrans.billtransid = billmaster.TrnasID), 0) AS DOUBLE) AS SALE_AMT, billmaster.Remarks AS REMARKS, ',
    'billmaster.TrnasID AS CHLAN_ID, billmaster.CoID AS BROK_COM_ID, IFNULL(companymaster.CoShtName, SPACE(1)) AS COM_SHRT, ',
    'IFNULL(SUPP.AcName, SPACE(1)) AS SUPPLIER, IFNULL(SUPP.TrnasID, 0) AS BOOKID, IFNULL(SUPP.doc_by, SPACE(1)) AS DOCMNT_BY, ',
    'TRIM(CONCAT(IFNULL(SUPP.AcFlatNo, ''''), SPACE(1), IFNULL(SUPP.AcStreetRd, ''''), SPACE(1), IFNULL(SUPP.AcOthers, ''''), SPACE(1), IFNULL(SUPP.CityName, ''''))) AS SUPP_ADD_JOINED, ',
    'IFNULL(CUST.AcName, SPACE(1)) AS CUSTOMER, IFNULL(CUST.CityName, SPACE(1)) AS CUST_CITY, ',
    'IFNULL(recdtrn_ag.TrnasID, 0) AS RECD_ID, CAST(IFNULL(recdtrn_ag.BrokAmt, 0) AS DOUBLE) AS PAYMENT_AMT, CAST(IFNULL(recdtrn_ag.BrokPer, 0) AS DOUBLE) AS BROK_RATE, ',
    'IFNULL((SELECT MIN(ctrans.trnasid) FROM ctrans WHERE ctrans.billtransid = billmaster.TrnasID), SPACE(1)) AS CTRAN_TRN_ID, ',
    'IFNULL((SELECT MIN(ctrans.sizedesc) FROM ctrans WHERE ctrans.billtransid = billmaster.TrnasID), SPACE(1)) AS SEL_BILLS ',
    'FROM billmaster ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = billmaster.MnuAcTransID) ',
    'LEFT JOIN recdtrn_ag ON (recdtrn_ag.TrnasID = billmaster.BRKCHLNID) ',
    'LEFT JOIN companymaster ON (companymaster.TrnasID = billmaster.CoID) ',
    'LEFT JOIN citymaster SUPP_CITY ON (SUPP_CITY.TrnasID = SUPP.CityCode) ',
    'LEFT JOIN citymaster CUST_CITY ON (CUST_CITY.TrnasID = CUST.CityCode) ',
    'LEFT JOIN statemaster SUPP_ST ON (SUPP_ST.TrnasID = SUPP.AcState) ',
    'LEFT JOIN statemaster CUST_ST ON (CUST_ST.TrnasID = CUST.AcState) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY SUPP_NAME, billmaster.BillDate, LPAD(billmaster.Bill, 20, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `REP_NOTEPAD`$$
CREATE PROCEDURE `REP_NOTEPAD`(IN ST_WHERE TEXT, IN ST_REP_TITLE VARCHAR(255))
BEGIN
  -- The letters of the notepad (one by its TrnasID, or the register of 085's notepad report)
  -- with the party's name and address.
  SET @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_title AS REP_TITLE, notepad.TrnasID AS LETTER_ID, notepad.VhNo AS VHNO, notepad.TDate AS LETTER_DATE, ',
    'notepad.Header AS HEADER, notepad.Letter AS LETTER, IFNULL(PARTY.AcName, SPACE(1)) AS PARTY, ',
    'IFNULL(PARTY.AcFlatNo, SPACE(1)) AS PARTY_ADD1, IFNULL(PARTY.AcStreetRd, SPACE(1)) AS PARTY_ADD2, ',
    'IFNULL(PARTY.AcOthers, SPACE(1)) AS PARTY_ADD3, IFNULL(PARTY.CityName, SPACE(1)) AS PARTY_CITY, ',
    'IFNULL(UPPER(statemaster.StName), SPACE(1)) AS PARTY_STATE, IFNULL(PARTY.AcPin, SPACE(1)) AS PARTY_PIN ',
    'FROM notepad ',
    'LEFT JOIN accountmaster PARTY ON (PARTY.TrnasID = notepad.PartyID) ',
    'LEFT JOIN statemaster ON (statemaster.TrnasID = PARTY.AcState) ',
    IFNULL(ST_WHERE, ''), ' ORDER BY notepad.TDate, notepad.TrnasID');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `DATA_CHECK_ERROR`$$
CREATE PROCEDURE `DATA_CHECK_ERROR`(IN pWHERE TEXT, IN pHAVING TEXT)
BEGIN
  -- Each chosen bill against its own parts: the item lines (btrans) plus the add/less lines
  -- (bill_add_less_trans) against its net amount (DIFF_AMT), and the party's ledger posting of
  -- the bill (garretra rows of its id and menu type) against it (LEDGER_DIFF).
  SET @pp_sql = CONCAT(
    'SELECT billmaster.TrnasID AS BIL_ID, billmaster.MenuType AS MENU_TYPE, IFNULL(menumaster.MenuDesc, SPACE(1)) AS MENU, ',
    'IFNULL(book.AcName, SPACE(1)) AS BOOK, billmaster.VoucherNo AS VHNO, billmaster.Bill AS BILNO, billmaster.BillDate AS BILDATE, ',
    'IFNULL(party.AcName, SPACE(1)) AS PARTY, CAST(billmaster.NetAmount AS DOUBLE) AS NETAMT, ',
    'CAST(IFNULL(itm.amt, 0) AS DOUBLE) AS ITEM_AMT, CAST(IFNULL(al.amt, 0) AS DOUBLE) AS ADDLESS_AMT, ',
    'CAST(ROUND(billmaster.NetAmount - IFNULL(itm.amt, 0) - IFNULL(al.amt, 0), 2) AS DOUBLE) AS DIFF_AMT, ',
    'CAST(IFNULL(led.amt, 0) AS DOUBLE) AS LEDGER_AMT, CAST(ROUND(billmaster.NetAmount - IFNULL(led.amt, 0), 2) AS DOUBLE) AS LEDGER_DIFF ',
    'FROM billmaster ',
    'LEFT JOIN (SELECT billtransid, SUM(amount) AS amt FROM btrans GROUP BY billtransid) itm ON (itm.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN (SELECT billtransid, SUM(amount) AS amt FROM bill_add_less_trans GROUP BY billtransid) al ON (al.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN (SELECT billid, menutype, acactrnasid, SUM(ABS(dramount - cramount)) AS amt FROM ',
    '  (SELECT garretra.BillID AS billid, garretra.MenuType AS menutype, garretra.AcTrnasID AS acactrnasid, garretra.DrAmount AS dramount, garretra.CrAmount AS cramount FROM garretra) g ',
    '  GROUP BY billid, menutype, acactrnasid) led ON (led.billid = billmaster.TrnasID AND led.menutype = billmaster.MenuType AND led.acactrnasid = billmaster.AcTrnasID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    'LEFT JOIN accountmaster book ON (book.TrnasID = billmaster.MnuAcTransID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    IFNULL(pWHERE, ''), ' ', IFNULL(pHAVING, ''),
    ' ORDER BY billmaster.MenuType, billmaster.BillDate, LPAD(billmaster.VoucherNo, 15, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `useractionlog`$$
CREATE PROCEDURE `useractionlog`(IN pPERIOD VARCHAR(255), IN PWHERE TEXT)
BEGIN
  -- The user action log (logs) of the period: who did what on which menu and document.
  SET @pp_period = IFNULL(pPERIOD, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, logs.TrnasID AS LOG_ID, logs.ActionDt AS ACTION_DT, logs.ActDtTime AS ACTION_TIME, ',
    'logs.UserID AS USER_ID, logs.UserName AS USER_NAME, logs.PCName AS PC_NAME, logs.CoID AS COID, logs.CoName AS COMPANY, ',
    'logs.ParentMenu AS PARENT_MENU, logs.MenuType AS MENU_TYPE, logs.MenuName AS MENU, logs.ActionType AS ACTION_TYPE, ',
    'logs.DocDt AS DOC_DT, logs.Reason AS REASON ',
    'FROM logs ', IFNULL(PWHERE, ''), ' ORDER BY logs.ActionDt, logs.ActDtTime, logs.TrnasID');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `VATFORM201`$$
CREATE PROCEDURE `VATFORM201`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT)
BEGIN
  -- Form 201 (VAT return): the chosen bills with the party's TIN, the taxable value, the tax rate
  -- and the tax (the GST add-less amounts the bill screens save on the bill).
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, billmaster.TrnasID AS BIL_ID, billmaster.MenuType AS MENU_TYPE, ',
    'IFNULL(book.AcName, SPACE(1)) AS BOOK, billmaster.VoucherNo AS VHNO, billmaster.Bill AS BILNO, billmaster.BillDate AS BILDATE, ',
    'IFNULL(party.AcName, SPACE(1)) AS PARTY, IFNULL(party.AcExiseNo, SPACE(1)) AS PARTY_TIN, ',
    'CAST(billmaster.Taxble_Amt AS DOUBLE) AS TAXABLE_AMT, CAST(billmaster.TaxPerc AS DOUBLE) AS TAX_PERC, ',
    'CAST(billmaster.CGST_Amt + billmaster.SGST_Amt + billmaster.IGST_Amt AS DOUBLE) AS TAX_AMT, CAST(billmaster.NetAmount AS DOUBLE) AS NETAMT ',
    'FROM billmaster ',
    'LEFT JOIN accountmaster book ON (book.TrnasID = billmaster.MnuAcTransID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY billmaster.BillDate, LPAD(billmaster.Bill, 20, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `REP_STUDENT_FEE_LIST`$$
CREATE PROCEDURE `REP_STUDENT_FEE_LIST`(IN ST_WHERE TEXT, IN ST_REP_PERIOD VARCHAR(255), IN ST_BASICAMT DOUBLE)
BEGIN
  -- The fee receipts (recdtrn) of the students (student) in the period, one row per student with
  -- the fee paid and what is left of the basic fee the window gives.
  SET @pp_period = IFNULL(ST_REP_PERIOD, ''), @pp_basic = IFNULL(ST_BASICAMT, 0);
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, student.TrnasID AS STUDENT_ID, IFNULL(student.GR_No, SPACE(1)) AS GR_NO, ',
    'IFNULL(student.Roll_No, SPACE(1)) AS ROLL_NO, IFNULL(TRIM(CONCAT(student.Surname, SPACE(1), student.St_Name, SPACE(1), student.Fathr_Name)), IFNULL(stac.AcName, SPACE(1))) AS STUDENT, ',
    'IFNULL(student.Pr_Std, SPACE(1)) AS STANDARD, IFNULL(student.Division, SPACE(1)) AS DIVISION, ',
    'COUNT(recdtrn.TrnasID) AS RECEIPTS, CAST(SUM(recdtrn.Amount) AS DOUBLE) AS FEE_PAID, ',
    'CAST(@pp_basic AS DOUBLE) AS BASIC_AMT, CAST(@pp_basic - SUM(recdtrn.Amount) AS DOUBLE) AS FEE_BALANCE, ',
    'MAX(recdtrn.TransDate) AS LAST_PAID_DT ',
    'FROM recdtrn ',
    'LEFT JOIN accountmaster stac ON (stac.TrnasID = recdtrn.AcTransID) ',
    'LEFT JOIN student ON (student.TrnasID = IF(recdtrn.Studnt_ID <> 0, recdtrn.Studnt_ID, stac.Studnt_ID)) ',
    IFNULL(ST_WHERE, ''),
    ' GROUP BY recdtrn.AcTransID ORDER BY STANDARD, DIVISION, STUDENT');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

-- GST register (065 GSTR-2 print), school, payment details, design sub-list stock and yarn
-- production reports of the printer.
DROP PROCEDURE IF EXISTS `GST_TRANS`$$
CREATE PROCEDURE `GST_TRANS`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REPTITLE VARCHAR(255), IN ST_HAVING TEXT, IN ST_ACYEAR VARCHAR(50))
BEGIN
  -- One row per bill (ST_WHERE: " and ..." conditions on billmaster) with its taxable value and
  -- its GST add-less lines (bill_add_less_trans of behavior IGST, CGST, SGST, as the bill screens
  -- save them) spread by tax and rate: I_<rate>_AMT, C_<rate>_AMT, S_<rate>_AMT.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REPTITLE, ''), @pp_year = IFNULL(ST_ACYEAR, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, @pp_year AS AC_YEAR, billmaster.TrnasID AS id, billmaster.MenuType AS MENU_TYPE, ',
    'IFNULL(book.AcName, SPACE(1)) AS BOOK_NAME, billmaster.Bill AS BNO, billmaster.BillDate AS BDT, ',
    'IFNULL(party.AcName, SPACE(1)) AS PARTY_NAME, TRIM(IFNULL(party.AcExiseNo, SPACE(1))) AS PARTY_GSTIN, ',
    'CAST(IF(TRIM(IFNULL(party.AcExiseNo, '''')) = '''', ''UNREGISTERED'', ''REGISTERED'') AS CHAR) AS PARTY_GST_TYPE, ',
    'CAST(billmaster.Taxble_Amt AS DOUBLE) AS TAMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''IGST'' AND gst.rateamount = 0.1 THEN gst.amount ELSE 0 END) AS DOUBLE) AS I_01_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''IGST'' AND gst.rateamount = 5 THEN gst.amount ELSE 0 END) AS DOUBLE) AS I_5_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''IGST'' AND gst.rateamount = 12 THEN gst.amount ELSE 0 END) AS DOUBLE) AS I_12_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''IGST'' AND gst.rateamount = 18 THEN gst.amount ELSE 0 END) AS DOUBLE) AS I_18_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''IGST'' AND gst.rateamount = 28 THEN gst.amount ELSE 0 END) AS DOUBLE) AS I_28_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''CGST'' AND gst.rateamount = 2.5 THEN gst.amount ELSE 0 END) AS DOUBLE) AS C_2_5_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''CGST'' AND gst.rateamount = 6 THEN gst.amount ELSE 0 END) AS DOUBLE) AS C_6_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''CGST'' AND gst.rateamount = 9 THEN gst.amount ELSE 0 END) AS DOUBLE) AS C_9_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''CGST'' AND gst.rateamount = 14 THEN gst.amount ELSE 0 END) AS DOUBLE) AS C_14_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''SGST'' AND gst.rateamount = 2.5 THEN gst.amount ELSE 0 END) AS DOUBLE) AS S_2_5_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''SGST'' AND gst.rateamount = 6 THEN gst.amount ELSE 0 END) AS DOUBLE) AS S_6_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''SGST'' AND gst.rateamount = 9 THEN gst.amount ELSE 0 END) AS DOUBLE) AS S_9_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''SGST'' AND gst.rateamount = 14 THEN gst.amount ELSE 0 END) AS DOUBLE) AS S_14_AMT, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''IGST'' THEN gst.amount ELSE 0 END) AS DOUBLE) AS TOT_IGST, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''CGST'' THEN gst.amount ELSE 0 END) AS DOUBLE) AS TOT_CGST, ',
    'CAST(SUM(CASE WHEN gst.behavior = ''SGST'' THEN gst.amount ELSE 0 END) AS DOUBLE) AS TOT_SGST, ',
    'CAST(billmaster.NetAmount AS DOUBLE) AS _TOTAL ',
    'FROM billmaster ',
    'LEFT JOIN bill_add_less_trans gst ON (gst.billtransid = billmaster.TrnasID AND gst.behavior IN (''IGST'', ''CGST'', ''SGST'')) ',
    'LEFT JOIN accountmaster book ON (book.TrnasID = billmaster.MnuAcTransID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    'WHERE (1=1) ', IFNULL(ST_WHERE, ''), ' GROUP BY billmaster.TrnasID ', IFNULL(ST_HAVING, ''),
    ' ORDER BY BOOK_NAME, billmaster.BillDate, LPAD(billmaster.Bill, 20, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `REP_STUDENT_MST`$$
CREATE PROCEDURE `REP_STUDENT_MST`(IN ST_WHERE TEXT)
BEGIN
  -- The student master card (076 prints one student by its TrnasID).
  SET @pp_sql = CONCAT(
    'SELECT student.TrnasID AS STUDENT_ID, student.Code AS CODE, student.GR_No AS GR_NO, student.Roll_No AS ROLL_NO, ',
    'student.Surname AS SURNAME, student.St_Name AS ST_NAME, student.Fathr_Name AS FATHR_NAME, student.Mothr_Name AS MOTHR_NAME, ',
    'student.Gender AS GENDER, student.Date_O_Brt AS DATE_O_BRT, student.Place_Brth AS PLACE_BRTH, student.Date_O_Adm AS DATE_O_ADM, ',
    'student.Admn_Strd AS ADMN_STRD, student.PR_Std AS PR_STD, student.Division AS DIVISION, student.Religion AS RELIGION, ',
    'student.Caste AS CASTE, student.Add1 AS ADD1, student.Add2 AS ADD2, student.City AS CITY, student.Phone AS PHONE, ',
    'student.Mob AS MOB, student.Email AS EMAIL, student.Gurdn_Name AS GURDN_NAME, student.Lst_Schl AS LST_SCHL, student.Img_Name AS IMG_NAME ',
    'FROM student ', IFNULL(ST_WHERE, ''), ' ORDER BY student.PR_Std, student.Division, student.Roll_No');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `REP_STUDENT_FEE_RECPT`$$
CREATE PROCEDURE `REP_STUDENT_FEE_RECPT`(IN ST_WHERE TEXT, IN ST_AMT_WORDS VARCHAR(500), IN ST_DUE_MNTH VARCHAR(50))
BEGIN
  -- A fee receipt (recdtrn, 102 prints one by its TrnasID): one row per fee head of it (its
  -- recdtrn_trans lines: ALDESC, ALOUTAMT) with the student, the amount in words and the month
  -- the next fee is due.
  SET @pp_words = IFNULL(ST_AMT_WORDS, ''), @pp_due = IFNULL(ST_DUE_MNTH, '');
  SET @pp_sql = CONCAT(
    'SELECT recdtrn.TrnasID AS RECPT_ID, recdtrn.VoucherNo AS _NB, recdtrn.TransDate AS RECPT_DT, recdtrn.QTR AS QTR, ',
    'CAST(recdtrn.Amount AS DOUBLE) AS Amount, @pp_words AS AMT_WORDS, @pp_due AS DUE_MONTH, ',
    'IFNULL(student.Code, SPACE(1)) AS CODE, IFNULL(TRIM(CONCAT(student.Surname, SPACE(1), student.St_Name, SPACE(1), student.Fathr_Name)), IFNULL(stac.AcName, SPACE(1))) AS ST_NAME, ',
    'IFNULL(student.PR_Std, recdtrn.PR_Std) AS PR_STD, IFNULL(student.Division, SPACE(1)) AS DIVISION, ',
    'recdtrn.Fees_Frm AS FEES_FRM, recdtrn.Fees_To AS FEES_TO, recdtrn.Chq_No AS CHQ_NO, recdtrn.Bank AS BANK, ',
    'IFNULL(recdtrn_trans.SrNo, 0) AS SRNO, IFNULL(recdtrn_trans.TypeItem, SPACE(1)) AS ALDESC, CAST(IFNULL(recdtrn_trans.ALOutPut, 0) AS DOUBLE) AS ALOUTAMT ',
    'FROM recdtrn ',
    'LEFT JOIN recdtrn_trans ON (recdtrn_trans.SlipID = recdtrn.TrnasID) ',
    'LEFT JOIN accountmaster stac ON (stac.TrnasID = recdtrn.AcTransID) ',
    'LEFT JOIN student ON (student.TrnasID = IF(recdtrn.Studnt_ID <> 0, recdtrn.Studnt_ID, stac.Studnt_ID)) ',
    IFNULL(ST_WHERE, ''), ' ORDER BY recdtrn.TrnasID, recdtrn_trans.SrNo');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `RECPAY_BIL_DETAILS`$$
CREATE PROCEDURE `RECPAY_BIL_DETAILS`(IN ST_WHERE TEXT, IN ST_HAVING TEXT, IN ST_TITLE VARCHAR(255), IN ST_PERIOD VARCHAR(255))
BEGIN
  -- The receipts and payments (recdtrn) with the bills each settles, one row per recdtrn_trans line:
  -- the bill, its amount and the part of it settled here (a line on account names no bill).
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, recdtrn.TrnasID AS VHID, recdtrn.VoucherNo AS VHNO, recdtrn.TransDate AS VHDT, ',
    'recdtrn.mnuType AS MENU_TYPE, IFNULL(book.AcName, SPACE(1)) AS BOOK, IFNULL(party.AcName, SPACE(1)) AS PARTY, ',
    'IFNULL(party.CityName, SPACE(1)) AS CITY, recdtrn.Chq_No AS CHQ_NO, recdtrn.Chq_Dt AS CHQ_DT, recdtrn.Bank AS BANK, ',
    'CAST(recdtrn.Amount AS DOUBLE) AS VH_AMT, recdtrn_trans.SrNo AS SRNO, IFNULL(BILL.Bill, recdtrn_trans.BillNo) AS BILLNO, ',
    'IFNULL(BILL.BillDate, recdtrn_trans.BillOrChqDate) AS BILLDATE, CAST(IFNULL(BILL.NetAmount, 0) AS DOUBLE) AS BILL_AMT, ',
    'CAST(ABS(recdtrn_trans.DrAmount - recdtrn_trans.CrAmount) AS DOUBLE) AS PAID_AMT, CAST(recdtrn_trans.TDSAmount AS DOUBLE) AS TDS_AMT, ',
    'IFNULL(broker.AcName, SPACE(1)) AS BROKER, recdtrn.Remarks AS REMARKS ',
    'FROM recdtrn ',
    'INNER JOIN recdtrn_trans ON (recdtrn_trans.SlipID = recdtrn.TrnasID) ',
    'LEFT JOIN billmaster BILL ON (BILL.TrnasID = recdtrn_trans.BillID AND recdtrn_trans.BillID <> 0) ',
    'LEFT JOIN accountmaster book ON (book.TrnasID = recdtrn.mnuAcTransID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = recdtrn.AcTransID) ',
    'LEFT JOIN accountmaster broker ON (broker.TrnasID = recdtrn_trans.bcd) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY recdtrn.TransDate, LPAD(recdtrn.VoucherNo, 15, ''0''), recdtrn.TrnasID, recdtrn_trans.SrNo');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `DESIGN_SUB_LIST_STOCK`$$
CREATE PROCEDURE `DESIGN_SUB_LIST_STOCK`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT, IN ST_FILE VARCHAR(500))
BEGIN
  -- The design-wise stock of the design sub-lists (item_sub_entry: pieces in ppcs, out spcs, per
  -- bill and item), in the columns of the design menu stock report; ST_FILE is the folder of the
  -- design images.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, ''), @pp_file = IFNULL(ST_FILE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_title AS rep_title, @pp_period AS rep_period, @pp_file AS img_path, ',
    'CONCAT(@pp_file, IFNULL(designmaster.image, ''default.png'')) AS imagefile, IFNULL(MAX(ctrans.desc1), SPACE(1)) AS itmname, ',
    'item_sub_entry.design AS desgno, IFNULL(designmaster.image, ''default.png'') AS img, ',
    'CAST(SUM(item_sub_entry.spcs) AS DOUBLE) AS out_pcs, CAST(SUM(item_sub_entry.ppcs) AS DOUBLE) AS in_pcs, ',
    'CAST(SUM(item_sub_entry.sqty) AS DOUBLE) AS out_qty, CAST(SUM(item_sub_entry.pqty) AS DOUBLE) AS in_qty, ',
    'CAST(SUM(item_sub_entry.ppcs) - SUM(item_sub_entry.spcs) AS DOUBLE) AS bal_pcs, CAST(SUM(item_sub_entry.pqty) - SUM(item_sub_entry.sqty) AS DOUBLE) AS bal_qty ',
    'FROM item_sub_entry ',
    'INNER JOIN billmaster ON (billmaster.TrnasID = item_sub_entry.billtransid) ',
    'LEFT JOIN (SELECT billtransid, itemcode, MAX(desc1) AS desc1 FROM ctrans GROUP BY billtransid, itemcode) ctrans ',
    '  ON (ctrans.billtransid = item_sub_entry.billtransid AND ctrans.itemcode = item_sub_entry.itemcode) ',
    'LEFT JOIN designmaster ON (designmaster.design = item_sub_entry.design) ',
    IFNULL(ST_WHERE, ''), ' GROUP BY item_sub_entry.design ', IFNULL(ST_HAVING, ''),
    ' ORDER BY LPAD(item_sub_entry.design, 20, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `REP_YARN_PROD_LIST`$$
CREATE PROCEDURE `REP_YARN_PROD_LIST`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT)
BEGIN
  -- The yarn productions (yarnproduction) chosen with the cartons packed from each
  -- (productionmst.prodid), one row per carton under its production (PRO_HEADER); the
  -- printer fills BALANCE and CHEESE_BAL on the first row of each production.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, yarnproduction.TrnasID AS TRNASID, ',
    'CAST(CONCAT(LPAD(yarnproduction.Voucher, 10, ''0''), ''_'', yarnproduction.TrnasID) AS CHAR) AS PRO_HEADER, ',
    'yarnproduction.Voucher AS VOUCHER, yarnproduction.EDate AS EDATE, IFNULL(party.AcName, SPACE(1)) AS PARTY, ',
    'yarnproduction.ShadeNo AS SHADENO, yarnproduction.Machine AS MACHINE, yarnproduction.ColName AS COLOUR, ',
    'CAST(yarnproduction.NetWt AS DOUBLE) AS PRO_NETWT, CAST(0 AS DOUBLE) AS BALANCE, CAST(0 AS DOUBLE) AS CHEESE_BAL, ',
    'IFNULL(productionmst.BoxNo, SPACE(1)) AS BOXNO, IFNULL(productionmst.LotNo, SPACE(1)) AS LOTNO, ',
    'CAST(IFNULL(productionmst.Units, 0) AS DOUBLE) AS UNITS, CAST(IFNULL(productionmst.GrossWt, 0) AS DOUBLE) AS GROSSWT, ',
    'CAST(IFNULL(productionmst.TareWt, 0) AS DOUBLE) AS TAREWT, CAST(IFNULL(productionmst.NetWt, 0) AS DOUBLE) AS NETWT ',
    'FROM yarnproduction ',
    'LEFT JOIN productionmst ON (productionmst.ProdID = yarnproduction.TrnasID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = yarnproduction.PartyID) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''),
    ' ORDER BY yarnproduction.EDate, yarnproduction.Voucher, yarnproduction.TrnasID, productionmst.TrnasID');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

-- Roll and barcode stock of the production (070) and year-opening (103) windows.
DROP PROCEDURE IF EXISTS `ppfab_pro_stock`$$
CREATE PROCEDURE `ppfab_pro_stock`(IN pwhere TEXT)
BEGIN
  -- The PP fabric rolls produced (ppfab_pro_rolls, pwhere: conditions on it without WHERE) that
  -- no consumption has taken yet (ppfab_con_rolls naming the roll in parent_trnasid), with the
  -- roll's product and id as the consumption's parent.
  SET @pp_sql = CONCAT(
    'SELECT ppfab_pro_rolls.roll, ppfab_pro_rolls.rollno, ppfab_pro_rolls.sizes, ppfab_pro_rolls.unit, ppfab_pro_rolls.qty, ',
    'ppfab_pro_rolls.gr_weight, ppfab_pro_rolls.tr_weight, ppfab_pro_rolls.net_weight, ppfab_pro_rolls.avg_kg, ppfab_pro_rolls.avg_gram, ',
    'ppfab_pro_rolls.loom_no, ppfab_pro_rolls.rmks, ppfab_pro_rolls.item_id AS parent_item_id, ppfab_pro_rolls.trnasid AS parent_trnasid ',
    'FROM ppfab_pro_rolls ',
    'WHERE NOT EXISTS (SELECT 1 FROM ppfab_con_rolls WHERE ppfab_con_rolls.parent_trnasid = ppfab_pro_rolls.trnasid) ',
    IF(TRIM(IFNULL(pwhere, '')) = '', '', CONCAT('AND (', pwhere, ') ')),
    'ORDER BY ppfab_pro_rolls.pro_mst_id, ppfab_pro_rolls.srno');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `retail_obnora_itm_stock`$$
CREATE PROCEDURE `retail_obnora_itm_stock`(IN pwhere TEXT, IN pperiod VARCHAR(255), IN prep_title VARCHAR(255), IN pcoids VARCHAR(255), IN phaving TEXT)
BEGIN
  -- The barcode stock left of each purchase line (btrans of the bills pwhere picks): its quantity
  -- less what the purchase returns (601-699), sales (201-299) and sales returns (701-799) of the
  -- companies pcoids took of it (lines naming it in uid), the rule of the barcode search
  -- (RaldaDor Fetch); with the bill, book, party and the line's item fields.
  SET @pp_period = IFNULL(pperiod, ''), @pp_title = IFNULL(prep_title, '');
  SET @pp_cos = IF(TRIM(IFNULL(pcoids, '')) REGEXP '^[0-9]+( *, *[0-9]+)*$', TRIM(pcoids), '0');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS rep_period, @pp_title AS rep_title, billmaster.TrnasID AS billid, billmaster.Bill AS bno, billmaster.BillDate AS bdt, ',
    'billmaster.VoucherNo AS vhno, billmaster.MnuAcTransID AS bookid, billmaster.AcTrnasID AS partyid, billmaster.eptid, billmaster.MenuType AS menutype, ',
    'btrans.trnasid, btrans.desc1 AS item, btrans.desc2 AS item_desc, btrans.itemcode, ',
    'CAST(btrans.qty - IFNULL(used.qty, 0) AS DOUBLE) AS bqty, btrans.rate, btrans.srate, btrans.mrp, btrans.disper, ',
    'IFNULL(itemmaster.gst_sgr, btrans.gst_sgr) AS gst_sgr, btrans.netrate, btrans.weight, btrans.kgdiff, btrans.recuniq, btrans.ubar, ',
    'btrans.barcode AS barcode_no, btrans.sizes ',
    'FROM billmaster INNER JOIN btrans ON (btrans.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = btrans.itemcode) ',
    'LEFT JOIN (SELECT uid, SUM(qty) AS qty FROM btrans WHERE ((menu_type BETWEEN 201 AND 299) OR (menu_type BETWEEN 601 AND 699) ',
    '  OR (menu_type BETWEEN 701 AND 799)) AND (companyid IN (', @pp_cos, ')) AND (uid <> '''') GROUP BY uid) used ON (used.uid = btrans.trnasid) ',
    IFNULL(pwhere, ''), ' ', IFNULL(phaving, ''),
    ' ORDER BY billmaster.BillDate, billmaster.TrnasID, btrans.srno');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

-- Day book, today's balance, year-wise account analysis, journal register and item register of
-- the printer (081 GetDayBook ... GetRegiterFromBillsData). The filter texts may come with or
-- without their WHERE: the procedure adds them to its own date condition.
DROP PROCEDURE IF EXISTS `DAY_BOOK`$$
CREATE PROCEDURE `DAY_BOOK`(IN pFRM_DT VARCHAR(20), IN pTO_DT VARCHAR(20), IN pWHERE TEXT, IN pHAVING TEXT, IN pORDERBY TEXT, IN pPERIOD VARCHAR(255), IN pREP_TITLE VARCHAR(255))
BEGIN
  -- Every posting of the ledger (garretra, openings left out) between the dates, by date and
  -- voucher, with the menu it came from, its account and the other account.
  SET @pp_period = IFNULL(pPERIOD, ''), @pp_title = IFNULL(pREP_TITLE, ''), @pp_from = pFRM_DT, @pp_to = pTO_DT;
  SET @pp_w = TRIM(IFNULL(pWHERE, ''));
  SET @pp_w = IF(LOWER(LEFT(@pp_w, 5)) = 'where', CONCAT(' AND ', SUBSTRING(@pp_w, 6)), CONCAT(' ', @pp_w));
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, garretra.TrnasID AS TRN_ID, garretra.AcDate AS TRDATE, garretra.VoucherNo AS VOUCHERNO, ',
    'garretra.MenuType AS MENU_TYPE, IFNULL(menumaster.MenuDesc, SPACE(1)) AS MENU, garretra.CompanyID AS CO_ID, ',
    'IFNULL(account.AcName, SPACE(1)) AS ACCOUNT, IFNULL(particular.AcName, SPACE(1)) AS PARTICULAR, garretra.Bill AS BILLNO, ',
    'IFNULL(garretra.Remarks, SPACE(1)) AS REMARKS, CAST(garretra.DrAmount AS DOUBLE) AS DRAMT, CAST(garretra.CrAmount AS DOUBLE) AS CRAMT ',
    'FROM garretra ',
    'LEFT JOIN accountmaster account ON (account.TrnasID = garretra.AcTrnasID) ',
    'LEFT JOIN accountmaster particular ON (particular.TrnasID = garretra.RefAcTrnasID) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = garretra.MenuType) ',
    'WHERE (garretra.BillID <> -100) AND (garretra.AcDate BETWEEN @pp_from AND @pp_to)', @pp_w, ' ', IFNULL(pHAVING, ''), ' ',
    IF(TRIM(IFNULL(pORDERBY, '')) = '', 'ORDER BY garretra.AcDate, garretra.MenuType, LPAD(garretra.VoucherNo, 15, ''0''), garretra.TrnasID', pORDERBY));
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `DAY_BOOK_DETAIL`$$
CREATE PROCEDURE `DAY_BOOK_DETAIL`(IN pWHERE TEXT, IN pHAVING TEXT, IN pPERIOD VARCHAR(255), IN pREP_TITLE VARCHAR(255))
BEGIN
  -- Today's balance: each account's opening and postings (garretra) as one balance, shown as debit
  -- or credit; settled accounts are left out.
  SET @pp_period = IFNULL(pPERIOD, ''), @pp_title = IFNULL(pREP_TITLE, '');
  SET @pp_w = TRIM(IFNULL(pWHERE, ''));
  SET @pp_w = IF(LOWER(LEFT(@pp_w, 5)) = 'where', CONCAT(' AND ', SUBSTRING(@pp_w, 6)), CONCAT(' ', @pp_w));
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, garretra.AcTrnasID AS AC_ID, IFNULL(account.AcName, SPACE(1)) AS ACCOUNT, ',
    'IFNULL(acgroupmaster.AcGpName, SPACE(1)) AS ACGROUP, IFNULL(account.CityName, SPACE(1)) AS CITY, ',
    'CAST(GREATEST(SUM(garretra.DrAmount - garretra.CrAmount), 0) AS DOUBLE) AS DRAMT, ',
    'CAST(GREATEST(SUM(garretra.CrAmount - garretra.DrAmount), 0) AS DOUBLE) AS CRAMT ',
    'FROM garretra ',
    'LEFT JOIN accountmaster account ON (account.TrnasID = garretra.AcTrnasID) ',
    'LEFT JOIN acgroupmaster ON (acgroupmaster.TrnasID = account.AcGrpID) ',
    'WHERE (0=0)', @pp_w, ' GROUP BY garretra.AcTrnasID ',
    IF(TRIM(IFNULL(pHAVING, '')) = '', 'HAVING (SUM(garretra.DrAmount - garretra.CrAmount) <> 0)', pHAVING),
    ' ORDER BY ACCOUNT');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `ACANALYSIS_YEAR`$$
CREATE PROCEDURE `ACANALYSIS_YEAR`(IN pFRM_DT VARCHAR(20), IN pTO_DT VARCHAR(20), IN pWHERE TEXT, IN pHAVING TEXT, IN pORDERBY TEXT, IN pPERIOD VARCHAR(255),
  IN pREP_TITLE VARCHAR(255), IN pCOIDS VARCHAR(255), IN pVALUE INT)
BEGIN
  -- Each account's debit and credit (garretra) month by month between the dates, for the
  -- companies pCOIDS; pVALUE 1 shows only the debits, 2 only the credits, else both and the net.
  SET @pp_period = IFNULL(pPERIOD, ''), @pp_title = IFNULL(pREP_TITLE, ''), @pp_from = pFRM_DT, @pp_to = pTO_DT, @pp_value = IFNULL(pVALUE, 0);
  SET @pp_cos = IF(TRIM(IFNULL(pCOIDS, '')) REGEXP '^[0-9]+( *, *[0-9]+)*$', CONCAT(' AND (garretra.CompanyID IN (', TRIM(pCOIDS), '))'), '');
  SET @pp_w = TRIM(IFNULL(pWHERE, ''));
  SET @pp_w = IF(LOWER(LEFT(@pp_w, 5)) = 'where', CONCAT(' AND ', SUBSTRING(@pp_w, 6)), CONCAT(' ', @pp_w));
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, garretra.AcTrnasID AS AC_ID, IFNULL(account.AcName, SPACE(1)) AS ACCOUNT, ',
    'CAST(DATE_FORMAT(garretra.AcDate, ''%Y%m'') AS UNSIGNED) AS MONTH_HEADER, UPPER(DATE_FORMAT(garretra.AcDate, ''%b-%Y'')) AS MONTHS, ',
    'CAST(IF(@pp_value = 2, 0, SUM(garretra.DrAmount)) AS DOUBLE) AS DR_AMT, CAST(IF(@pp_value = 1, 0, SUM(garretra.CrAmount)) AS DOUBLE) AS CR_AMT, ',
    'CAST(IF(@pp_value = 1, SUM(garretra.DrAmount), IF(@pp_value = 2, -SUM(garretra.CrAmount), SUM(garretra.DrAmount - garretra.CrAmount))) AS DOUBLE) AS BALANCE ',
    'FROM garretra LEFT JOIN accountmaster account ON (account.TrnasID = garretra.AcTrnasID) ',
    'WHERE (garretra.BillID <> -100) AND (garretra.AcDate BETWEEN @pp_from AND @pp_to)', @pp_cos, @pp_w,
    ' GROUP BY garretra.AcTrnasID, MONTH_HEADER ', IFNULL(pHAVING, ''), ' ',
    IF(TRIM(IFNULL(pORDERBY, '')) = '', 'ORDER BY ACCOUNT, MONTH_HEADER', pORDERBY));
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `REP_JOURNAL_REG`$$
CREATE PROCEDURE `REP_JOURNAL_REG`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255))
BEGIN
  -- The journal vouchers (journaltrn) line by line: the debit flag '1' debits the main account
  -- and credits the party, otherwise the other way round.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, journaltrn.TrnasID AS JV_ID, journaltrn.TransDate AS TRNDT, ',
    'journaltrn.VoucherNo AS VOUCHERNO, journaltrn.Slip AS SLIP, journaltrn_trans.SrNo AS SRNO, ',
    'IFNULL(IF(journaltrn_trans.Debit = ''1'', mainac.AcName, partyac.AcName), SPACE(1)) AS DR_ACCOUNT, ',
    'IFNULL(IF(journaltrn_trans.Debit = ''1'', partyac.AcName, mainac.AcName), SPACE(1)) AS CR_ACCOUNT, ',
    'CAST(journaltrn_trans.Amount AS DOUBLE) AS AMT, journaltrn_trans.Remarks AS REMARKS ',
    'FROM journaltrn INNER JOIN journaltrn_trans ON (journaltrn_trans.MasterTransID = journaltrn.TrnasID) ',
    'LEFT JOIN accountmaster mainac ON (mainac.TrnasID = journaltrn_trans.MainAcID) ',
    'LEFT JOIN accountmaster partyac ON (partyac.TrnasID = journaltrn_trans.PartyAcID) ',
    IFNULL(ST_WHERE, ''), ' ORDER BY journaltrn.TransDate, LPAD(journaltrn.VoucherNo, 15, ''0''), journaltrn_trans.SrNo');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `ITEM_REGISTER`$$
CREATE PROCEDURE `ITEM_REGISTER`(IN REP_PERIOD VARCHAR(255), IN REP_TILE VARCHAR(255), IN REP_WHERE TEXT, IN REP_HAVING TEXT, IN REP_ORDER TEXT)
BEGIN
  -- The item lines (btrans) of the bills REP_WHERE picks, with the bill, party and item.
  SET @pp_period = IFNULL(REP_PERIOD, ''), @pp_title = IFNULL(REP_TILE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, billmaster.TrnasID AS BILL_ID, billmaster.MenuType AS MENU_TYPE, ',
    'IFNULL(menumaster.MenuDesc, SPACE(1)) AS MENU, billmaster.VoucherNo AS VHNO, billmaster.Bill AS BNO, billmaster.BillDate AS BILLDT, ',
    'IFNULL(party.AcName, SPACE(1)) AS PARTY, btrans.srno AS SRNO, btrans.itemcode AS ITEM_ID, IFNULL(itemmaster.ItemName, btrans.desc1) AS ITEM, ',
    'btrans.desg AS DESIGN, btrans.lotno AS LOTNO, CAST(btrans.pcs AS DOUBLE) AS PCS, CAST(btrans.qty AS DOUBLE) AS QTY, ',
    'CAST(btrans.rate AS DOUBLE) AS RATE, CAST(btrans.amount AS DOUBLE) AS AMOUNT ',
    'FROM billmaster INNER JOIN btrans ON (btrans.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = btrans.itemcode) ',
    'LEFT JOIN menumaster ON (menumaster.MenuType = billmaster.MenuType) ',
    IFNULL(REP_WHERE, ''), ' ', IFNULL(REP_HAVING, ''), ' ',
    IF(TRIM(IFNULL(REP_ORDER, '')) = '', 'ORDER BY billmaster.BillDate, billmaster.TrnasID, btrans.srno', REP_ORDER));
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

-- Post register, agency order pending, item and design masters, yarn production and carton
-- pending of the printer (081 GetPostRegisterReport ... GetCartonReport).
DROP PROCEDURE IF EXISTS `AG_POST_REG`$$
CREATE PROCEDURE `AG_POST_REG`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT)
BEGIN
  -- The cheques posted (postreg) with the party, the supplier, the cheque and the courier.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, postreg.TrnasID AS POST_ID, postreg.EDate AS EDATE, ',
    'IFNULL(CUST.AcName, SPACE(1)) AS PARTY, IFNULL(SUPP.AcName, SPACE(1)) AS SUPPLIER, postreg.BNo AS BILLNO, postreg.PayBookNo AS PAYBOOKNO, ',
    'postreg.ChqNo AS CHQNO, postreg.ChqDt AS CHQDT, CAST(postreg.ChqAmt AS DOUBLE) AS CHQAMT, postreg.Bank AS BANK, ',
    'postreg.Courier AS COURIER, postreg.CourierNo AS COURIERNO, postreg.Remark AS REMARK ',
    'FROM postreg ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = postreg.PartyID) ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = postreg.SupplierID) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''), ' ORDER BY postreg.TrnasID');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `AG_PO_PENDING`$$
CREATE PROCEDURE `AG_PO_PENDING`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255), IN ST_HAVING TEXT)
BEGIN
  -- The agency purchase orders (billmaster 100001, lines in ctrans) with what purchase bills have
  -- taken of them (btrans.pur_bill_id) and what is pending.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, billmaster.TrnasID AS ORDER_ID, billmaster.BillDate AS ORDERDATE, ',
    'billmaster.VoucherNo AS VOUCHERNO, billmaster.Bill AS ORDERNO, IFNULL(CUST.AcName, SPACE(1)) AS PARTY, IFNULL(SUPP.AcName, SPACE(1)) AS SUPPLIER, ',
    'CAST(IFNULL(ord.ordered, 0) AS DOUBLE) AS ORDERED, CAST(IFNULL(billed.billed, 0) AS DOUBLE) AS BILLED, ',
    'CAST(IFNULL(ord.ordered, 0) - IFNULL(billed.billed, 0) AS DOUBLE) AS PENDING ',
    'FROM billmaster ',
    'LEFT JOIN (SELECT billtransid, SUM(stock) AS ordered FROM ctrans GROUP BY billtransid) ord ON (ord.billtransid = billmaster.TrnasID) ',
    'LEFT JOIN (SELECT pur_bill_id, SUM(stock) AS billed FROM btrans GROUP BY pur_bill_id) billed ON (billed.pur_bill_id = billmaster.TrnasID) ',
    'LEFT JOIN accountmaster CUST ON (CUST.TrnasID = billmaster.AcTrnasID) ',
    'LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID = billmaster.MnuAcTransID) ',
    IF(TRIM(IFNULL(ST_WHERE, '')) = '', ' WHERE (billmaster.MenuType = 100001) ', ST_WHERE), ' ',
    IF(TRIM(IFNULL(ST_HAVING, '')) = '', 'HAVING (PENDING > 0)', ST_HAVING),
    ' ORDER BY billmaster.BillDate, LPAD(billmaster.VoucherNo, 15, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `ITEMMST`$$
CREATE PROCEDURE `ITEMMST`(IN ST_WHERE TEXT, IN ST_RLVL INT, IN ST_HAVING TEXT)
BEGIN
  -- The item master with its group, HSN, unit and rates; RATE is the rate of level ST_RLVL
  -- (itemmaster rl_01 .. rl_05), the sale rate for any other level.
  SET @pp_lvl = IFNULL(ST_RLVL, 0);
  SET @pp_sql = CONCAT(
    'SELECT itemmaster.TrnasID AS ITEMID, itemmaster.ItemName AS ITEMNAME, itemmaster.ItemDesc AS ITEMDESC, itemmaster.GpName AS ITEMGROUP, ',
    'itemmaster.HSNCode AS HSNCODE, itemmaster.Per AS UNIT, CAST(itemmaster.ItemRate AS DOUBLE) AS PUR_RATE, ',
    'CAST(itemmaster.ItemSaleRate AS DOUBLE) AS SALE_RATE, CAST(itemmaster.GST_SGR AS DOUBLE) AS GST_PERC, ',
    'CAST(CASE @pp_lvl WHEN 1 THEN itemmaster.rl_01 WHEN 2 THEN itemmaster.rl_02 WHEN 3 THEN itemmaster.rl_03 ',
    '  WHEN 4 THEN itemmaster.rl_04 WHEN 5 THEN itemmaster.rl_05 ELSE itemmaster.ItemSaleRate END AS DOUBLE) AS RATE ',
    'FROM itemmaster ', IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''), ' ORDER BY itemmaster.GpName, itemmaster.ItemName');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `DESIGNMST`$$
CREATE PROCEDURE `DESIGNMST`(IN st_where TEXT, IN st_in_where TEXT, IN st_out_where TEXT)
BEGIN
  -- The designs with their quality and rates and the pieces that came in and went out (btrans
  -- lines of the design: ppcs in, spcs out, each picked by its own filter on btrans/billmaster).
  SET @pp_in = TRIM(IFNULL(st_in_where, '')), @pp_out = TRIM(IFNULL(st_out_where, ''));
  SET @pp_in = IF(LOWER(LEFT(@pp_in, 5)) = 'where', CONCAT(' AND ', SUBSTRING(@pp_in, 6)), CONCAT(' ', @pp_in));
  SET @pp_out = IF(LOWER(LEFT(@pp_out, 5)) = 'where', CONCAT(' AND ', SUBSTRING(@pp_out, 6)), CONCAT(' ', @pp_out));
  SET @pp_sql = CONCAT(
    'SELECT designmaster.TrnasID AS DESIGNID, designmaster.Design AS DESIGN, designmaster.Description AS DESCRIPTION, ',
    'IFNULL(itemmaster.ItemName, designmaster.Quality) AS QUALITY, CAST(designmaster.Rate AS DOUBLE) AS RATE, ',
    'CAST(designmaster.CostRate AS DOUBLE) AS COSTRATE, designmaster.Cut AS CUT, designmaster.Image AS IMAGE, ',
    'CAST(IFNULL(inw.pcs, 0) AS DOUBLE) AS IN_PCS, CAST(IFNULL(outw.pcs, 0) AS DOUBLE) AS OUT_PCS, ',
    'CAST(designmaster.OpBal + IFNULL(inw.pcs, 0) - IFNULL(outw.pcs, 0) AS DOUBLE) AS STOCK ',
    'FROM designmaster ',
    'LEFT JOIN itemmaster ON (itemmaster.TrnasID = designmaster.QualityID) ',
    'LEFT JOIN (SELECT btrans.itcode, SUM(btrans.ppcs) AS pcs FROM btrans LEFT JOIN billmaster ON (billmaster.TrnasID = btrans.billtransid) ',
    '  WHERE (btrans.ppcs <> 0)', @pp_in, ' GROUP BY btrans.itcode) inw ON (inw.itcode = designmaster.Design) ',
    'LEFT JOIN (SELECT btrans.itcode, SUM(btrans.spcs) AS pcs FROM btrans LEFT JOIN billmaster ON (billmaster.TrnasID = btrans.billtransid) ',
    '  WHERE (btrans.spcs <> 0)', @pp_out, ' GROUP BY btrans.itcode) outw ON (outw.itcode = designmaster.Design) ',
    IFNULL(st_where, ''), ' ORDER BY QUALITY, designmaster.Design');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `YARN_PRODUCTION`$$
CREATE PROCEDURE `YARN_PRODUCTION`(IN ST_WHERE TEXT)
BEGIN
  -- The yarn productions with the weight and cheeses not yet packed into cartons (productionmst).
  SET @pp_sql = CONCAT(
    'SELECT yarnproduction.TrnasID AS TRNASID, yarnproduction.Voucher AS VOUCHER, yarnproduction.EDate AS EDATE, ',
    'IFNULL(party.AcName, SPACE(1)) AS PARTY, yarnproduction.ShadeNo AS SHADENO, yarnproduction.Machine AS MACHINE, ',
    'CAST(yarnproduction.NetWt AS DOUBLE) AS PRO_NETWT, CAST(IFNULL(SUM(productionmst.NetWt), 0) AS DOUBLE) AS PACKED_NETWT, ',
    'CAST(yarnproduction.NetWt - IFNULL(SUM(productionmst.NetWt), 0) AS DOUBLE) AS BALANCE, ',
    'CAST(CAST(IFNULL(yarnproduction.Chease, ''0'') AS DECIMAL(15,3)) - IFNULL(SUM(productionmst.Units), 0) AS DOUBLE) AS CHEESE_BAL ',
    'FROM yarnproduction ',
    'LEFT JOIN productionmst ON (productionmst.ProdID = yarnproduction.TrnasID) ',
    'LEFT JOIN accountmaster party ON (party.TrnasID = yarnproduction.PartyID) ',
    IFNULL(ST_WHERE, ''), ' GROUP BY yarnproduction.TrnasID ORDER BY yarnproduction.EDate, yarnproduction.Voucher');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `PRODUCTN_PENDING`$$
CREATE PROCEDURE `PRODUCTN_PENDING`(IN pWHERE TEXT, IN pPERIOD VARCHAR(255), IN pTITLE VARCHAR(255))
BEGIN
  -- The cartons packed (productionmst) that no challan has taken yet (billchlid 0).
  SET @pp_period = IFNULL(pPERIOD, ''), @pp_title = IFNULL(pTITLE, '');
  SET @pp_w = TRIM(IFNULL(pWHERE, ''));
  SET @pp_w = IF(LOWER(LEFT(@pp_w, 5)) = 'where', CONCAT(' AND ', SUBSTRING(@pp_w, 6)), CONCAT(' ', @pp_w));
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, productionmst.TrnasID AS CARTON_ID, productionmst.EntryDate AS ENTRYDATE, ',
    'productionmst.ProVhNo AS VOUCHERNO, productionmst.Party AS PARTY, IFNULL(itemmaster.ItemName, SPACE(1)) AS ITEM, ',
    'productionmst.LotNo AS LOTNO, productionmst.BoxNo AS BOXNO, productionmst.Colour AS COLOUR, productionmst.Denier AS DENIER, ',
    'CAST(productionmst.Units AS DOUBLE) AS UNITS, CAST(productionmst.GrossWt AS DOUBLE) AS GROSSWT, ',
    'CAST(productionmst.TareWt AS DOUBLE) AS TAREWT, CAST(productionmst.NetWt AS DOUBLE) AS NETWT ',
    'FROM productionmst LEFT JOIN itemmaster ON (itemmaster.TrnasID = productionmst.ItemID) ',
    'WHERE (productionmst.BillChlID = 0)', @pp_w,
    ' ORDER BY productionmst.EntryDate, productionmst.LotNo, productionmst.BoxNo');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

-- Patient card and diagnosis registers of the printer (081 GetPateintCardRegister, GetDiagnosisRegister).
DROP PROCEDURE IF EXISTS `REP_PCARDREG`$$
CREATE PROCEDURE `REP_PCARDREG`(IN ST_WHERE TEXT, IN ST_HAVING TEXT, IN ST_PERIOD VARCHAR(255), IN ST_REP_TITLE VARCHAR(255))
BEGIN
  -- The patient cards (pcard) with the doctor and book; cancelled and free cards count no amount.
  SET @pp_period = IFNULL(ST_PERIOD, ''), @pp_title = IFNULL(ST_REP_TITLE, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, @pp_title AS REP_TITLE, pcard.TrnasID AS CARD_ID, pcard.CdNo AS CARD_NO, pcard.CdDt AS CARD_DATE, ',
    'pcard.PCaseNo AS CASE_NO, pcard.Patient AS PATIENT, pcard.Age AS AGE, pcard.Gender AS GENDER, pcard.Mobile AS MOBILE, ',
    'IFNULL(doctor.AcName, SPACE(1)) AS DOCTOR, IFNULL(book.AcName, SPACE(1)) AS BOOK_NAME, pcard.FOC AS FOC, pcard.Cancel AS CANCELLED, ',
    'CAST(IF(pcard.Cancel = ''1'' OR pcard.FOC = ''1'', 0, pcard.Amount) AS DOUBLE) AS AMOUNT ',
    'FROM pcard ',
    'LEFT JOIN accountmaster doctor ON (doctor.TrnasID = pcard.DocID) ',
    'LEFT JOIN accountmaster book ON (book.TrnasID = pcard.BookID) ',
    IFNULL(ST_WHERE, ''), ' ', IFNULL(ST_HAVING, ''), ' ORDER BY pcard.CdDt, LPAD(pcard.CdNo, 15, ''0'')');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

DROP PROCEDURE IF EXISTS `DIAGNOSISREG`$$
CREATE PROCEDURE `DIAGNOSISREG`(IN ST_WHERE TEXT, IN ST_PERIOD VARCHAR(255))
BEGIN
  -- The diagnosis slips (diagnosis) test by test (diagtrans, names from diag_items) with the
  -- patient of the card; cancelled and free slips count no amount.
  SET @pp_period = IFNULL(ST_PERIOD, '');
  SET @pp_sql = CONCAT(
    'SELECT @pp_period AS REP_PERIOD, diagnosis.TrnasID AS SLIP_ID, diagnosis.SlipNo AS SLIPNO, diagnosis.SlipDt AS SLIP_DATE, ',
    'IFNULL(pcard.CdNo, SPACE(1)) AS CARD_NO, IFNULL(pcard.Patient, SPACE(1)) AS PATIENT, IFNULL(doctor.AcName, SPACE(1)) AS DOCTOR, ',
    'IFNULL(diag_items.Diag, SPACE(1)) AS DIAGNOSIS, IFNULL(diag_items.Dcd, SPACE(1)) AS DIAG_CODE, diagnosis.FOC AS FOC, diagnosis.Cancel AS CANCELLED, ',
    'CAST(IF(diagnosis.Cancel = ''1'' OR diagnosis.FOC = ''1'', 0, IFNULL(diagtrans.Amount, 0)) AS DOUBLE) AS AMOUNT ',
    'FROM diagnosis ',
    'LEFT JOIN diagtrans ON (diagtrans.DiagSlpID = diagnosis.TrnasID) ',
    'LEFT JOIN diag_items ON (diag_items.TrnasID = diagtrans.DiagID) ',
    'LEFT JOIN pcard ON (pcard.TrnasID = diagnosis.CrdID) ',
    'LEFT JOIN accountmaster doctor ON (doctor.TrnasID = pcard.DocID) ',
    IFNULL(ST_WHERE, ''), ' ORDER BY diagnosis.SlipDt, LPAD(diagnosis.SlipNo, 15, ''0''), diagtrans.TrnasID');
  PREPARE pp_stmt FROM @pp_sql;
  EXECUTE pp_stmt;
  DEALLOCATE PREPARE pp_stmt;
END$$

-- ==== procedures of the printer reports jobs (end) ====

DELIMITER ;

SET SQL_MODE = @OLD_SQL_MODE;
