-- The default rows of a new year database, loaded by table.bat after table.sql (and by db.sh into
-- schemasas, the structure newyearform copies when there is no previous year).
-- What the screens of a new company read before the user has set anything up:
--   acgroupmaster  the account groups the account master offers (acgptype 1 trading, 2 profit &
--                  loss, 3 balance sheet; accd is the code prefix of the group's accounts);
--   accountmaster  the book accounts the default menus post to (menumaster.actrnasid); CASH and
--                  BANK A/C of the account types (ac_tr_type) the cash and bank lists read;
--   inputdesign_*  the entry pads (templates) the default menus open: a pad's columns are
--                  btrans/ctrans columns (coldbfield), typed int/double/varchar, formula
--                  "QTY;*;RATE" as the pads evaluate it; the item lister 'DEFAULT' lists the items
--                  matching what is typed in the item column;
--   menumaster     one entry per Transactions menu (menutype ranges of MDI_frm_Main
--                  AddMenuMaster_Transaction_MenuDropDown, menu_for 'T') and per Inventories
--                  parent menu whose dispatcher opens a window (menutype (head+1)(in/out)01 as
--                  mnumaster numbers them, menu_for 'I'; Transfer has none: MDI_frm_Main opens
--                  nothing for it);
--   printmaster    the print design the envelope prints.
-- Rows are INSERT IGNORE, so loading the file again keeps what the user has changed.

INSERT IGNORE INTO `acgroupmaster` (`trnasid`,`acgpname`,`acgptype`,`accd`,`schedule`,`show`,`showsumery`) VALUES
  (1,'PURCHASE ACCOUNTS',1,'PU','1','1','1'),
  (2,'SALES ACCOUNTS',1,'SA','2','1','1'),
  (3,'DIRECT EXPENSES',1,'DE','3','1','1'),
  (4,'INDIRECT EXPENSES',2,'IE','4','1','1'),
  (5,'INDIRECT INCOMES',2,'II','5','1','1'),
  (6,'CAPITAL ACCOUNT',3,'CA','6','1','1'),
  (7,'CASH-IN-HAND',3,'CH','7','1','1'),
  (8,'BANK ACCOUNTS',3,'BA','8','1','1'),
  (9,'SUNDRY DEBTORS',3,'SD','9','1','1'),
  (10,'SUNDRY CREDITORS',3,'SC','10','1','1'),
  (11,'DUTIES & TAXES',3,'DT','11','1','1'),
  (12,'FIXED ASSETS',3,'FA','12','1','1'),
  (13,'LOANS & ADVANCES',3,'LA','13','1','1'),
  (14,'BROKERS',3,'BR','14','1','1');

INSERT IGNORE INTO `accountmaster` (`trnasid`,`acname`,`accode`,`acd_num`,`acgpname`,`acgptype`,`actype`,`actypegrpid`,`companyid`,`createdon`,`ac_tr_type`) VALUES
  (1,'CASH','CH1','1','CASH-IN-HAND','BALANCE SHEET',3,7,0,NOW(),'CASH'),
  (2,'PURCHASE A/C','PU1','1','PURCHASE ACCOUNTS','TRADING ACCOUNT',1,1,0,NOW(),''),
  (3,'SALES A/C','SA1','1','SALES ACCOUNTS','TRADING ACCOUNT',1,2,0,NOW(),''),
  (4,'BANK A/C','BA1','1','BANK ACCOUNTS','BALANCE SHEET',3,8,0,NOW(),'BANK'),
  (5,'PURCHASE RETURN A/C','PU2','2','PURCHASE ACCOUNTS','TRADING ACCOUNT',1,1,0,NOW(),''),
  (6,'SALES RETURN A/C','SA2','2','SALES ACCOUNTS','TRADING ACCOUNT',1,2,0,NOW(),'');

-- Entry pads: 1 purchase bill, 2 sales bill (both write btrans, take challan rows from ctrans),
-- 3 challan (goods out to a party, written to ctrans), 4 job work inward/outward (the goods sent and
-- received with the consumed pieces and quantity CONPCS/CONQTY the inward window requires), 5 the
-- agency purchase pad (the agency configuration offers the pads named AG... for the detail purchase,
-- purchase order and purchase return entries, which need its DESC1 and RATE columns, and PER, P or M,
-- by which a line's STOCK is its pieces or its quantity).
INSERT IGNORE INTO `inputdesign_master` (`trnasid`,`companyid`,`padname`,`sourcetransmenuname`,`naturecode`,`singlepost`,`rndoff_net`,`transtype`,`trans_get_type`,`style`,`prnmode`,`ac_post`,`itmlistertype`) VALUES
  (1,0,'PURCHASE','PURCHASE','','0','0','BTRANS','CTRANS','DEFAULT','WINDOWS','1','DEFAULT'),
  (2,0,'SALES','SALES','','0','0','BTRANS','CTRANS','DEFAULT','WINDOWS','1','DEFAULT'),
  (3,0,'CHALLAN','CHALLAN','','0','0','CTRANS','CTRANS','DEFAULT','WINDOWS','0','DEFAULT'),
  (4,0,'JOB WORK','JOB WORK','','0','0','BTRANS','BTRANS','DEFAULT','WINDOWS','0','DEFAULT'),
  (5,0,'AG PURCHASE','PURCHASE','','0','0','BTRANS','CTRANS','DEFAULT','WINDOWS','0','DEFAULT');

INSERT IGNORE INTO `inputdesign_child` (`trnasid`,`mastertransid`,`colorder`,`coltext`,`coldbfield`,`coldatatype`,`decimals`,`editable`,`skip`,`showsum`,`colformula`,`showingformula`,`showinbill`,`colwidth_800`,`colwidth_other`,`colcombo`,`coltype`) VALUES
  (1,1,'1','ITEM','DESC1','varchar','0','1','0','0','','','1','200',220,'0',''),
  (2,1,'2','PCS','PCS','int','0','1','0','1','','','1','60',70,'0',''),
  (3,1,'3','QTY','QTY','double','2','1','0','1','','','1','80',90,'0',''),
  (4,1,'4','RATE','RATE','double','2','1','0','0','','','1','80',90,'0',''),
  (5,1,'5','AMOUNT','AMOUNT','double','2','0','0','1','QTY;*;RATE','','1','100',110,'0',''),
  (6,2,'1','ITEM','DESC1','varchar','0','1','0','0','','','1','200',220,'0',''),
  (7,2,'2','PCS','PCS','int','0','1','0','1','','','1','60',70,'0',''),
  (8,2,'3','QTY','QTY','double','2','1','0','1','','','1','80',90,'0',''),
  (9,2,'4','RATE','RATE','double','2','1','0','0','','','1','80',90,'0',''),
  (10,2,'5','AMOUNT','AMOUNT','double','2','0','0','1','QTY;*;RATE','','1','100',110,'0',''),
  (11,3,'1','ITEM','DESC1','varchar','0','1','0','0','','','1','200',220,'0',''),
  (12,3,'2','PCS','PCS','int','0','1','0','1','','','1','60',70,'0',''),
  (13,3,'3','QTY','QTY','double','2','1','0','1','','','1','80',90,'0',''),
  (14,3,'4','RATE','RATE','double','2','1','0','0','','','1','80',90,'0',''),
  (15,3,'5','AMOUNT','AMOUNT','double','2','0','0','1','QTY;*;RATE','','1','100',110,'0',''),
  (16,4,'1','ITEM','DESC1','varchar','0','1','0','0','','','1','200',220,'0',''),
  (17,4,'2','PCS','PCS','int','0','1','0','1','','','1','60',70,'0',''),
  (18,4,'3','QTY','QTY','double','2','1','0','1','','','1','80',90,'0',''),
  (19,4,'4','CON.PCS','CONPCS','int','0','1','0','1','','','1','60',70,'0',''),
  (20,4,'5','CON.QTY','CONQTY','double','2','1','0','1','','','1','80',90,'0',''),
  (21,4,'6','RATE','RATE','double','2','1','0','0','','','1','80',90,'0',''),
  (22,4,'7','AMOUNT','AMOUNT','double','2','0','0','1','QTY;*;RATE','','1','100',110,'0',''),
  (23,5,'1','ITEM','DESC1','varchar','0','1','0','0','','','1','200',220,'0',''),
  (24,5,'2','PCS','PCS','int','0','1','0','1','','','1','60',70,'0',''),
  (25,5,'3','QTY','QTY','double','2','1','0','1','','','1','80',90,'0',''),
  (26,5,'4','RATE','RATE','double','2','1','0','0','','','1','80',90,'0',''),
  (27,5,'6','AMOUNT','AMOUNT','double','2','0','0','1','QTY;*;RATE','','1','100',110,'0',''),
  (28,5,'5','PER','PER','varchar','0','1','0','0','','','1','40',50,'0','');

-- Print designs (044 PrintSamples, Masters > Bill Designer): 'Account Print' is the design that
-- Reports > Envelope prints for each account ticked, its header the account's name and address
-- (source AC, accountmaster); the parts are split on 'ô' in the designer's order. Listed under
-- Sales in the designer, where it is changed.
INSERT IGNORE INTO `printmaster` (`trnasid`,`print`,`printname`,`size`,`company`,`companyaddr`,`printdocument`,`doubleprint`,`printaddless0`,`sumaftereachaddless`,`leaveitemspace`,`itemprint`,`subitemprintvert`,`subitemprinthorz`,`pageeject`,`itemprinthoriz`,`billdet`,`leaveitemdetailsspace`,`addlesstype`,`richtext`,`landspace`,`alltrim`,`imagepath`) VALUES
  (1,'Sales','Account Print','12','0','0','0','0','0','0','0','0','0','0','-1','0','0','0','All',
   CONCAT('ôHeader:PRN_BOLD_START + padr(acname,AC,40) + PRN_BOLD_END\npadr(acflatno,AC,40)\npadr(acstreetrd,AC,40)\npadr(acothers,AC,40)\npadr(cityname,AC,40)\n',
          'ôDetails:\nôDetMaster:\nôFooter:\nôTermsCond:\nôSubItemHeader:\nôSubItemDet:\nôSubItemFooter:\nôAddLess:\nôItemTotal:\nôDistinctDet:\n'),'0','0','');

-- Excel import structures (xlimpstruc): per structure (iheader) the table it reads or fills
-- (itable), the sheet's header row (hdrow) and each table column (myfield) with its sheet column
-- (xlfield). PURCHASE, named after its menu, imports a purchase sheet as bills of that menu (Data >
-- Import Purchase Transaction from Excel); BANK STATEMENT matches a bank's sheet with the bank
-- account's ledger rows by date, cheque number and amounts (Data > Compare Bank Statement).
INSERT IGNORE INTO `xlimpstruc` (`trnasid`,`iheader`,`itable`,`hdrow`,`myfield`,`xlfield`) VALUES
  (1,'PURCHASE','billmaster',1,'bill','BILL NO'),
  (2,'PURCHASE','billmaster',1,'billdate','DATE'),
  (3,'PURCHASE','billmaster',1,'account','PARTY'),
  (4,'PURCHASE','billmaster',1,'netamount','AMOUNT'),
  (5,'BANK STATEMENT','garretra',1,'acdate','ACDATE'),
  (6,'BANK STATEMENT','garretra',1,'chequeno','CHEQUENO'),
  (7,'BANK STATEMENT','garretra',1,'dramount','DRAMOUNT'),
  (8,'BANK STATEMENT','garretra',1,'cramount','CRAMOUNT'),
  (9,'BANK STATEMENT','garretra',1,'tallied','TALLIED');

-- The letter format (header and footer, empty) that the Confirmation and Double-sided Ledgers read by
-- report caption before their first report; showing a report saves its column settings over it.
INSERT INTO `reportsetting` (`trnasid`,`rptcaption`,`letterheader`,`letterfooter`)
  SELECT 1,'Confirmation Ledger','','' FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM `reportsetting` WHERE `rptcaption` = 'Confirmation Ledger');
INSERT INTO `reportsetting` (`trnasid`,`rptcaption`,`letterheader`,`letterfooter`)
  SELECT 2,'Double Sided Ledger','','' FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM `reportsetting` WHERE `rptcaption` = 'Double Sided Ledger');

-- Menus. trans_type INWARD/OUTWARD is the way the bills of a menu move the stock (read by the stock
-- reports). shortentry is the entry type of the menu master ('0' default pad); designwise, taka_wise,
-- mtype, ewaygen and catlgorder '0' select the plain window of each dispatcher.
INSERT IGNORE INTO `menumaster` (`trnasid`,`menudesc`,`menutype`,`menu_for`,`parantmenu`,`trans_type`,`actrnasid`,`ref_account`,`templateid`,`shortentry`,`designwise`,`taka_wise`,`mtype`,`ewaygen`,`catlgorder`,`out_after_purch`,`chkacp`,`showasmenu`,`companyid`,`tultip`,`stktypes`) VALUES
  (1,'PURCHASE',101,'T','Purchases','INWARD',2,0,1,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (2,'SALES',201,'T','Sales','OUTWARD',3,0,2,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (3,'CASH PAYMENT',301,'T','Payments','',1,0,0,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (4,'BANK PAYMENT',302,'T','Payments','',4,0,0,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (5,'CASH RECEIPT',401,'T','Receipts','',1,0,0,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (6,'BANK RECEIPT',402,'T','Receipts','',4,0,0,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (7,'JOURNAL',501,'T','Journals','',0,0,0,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (8,'PURCHASE RETURN',601,'T','Purchase Returns','OUTWARD',5,0,1,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (9,'SALES RETURN',701,'T','Sale Returns','INWARD',6,0,2,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (10,'DEBIT NOTE',801,'T','Debit Note','',5,0,1,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (11,'CREDIT NOTE',901,'T','Credit Note','',6,0,2,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (12,'PURCHASE ORDER',100001,'T','Purchase Order','',2,0,1,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (13,'SALE ORDER',200001,'T','Sale Order','',3,0,2,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (14,'GOODS INWARD',1101,'I','Purchase','INWARD',2,0,3,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (15,'SALE CHALLAN',2201,'I','Sale Challan','OUTWARD',3,0,3,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (16,'INWARD',7101,'I','Inward','INWARD',2,0,4,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (17,'OUTWARD',8201,'I','Outward','OUTWARD',3,0,4,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (18,'MILL OUTWARD',3201,'I','Mill Outward','OUTWARD',3,0,4,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (19,'MILL INWARD',4101,'I','Mill Inward','INWARD',2,0,4,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (20,'HANDWORK OUTWARD',5201,'I','Handwork Outward','OUTWARD',3,0,4,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (21,'HANDWORK INWARD',6101,'I','Handwork Inward','INWARD',2,0,4,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (22,'PRODUCTION',9101,'I','Production','INWARD',2,0,4,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (23,'CONSUMPTION',10201,'I','Consumption','OUTWARD',3,0,4,'0','0','0','0','0','0','0','0','1',0,'','0'),
  (25,'CUTTING CHALLAN',12201,'I','Cutting Challan','OUTWARD',3,0,4,'0','0','0','0','0','0','0','0','1',0,'','0');
