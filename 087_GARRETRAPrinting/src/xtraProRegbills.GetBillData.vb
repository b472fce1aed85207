' Builds and runs the bill-register query behind the xtraProRegbills form, then reshapes the rows
' for the report. GetBillData assembles one MySQL SELECT from the form's filter controls. It reads
' line items from ctrans when CHK_CHALLAN is ticked and from btrans otherwise, and adds WHERE
' filters, a HAVING clause and an ORDER BY. The result is filled through MySqlDataAdapter into one
' DataTable and copied row by row into a second table with the same columns. During that copy,
' OPQTY and QBALANCE are set from SetOpeningBalnace on the row where the item changes, and
' RECEIVED_AMT is set on the first row of each voucher. Passing ColPopulate as True gives the same
' column set with no rows.
Imports System.Text.RegularExpressions
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Primitives
Imports GARRETRA.Common.Utils
Imports GARRETRA.CsvExport
Imports GARRETRA.Data.Navigation
Imports GARRETRA.Printer
Imports System.Drawing.Printing
Imports GARRETRA.Reporting
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI


Partial Public Class xtraProRegbills
    Inherits XtraForm

    ''' <summary>
    ''' Returns newBilData in every case. If the work fails inside the Try, the error is shown in a
    ''' message box and the table comes back with whatever columns and rows it held at that point.
    ''' When ColPopulate is True, the WHERE becomes an always-false test, so only the column layout
    ''' comes back.
    ''' </summary>
    Public Function GetBillData(ColPopulate As Boolean) As DataTable
        Dim dtBilData = New DataTable
        Dim fromDate As String = ""
        ' The default filter is on bill date. Both ends are parsed from the masked text boxes with
        ' Date.Parse under the current culture and written as 'yyyy/MM/dd', so a parsed 5 April
        ' 2023 becomes '2023/04/05'. This runs before the Try, so unparsable date text throws
        ' straight to the caller rather than into this method's message box.
        Dim sCondition As String = " WHERE (billmaster.`BillDate` BETWEEN '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mskTodt.Text).ToString("yyyy/MM/dd") & "') "
        ' Starts as an always-true HAVING so each user condition below can be appended with a
        ' leading AND or operator without treating the first one specially. HAVING is evaluated
        ' after GROUP BY, so these conditions can name SELECT aliases such as BQTY or ITEM.
        Dim fCondition As String = " having (1=1) "
        ' Default order is bill date, then bill number, then line serial. The bill number is
        ' left-padded with zeros to 10 characters so that text bill numbers sort numerically: '12'
        ' becomes '0000000012' and comes before '0000000100'. This whole clause is replaced when a
        ' sort column is chosen.
        Dim oCOndition As String = " ORDER BY billmaster.`BillDate`,LPAD(billmaster.Bill,10,'0'),SRNO;"
        ' The period label for the REPO_PERIOD column uses the raw text of the two date boxes, not
        ' the parsed dates.
        Dim strPeriod As String = mskfrmDt.Text & " to " & mskTodt.Text
        Dim newBilData As New DataTable
        Dim newRow As DataRow
        ' Loop state for the copy pass. itemCode and PreviousItem hold the item code and voucher
        ' key of the previous row. itemchange and billchange are 0 on a row where that key changed
        ' and 1 otherwise. prevItemoPENINGdONE lists the item codes whose opening balance has
        ' already been fetched.
        Dim itemCode As Integer = 0
        Dim PreviousItem As String = ""
        Dim itemchange As Integer = 0
        Dim billchange As Integer = 0
        Dim prevItemoPENINGdONE As New ArrayList

        Try

            ' There are two query shapes. The ticked path uses ctrans lines and finishes
            ' sCondition after the SELECT text. The unticked path uses btrans lines and must
            ' finish sCondition first, because its SELECT embeds sCondition inside a derived
            ' table.
            If CHK_CHALLAN.Checked = True Then

                ' Column list and joins for the ctrans path. accountmaster is joined under several
                ' aliases: party, party group, reference account and its group, broker,
                ' delivery-to and purchase party. Every join except ctrans is LEFT, so a line with
                ' a missing master row still appears, and IFNULL turns most missing names into a
                ' single space. OPQTY, QBALANCE and RECEIVED_AMT are selected as constant 0
                ' placeholders that the loop below overwrites.
                fromDate = "SELECT '" & strPeriod & "' AS REPO_PERIOD,@REP_TITLE AS REPO_TITLE,accountmaster.AcName AS PARTY_ACCOUNT,accountmaster.CityName AS PARTY_CITY,TRIM(CONCAT(ACCOUNTMASTER.ACPHONE,' ',ACCOUNTMASTER.MOBILE)) AS PARTY_PHONE,CAST(CONCAT(itemmaster.ITEMNAME,'_',LPAD(itemmaster.TRNASID,5,'0')) AS CHAR) AS ITEM_HEADER,CAST(CONCAT(accountmaster.AcName,'_',LPAD(accountmaster.TrnasID,10,'0')) AS CHAR) AS PARTY_HEADER,billmaster.VoucherNo AS VHNO,billmaster.Bill AS BILL,billmaster.salesman AS BIL_SALESMAN, companymaster.CoShtName as COM_SHRT,companymaster.CoName as COM_NAME,cast(concat(billmaster.VoucherNo,'_',lpad(companymaster.TrnasID,5,'0')) AS CHAR) AS VHNO_HEADER, billmaster.`BillDate` AS BIL_DT,ifnull(itemmaster.GPNAME,space(1)) as ITM_MAIN_GRP,ctrans.SRNO AS SRNO,itemmaster.ITEMNAME AS ITEM, itemmaster.ITEMDESC AS ITEM_DESC,ctrans.ITEM_SCREEN_NAME AS SCREEN,ctrans.ITEM_PRINT_NAME AS PRINT_NAME,ctrans.DESG AS DESIGN,ctrans.PRATE AS PURCH_RATE,ctrans.SRATE AS SALE_RATE,(ctrans.PQTY-ctrans.SQTY) AS BQTY,ctrans.WRATE AS WHOLE_RATE,ctrans.RRATE AS RETAIL_RATE,billmaster.salesman AS SALES_MAN,(ctrans.PPCS-ctrans.SPCS) AS BPCS,ctrans.CAT AS CALTLOG,ctrans.*,billmaster.LRNumber AS LR_NO,billmaster.NetAmount as BIL_NET_AMT,billmaster.GAmt as BIL_GROS_AMT,billmaster.upd as UPD,CAST((CASE WHEN YEAR(billmaster.LRDate)=1979 THEN SPACE(1) ELSE DATE_FORMAT(billmaster.LRDate,'%d/%m/%Y') END) AS CHAR) AS LR_DT, billmaster.NoOfCases AS CASES,billmaster.CaseNo AS CASE_NO,IFNULL(transportermaster.TrnsName,SPACE(1)) AS TRANSPORT, billmaster.Remarks AS BIL_REMARK,IFNULL(BROKER.AcName,SPACE(1)) AS BROKER,IFNULL(hastemaster.HasteDesc,SPACE(1)) AS HASTE, IFNULL(PBILLAC.ACNAME,SPACE(1)) AS SUPPLIER, IFNULL(PBILL.Bill,SPACE(1)) AS SUPPLIER_BNO, IFNULL(DATE_FORMAT(PBILL.BillDate,'%d/%m/%Y'),SPACE(1)) AS SUPPLIER_BDT, UPPER(CAST(MONTHNAME(billmaster.BillDate) AS CHAR)) AS MONTHS,CAST(DATE_FORMAT(billmaster.BillDate,'%Y%m') AS CHAR) AS MONTH_HEADER, IFNULL(REFAC.AcName,SPACE(1)) AS REFAC_NAME,IFNULL(REFAC.CityName,SPACE(1)) AS REFAC_CITY,IFNULL(PARTY_GRP.AcName,SPACE(1)) AS PARTY_GRP_NAME,IFNULL(PARTY_GRP.CityName,SPACE(1)) AS PARTY_GRP_CITY,IFNULL(REFAC_GRP.AcName,SPACE(1)) AS REF_GRP_NAME,IFNULL(CONCAT(REFAC_GRP.AcName,'_',LPAD(REFAC_GRP.TrnasID,'0',10)),SPACE(1)) AS REF_GRP_HEADER,IFNULL(CONCAT(PARTY_GRP.AcName,'_',LPAD(PARTY_GRP.TrnasID,'0',10)),SPACE(1)) AS PARTY_GRP_HEADER,IFNULL(REFAC_GRP.CityName,SPACE(1)) AS REF_GRP_CITY,TRIM(CONCAT(IFNULL(REFAC.AcFlatNo,SPACE(1)),SPACE(1),IFNULL(REFAC.AcStreetRd,SPACE(1)),SPACE(1),IFNULL(REFAC.AcOthers,SPACE(1)),SPACE(1),IFNULL(REFAC.CityName,SPACE(1)),IFNULL(CONCAT(REFAC.AcPhone,SPACE(1),REFAC.mobile),SPACE(1)))) AS REFAC_ADD_JOINT,TRIM(CONCAT(IFNULL(PARTY_GRP.AcFlatNo,SPACE(1)),SPACE(1),IFNULL(PARTY_GRP.AcStreetRd,SPACE(1)),SPACE(1),IFNULL(PARTY_GRP.AcOthers,SPACE(1)),SPACE(1),IFNULL(PARTY_GRP.CityName,SPACE(1)),IFNULL(CONCAT(PARTY_GRP.AcPhone,SPACE(1),PARTY_GRP.mobile),SPACE(1)))) AS PARTY_GRP_ADD_JOINT,TRIM(CONCAT(IFNULL(REFAC_GRP.AcFlatNo,SPACE(1)),SPACE(1),IFNULL(REFAC_GRP.AcStreetRd,SPACE(1)),SPACE(1),IFNULL(REFAC_GRP.AcOthers,SPACE(1)),SPACE(1),IFNULL(REFAC_GRP.CityName,SPACE(1)),IFNULL(CONCAT(REFAC_GRP.AcPhone,SPACE(1),REFAC_GRP.mobile),SPACE(1)))) AS REFAC_GRP_ADD_JOINT, TRIM(CONCAT(IFNULL(accountmaster.AcFlatNo,SPACE(1)),SPACE(1),IFNULL(accountmaster.AcStreetRd,SPACE(1)),SPACE(1),IFNULL(accountmaster.AcOthers,SPACE(1)),SPACE(1),IFNULL(accountmaster.CityName,SPACE(1)),IFNULL(CONCAT(accountmaster.AcPhone,SPACE(1),accountmaster.mobile),SPACE(1)))) AS PARTY_ADD_JOINT,CAST(CONCAT(catlog.CAT,'_',LPAD(catlog.TrnasID,10,'0')) AS CHAR) AS CATLOG_HEADER,IFNULL(catlog.CATYPE,SPACE(1)) AS CATLOG_TYPE,IFNULL(catlog.CAT,SPACE(1)) AS CATLOG,cast(CAST(CONCAT(REFAC.AcName,'_',LPAD(REFAC.TrnasID,10,'0')) AS CHAR) as char) AS REFAC_HEADER,CAST(CONCAT(REFAC_GRP.AcName,'_',LPAD(REFAC_GRP.TrnasID,10,'0')) AS CHAR) AS REFAC_GRP_HEADER,CAST(CONCAT(PARTY_GRP.AcName,'_',LPAD(PARTY_GRP.TrnasID,10,'0')) AS CHAR) AS PARTY_GRP_HEADER, cast(ctrans.ITCODE AS signed) as ITCODE_NUM,cast(ctrans.desg AS signed) as DESG_NUM,ifnull(subitemgrp.gpname,space(1)) as itm_group,cast(concat(ifnull(subitemgrp.gpname,space(1)),'_',lpad(subitemgrp.trnasid,10,'0')) as char) as itm_group_header, cast(IFNULL(CONCAT(DELVTO.AcName,'_',LPAD(DELVTO.TrnasID,'0',10)),SPACE(1)) as char) AS DELIVRYTO_HEADER, IFNULL(DELVTO.AcName,SPACE(1)) AS DELIVRYTO,itemmaster.ITEMNAME AS MASTER_ITEM, CAST(CONCAT(itemmaster.ITEMNAME,'_',LPAD(itemmaster.TrnasID,10,'0')) AS CHAR) AS MASTER_ITEM_HEADER,0 as OPQTY,0 as QBALANCE, 0 AS RECEIVED_AMT, BILLMASTER.RecPayAmount, billmaster.OrderNo,billmaster.rg_billno as RG_BILLS,billmaster.alias_mobile,billmaster.alias_add,billmaster.alias,billmaster.PATTI,billmaster.CHATTAI,billmaster.BARDAN,billmaster.BETHAN,billmaster.PLASTIC,billmaster.HAMALI, IFNULL(trim(concat(pparty.AcFlatNo,' ',pparty.AcStreetRd,' ',pparty.AcOthers,' ',pparty.CityName)),space(1)) as PURC_PARTY_ADD_JOINED, billmaster.TARIFNO,ctrans.SMAN,billmaster.DESTINATION, companymaster.CoName as COM_NAME,TRIM(CONCAT(`companymaster`.CoShopNo,SPACE(1),`companymaster`.CoStreetRd,SPACE(1),companymaster.CoOthers,SPACE(1),(CASE WHEN LENGTH(TRIM(`companymaster`.CITYNAME))=0 THEN IFNULL(`citymaster`.CityName,'SURAT') ELSE `companymaster`.CITYNAME END),SPACE(1),UPPER(IFNULL(`statemaster`.StName,'GUJARAT')))) AS COM_ADD_JOINED,CONCAT(`companymaster`.CoPhone,SPACE(1),`companymaster`.CoMobile) AS COM_PHONE, billmaster.TAXBLE_AMT,(billmaster.SGST_AMT+billmaster.CGST_AMT+billmaster.IGST_AMT) as GST_AMT,accountmaster.AcExiseNO as PARTY_GSTIN,ifnull(pstate.StName,space(1)) as PARTY_STATE,itemmaster.BATCHNO as MASTER_ITEM_BATCHNO,billmaster.Challn AS CHALAN_NO,billmaster.chdt AS CHALAN_DT, billmaster.tot_pcs,billmaster.tot_qty from billmaster inner join ctrans on (billmaster.trnasid = ctrans.billtransid) left join billmaster pbill on (pbill.trnasid=ctrans.in_bill_id) left join companymaster on (ctrans.companyid=companymaster.trnasid) left join itemmaster on (itemmaster.trnasid=ctrans.itemcode) left join subitemgrp on (subitemgrp.trnasid=itemmaster.subgrpid) left join accountmaster refac on (refac.trnasid=billmaster.mnuactransid) left join accountmaster refac_grp on (refac_grp.trnasid=refac.acgrpid) left join accountmaster pbillac on (pbill.actrnasid=pbillac.trnasid) left join accountmaster on (billmaster.actrnasid=accountmaster.trnasid) left join accountmaster party_grp on (party_grp.trnasid=accountmaster.acgrpid) left join accountmaster broker on (billmaster.brokercode=broker.trnasid) left join accountmaster delvto on (billmaster.delivery=delvto.trnasid) left join accountmaster pparty on (ctrans.party_id=pparty.trnasid) left join transportermaster on (billmaster.tranportrcode=transportermaster.trnasid) left join hastemaster on (billmaster.hastecode=hastemaster.trnasid) left join catlog on (catlog.trnasid=ctrans.CATID) left join salesman on (ctrans.smancode=salesman.trnasid) left join companymaster com on (billmaster.CoID=companymaster.trnasid) left join citymaster on (companymaster.CoCityCode=citymaster.trnasid) left join statemaster on (companymaster.CoState=statemaster.trnasid) left join statemaster pstate on (accountmaster.AcState=pstate.trnasid) "

                If ColPopulate = True Then
                    ' 1=-1 is never true, so the adapter returns the column schema with no rows.
                    ' None of the other filters, HAVING conditions or sort choices are built in
                    ' this case.
                    sCondition = " WHERE (1=-1) "
                Else
                    ' Switches the date range to the entry-date column, replacing the bill-date
                    ' filter rather than adding to it.
                    If CHK_ENTRY_DT.Checked = True Then
                        sCondition = " WHERE (billmaster.`CreatedOn` BETWEEN '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mskTodt.Text).ToString("yyyy/MM/dd") & "') "
                    End If

                    ' Each filter below is appended only when its control shows text. Its
                    ' EditValue is spliced straight into an IN list, so it has to be a
                    ' comma-separated id list; for example, 3,7,12 gives 'in (3,7,12)'.
                    If cmbBook.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (billmaster.menutype in (" & cmbBook.EditValue & ")) "
                    End If

                    ' With the group box ticked, the chosen account is passed to
                    ' _COMN_FUNC.GetGroupAccounts on the open connection, and that result forms
                    ' the IN list instead of the selection itself. The party filter below works
                    ' the same way with CHK_CUST_GRP.
                    If cmbAccount.Text.Trim.Length > 0 Then
                        If CHK_SUPP_GRP.Checked = True Then
                            sCondition = sCondition & " and (billmaster.mnuactransid in (" & _COMN_FUNC.GetGroupAccounts(cmbAccount.EditValue, _CONN) & ")) "
                        Else
                            sCondition = sCondition & " and (billmaster.mnuactransid in (" & cmbAccount.EditValue & ")) "
                        End If

                    End If

                    If cmbParty.Text.Trim.Length > 0 Then
                        If CHK_CUST_GRP.Checked = True Then
                            sCondition = sCondition & " and (billmaster.actrnasid in (" & _COMN_FUNC.GetGroupAccounts(cmbParty.EditValue, _CONN) & ")) "
                        Else
                            sCondition = sCondition & " and (billmaster.actrnasid in (" & cmbParty.EditValue & ")) "
                        End If

                    End If

                    If CMB_STATE.Text.Trim.Length > 0 Then
                        ' The state filter uses accountmaster, the bill party's own join, not any
                        ' of the aliased accounts.
                        sCondition = sCondition & " and (accountmaster.acstate in (" & CMB_STATE.EditValue & ")) "
                    End If

                    ' Text-valued lists (design type, salesman names, desc2) go through
                    ' _COMN_FUNC.GetComaSeperatedString before entering the IN list. Id lists use
                    ' EditValue as it stands.
                    If CMB_DESG_TYPE.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (ctrans.desg_type in (" & _COMN_FUNC.GetComaSeperatedString(CMB_DESG_TYPE.EditValue) & ")) "
                    End If

                    If cmbCompany.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (billmaster.coid in (" & cmbCompany.EditValue & ")) "
                    End If

                    If CHK_CMB_PRODCT.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (ctrans.itemcode in (" & CHK_CMB_PRODCT.EditValue & ")) "
                    End If
                    If CMB_DELVTO.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (billmaster.delivery in (" & CMB_DELVTO.EditValue & ")) "
                    End If
                    If CMB_CATALOGUE.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (ctrans.catid in (" & CMB_CATALOGUE.EditValue & ")) "
                    End If

                    ' CHK_CMB_SMAN.Tag picks the salesman source. A value of 1 filters on the id
                    ' of the salesman row joined through the line's smancode. Any other value
                    ' filters on the salesman text stored on billmaster.
                    If Val(CHK_CMB_SMAN.Tag) = 1 Then
                        If CHK_CMB_SMAN.Text.Trim.Length > 0 Then
                            sCondition = sCondition & " and (salesman.trnasid in (" & CHK_CMB_SMAN.EditValue & ")) "
                        End If
                    Else
                        If CHK_CMB_SMAN.Text.Trim.Length > 0 Then
                            sCondition = sCondition & " and (billmaster.salesman in (" & _COMN_FUNC.GetComaSeperatedString(CHK_CMB_SMAN.EditValue) & ")) "

                        End If
                    End If

                    ' The product group filter uses the subitemgrp row reached through
                    ' itemmaster.subgrpid. Whenever this filter is set, lines whose item has no
                    ' group are left out, because a NULL id never matches an IN list.
                    If CMB_PRO_GROUP.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (subitemgrp.trnasid in (" & CMB_PRO_GROUP.EditValue & ")) "
                    End If

                    If CMB_AGENT.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (billmaster.brokercode in (" & CMB_AGENT.EditValue & ")) "
                    End If
                    If CHK_DESC2.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (ctrans.desc2 in (" & _COMN_FUNC.GetComaSeperatedString(CHK_DESC2.EditValue) & ")) "
                    End If
                    ' Optional first free condition over a result column, added to the HAVING.
                    ' CMB_COND_TYPE1 picks the LIKE pattern. The field name is spliced into the
                    ' SQL, while the search text is passed as parameter @COND_TEXT1.
                    If CMB_COND_FLDS1.Text.ToUpper.Trim <> "NONE" Then
                        Select Case CMB_COND_TYPE1.Text.ToUpper
                            Case "CONTAINS"
                                ' For example, field ITEM with text SHIRT gives AND (ITEM like
                                ' CONCAT('%','SHIRT','%')), which matches any item containing
                                ' SHIRT.
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & " like CONCAT('%',@COND_TEXT1,'%')) "
                            Case "COMPARE"
                                ' COMPARE uses LIKE with no added wildcards, so it matches the
                                ' whole value unless the user types % or _ themselves.
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & " like @COND_TEXT1) "
                            Case "DATE COMPARE"
                                ' The date text is parsed here and inserted as a literal, not a
                                ' parameter. Text that Date.Parse rejects throws into the Catch,
                                ' and the method then returns a table with no columns.
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & "='" & Date.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                            Case "START WITH"
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & " like CONCAT(@COND_TEXT1,'%')) "
                            Case "END WITH"
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & " like CONCAT('%',@COND_TEXT1)) "
                            Case Else
                                ' Any other type text is used as the operator itself, with a
                                ' numeric value. Field BQTY, type '>' and text '5' give AND
                                ' (BQTY>5). Val reads only the leading number, so '5kg' becomes 5
                                ' and non-numeric text becomes 0.
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & CMB_COND_TYPE1.Text & Val(TXT_COND_TEXT1.Text) & ") "
                        End Select
                    End If
                    ' The second condition is joined to what precedes it by the text of
                    ' CMB_COND_OPERATR, inserted as it stands rather than a fixed AND.
                    If CMB_COND_FLDS2.Text.ToUpper.Trim <> "NONE" Then
                        Select Case CMB_COND_TYPE2.Text.ToUpper
                            Case "CONTAINS"
                                ' Uses the same patterns as condition 1, with parameter
                                ' @COND_TEXT2. For example, operator OR, field ITEM, type START
                                ' WITH and text TR add OR (ITEM like CONCAT('TR','%')).
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like CONCAT('%',@COND_TEXT2,'%')) "
                            Case "COMPARE"
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like @COND_TEXT2) "
                            Case "DATE COMPARE"
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & "='" & Date.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                            Case "START WITH"
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like CONCAT(@COND_TEXT2,'%')) "
                            Case "END WITH"
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like CONCAT('%',@COND_TEXT2)) "
                            Case Else
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & CMB_COND_TYPE2.Text & Val(TXT_COND_TEXT2.Text) & ") "
                        End Select
                    End If
                    ' A chosen sort column replaces the default ORDER BY completely. Index 0 of
                    ' cmbSortType sorts ascending; any other index sorts descending.
                    If cmbSortCols.Text.ToUpper.Trim <> "NONE" Then
                        If cmbSortType.SelectedIndex = 0 Then
                            oCOndition = " order by " & cmbSortCols.Text & ";"
                        Else
                            oCOndition = " order by " & cmbSortCols.Text & " DESC;"
                        End If
                    End If

                End If
                ' Grouping by bill id and ctrans line id gives one output row per pair. HAVING and
                ' ORDER BY come after the grouping so their conditions can use the SELECT aliases.
                fromDate = fromDate & sCondition & " group by billmaster.trnasid,ctrans.trnasid " & fCondition & oCOndition
            Else

                ' The btrans path applies the same filter rules as above, except that line-level
                ' filters name btrans columns, two extra exact-match filters exist, and the date
                ' choice includes the LR update date.
                If ColPopulate = True Then
                    sCondition = " WHERE (1=-1) "
                Else
                    ' The entry date and the LR update date each replace the bill-date range. If
                    ' both boxes are ticked, the LR update date wins because it is assigned last.
                    If CHK_ENTRY_DT.Checked = True Then
                        sCondition = " where (billmaster.`createdon` between '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(mskTodt.Text).ToString("yyyy/MM/dd") & "') "
                    End If
                    If CHK_LRUPD_DT.Checked = True Then
                        sCondition = " WHERE (billmaster.`lrupddt` BETWEEN '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mskTodt.Text).ToString("yyyy/MM/dd") & "') "
                    End If
                    If cmbBook.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (billmaster.menutype in (" & cmbBook.EditValue & ")) "
                    End If

                    If cmbAccount.Text.Trim.Length > 0 Then
                        If CHK_SUPP_GRP.Checked = True Then
                            sCondition = sCondition & " and (billmaster.mnuactransid in (" & _COMN_FUNC.GetGroupAccounts(cmbAccount.EditValue, _CONN) & ")) "
                        Else
                            sCondition = sCondition & " and (billmaster.mnuactransid in (" & cmbAccount.EditValue & ")) "
                        End If

                    End If

                    If cmbParty.Text.Trim.Length > 0 Then
                        If CHK_CUST_GRP.Checked = True Then
                            sCondition = sCondition & " and (billmaster.actrnasid in (" & _COMN_FUNC.GetGroupAccounts(cmbParty.EditValue, _CONN) & ")) "
                        Else
                            sCondition = sCondition & " and (billmaster.actrnasid in (" & cmbParty.EditValue & ")) "
                        End If

                    End If

                    If CMB_STATE.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (accountmaster.acstate in (" & CMB_STATE.EditValue & ")) "
                    End If

                    If CMB_DESG_TYPE.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (btrans.desg_type in (" & _COMN_FUNC.GetComaSeperatedString(CMB_DESG_TYPE.EditValue) & ")) "
                    End If

                    If cmbCompany.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (billmaster.coid in (" & cmbCompany.EditValue & ")) "
                    End If

                    If CHK_CMB_PRODCT.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (btrans.itemcode in (" & CHK_CMB_PRODCT.EditValue & ")) "
                    End If
                    If CMB_DELVTO.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (billmaster.delivery in (" & CMB_DELVTO.EditValue & ")) "
                    End If
                    If CMB_CATALOGUE.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (btrans.catid in (" & CMB_CATALOGUE.EditValue & ")) "
                    End If
                    If CMB_AGENT.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (billmaster.brokercode in (" & CMB_AGENT.EditValue & ")) "
                    End If
                    If CHK_DESC2.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (btrans.desc2 in (" & _COMN_FUNC.GetComaSeperatedString(CHK_DESC2.EditValue) & ")) "
                    End If
                    If Val(CHK_CMB_SMAN.Tag) = 1 Then
                        If CHK_CMB_SMAN.Text.Trim.Length > 0 Then
                            sCondition = sCondition & " and (salesman.trnasid in (" & CHK_CMB_SMAN.EditValue & ")) "
                        End If
                    Else
                        If CHK_CMB_SMAN.Text.Trim.Length > 0 Then
                            sCondition = sCondition & " and (billmaster.salesman in (" & _COMN_FUNC.GetComaSeperatedString(CHK_CMB_SMAN.EditValue) & ")) "

                        End If
                    End If

                    If CMB_PRO_GROUP.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (subitemgrp.trnasid in (" & CMB_PRO_GROUP.EditValue & ")) "
                    End If
                    ' Lot number and HSN code are matched exactly through @LOTNO and @HSNCODE,
                    ' which are bound below whether or not these filters are set.
                    If TXT_LOTNO.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (btrans.lotno=@LOTNO) "
                    End If
                    If TXT_HSNCODE.Text.Trim.Length > 0 Then
                        sCondition = sCondition & " and (btrans.hsncode=@HSNCODE) "
                    End If

                    ' The two free conditions and the sort choice are built exactly as in the
                    ' ctrans branch. They refer to result aliases, so a field name works on either
                    ' path only if that alias exists in the chosen SELECT.
                    If CMB_COND_FLDS1.Text.ToUpper.Trim <> "NONE" Then
                        Select Case CMB_COND_TYPE1.Text.ToUpper
                            Case "CONTAINS"
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & " like CONCAT('%',@COND_TEXT1,'%')) "
                            Case "COMPARE"
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & " like @COND_TEXT1) "
                            Case "DATE COMPARE"
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & "='" & Date.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                            Case "START WITH"
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & " like CONCAT(@COND_TEXT1,'%')) "
                            Case "END WITH"
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & " like CONCAT('%',@COND_TEXT1)) "
                            Case Else
                                fCondition = fCondition & " AND (" & CMB_COND_FLDS1.Text & CMB_COND_TYPE1.Text & Val(TXT_COND_TEXT1.Text) & ") "
                        End Select
                    End If
                    If CMB_COND_FLDS2.Text.ToUpper.Trim <> "NONE" Then
                        Select Case CMB_COND_TYPE2.Text.ToUpper
                            Case "CONTAINS"
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like CONCAT('%',@COND_TEXT2,'%')) "
                            Case "COMPARE"
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like @COND_TEXT2) "
                            Case "DATE COMPARE"
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & "='" & Date.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                            Case "START WITH"
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like CONCAT(@COND_TEXT2,'%')) "
                            Case "END WITH"
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like CONCAT('%',@COND_TEXT2)) "
                            Case Else
                                fCondition = fCondition & " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & CMB_COND_TYPE2.Text & Val(TXT_COND_TEXT2.Text) & ") "
                        End Select
                    End If
                    If cmbSortCols.Text.ToUpper.Trim <> "NONE" Then
                        If cmbSortType.SelectedIndex = 0 Then
                            oCOndition = " order by " & cmbSortCols.Text & ";"
                        Else
                            oCOndition = " order by " & cmbSortCols.Text & " DESC;"
                        End If
                    End If
                End If

                ' Built after sCondition is final, because the derived table stble repeats the
                ' joins and sCondition, so its balances cover exactly the filtered bills. With a
                ' CMB_BAL_SUM column chosen, stble sums ppcs-spcs and pqty-sqty per value of that
                ' column and joins back on it; choosing ITEMCODE gives each line its item's net
                ' pieces and quantity over the range. With none chosen, x is -1 but the join asks
                ' for 1, so BAL_PCS and BAL_QTY become 0. The HSN_ columns are negated for OUTWARD
                ' menus, so an outward 10 becomes -10.
                fromDate = "SELECT '" & strPeriod & "' AS REPO_PERIOD,@REP_TITLE AS REPO_TITLE,accountmaster.AcName AS PARTY_ACCOUNT,accountmaster.CityName AS PARTY_CITY,TRIM(CONCAT(ACCOUNTMASTER.ACPHONE,' ',ACCOUNTMASTER.MOBILE)) AS PARTY_PHONE,CAST(CONCAT(itemmaster.ITEMNAME,'_',LPAD(itemmaster.TRNASID,5,'0')) AS CHAR) AS ITEM_HEADER,CAST(CONCAT(accountmaster.AcName,'_',LPAD(accountmaster.TrnasID,10,'0')) AS CHAR) AS PARTY_HEADER,billmaster.VoucherNo AS VHNO,billmaster.Bill AS BILL,billmaster.salesman AS BIL_SALESMAN, companymaster.CoShtName as COM_SHRT,ifnull(cast(concat(billmaster.VoucherNo,'_',lpad(companymaster.TrnasID,5,'0')) AS CHAR),space(1)) AS VHNO_HEADER, billmaster.`BillDate` AS BIL_DT,ifnull(itemmaster.GPNAME,space(1)) as ITM_MAIN_GRP,btrans.SRNO AS SRNO,itemmaster.ITEMNAME AS ITEM, itemmaster.ITEMDESC AS ITEM_DESC,btrans.ITEM_SCREEN_NAME AS SCREEN,btrans.ITEM_PRINT_NAME AS PRINT_NAME,btrans.DESG AS DESIGN,btrans.PRATE AS PURCH_RATE,btrans.SRATE AS SALE_RATE,(btrans.PQTY-btrans.SQTY) AS BQTY,btrans.WRATE AS WHOLE_RATE,btrans.RRATE AS RETAIL_RATE,billmaster.salesman AS SALES_MAN,(btrans.PPCS-btrans.SPCS) AS BPCS,btrans.CAT AS CALTLOG,btrans.*,billmaster.LRNumber AS LR_NO,billmaster.NetAmount as BIL_NET_AMT,billmaster.GAmt as BIL_GROS_AMT,billmaster.upd as UPD,CAST((CASE WHEN YEAR(billmaster.LRDate)=1979 THEN SPACE(1) ELSE DATE_FORMAT(billmaster.LRDate,'%d/%m/%Y') END) AS CHAR) AS LR_DT, billmaster.NoOfCases AS CASES,billmaster.CaseNo AS CASE_NO,IFNULL(transportermaster.TrnsName,SPACE(1)) AS TRANSPORT, billmaster.Remarks AS BIL_REMARK,IFNULL(BROKER.AcName,SPACE(1)) AS BROKER,IFNULL(hastemaster.HasteDesc,SPACE(1)) AS HASTE, IFNULL(PBILLAC.ACNAME,SPACE(1)) AS SUPPLIER, IFNULL(PBILL.Bill,SPACE(1)) AS SUPPLIER_BNO, IFNULL(DATE_FORMAT(PBILL.BillDate,'%d/%m/%Y'),SPACE(1)) AS SUPPLIER_BDT, UPPER(CAST(MONTHNAME(billmaster.BillDate) AS CHAR)) AS MONTHS,CAST(DATE_FORMAT(billmaster.BillDate,'%Y%m') AS CHAR) AS MONTH_HEADER, IFNULL(REFAC.AcName,SPACE(1)) AS REFAC_NAME,IFNULL(REFAC.CityName,SPACE(1)) AS REFAC_CITY,IFNULL(PARTY_GRP.AcName,SPACE(1)) AS PARTY_GRP_NAME,IFNULL(PARTY_GRP.CityName,SPACE(1)) AS PARTY_GRP_CITY,IFNULL(REFAC_GRP.AcName,SPACE(1)) AS REF_GRP_NAME,IFNULL(CONCAT(REFAC_GRP.AcName,'_',LPAD(REFAC_GRP.TrnasID,'0',10)),SPACE(1)) AS REF_GRP_HEADER,IFNULL(CONCAT(PARTY_GRP.AcName,'_',LPAD(PARTY_GRP.TrnasID,'0',10)),SPACE(1)) AS PARTY_GRP_HEADER,IFNULL(REFAC_GRP.CityName,SPACE(1)) AS REF_GRP_CITY,TRIM(CONCAT(IFNULL(REFAC.AcFlatNo,SPACE(1)),SPACE(1),IFNULL(REFAC.AcStreetRd,SPACE(1)),SPACE(1),IFNULL(REFAC.AcOthers,SPACE(1)),SPACE(1),IFNULL(REFAC.CityName,SPACE(1)),IFNULL(CONCAT(REFAC.AcPhone,SPACE(1),REFAC.mobile),SPACE(1)))) AS REFAC_ADD_JOINT,TRIM(CONCAT(IFNULL(PARTY_GRP.AcFlatNo,SPACE(1)),SPACE(1),IFNULL(PARTY_GRP.AcStreetRd,SPACE(1)),SPACE(1),IFNULL(PARTY_GRP.AcOthers,SPACE(1)),SPACE(1),IFNULL(PARTY_GRP.CityName,SPACE(1)),IFNULL(CONCAT(PARTY_GRP.AcPhone,SPACE(1),PARTY_GRP.mobile),SPACE(1)))) AS PARTY_GRP_ADD_JOINT,TRIM(CONCAT(IFNULL(REFAC_GRP.AcFlatNo,SPACE(1)),SPACE(1),IFNULL(REFAC_GRP.AcStreetRd,SPACE(1)),SPACE(1),IFNULL(REFAC_GRP.AcOthers,SPACE(1)),SPACE(1),IFNULL(REFAC_GRP.CityName,SPACE(1)),IFNULL(CONCAT(REFAC_GRP.AcPhone,SPACE(1),REFAC_GRP.mobile),SPACE(1)))) AS REFAC_GRP_ADD_JOINT, TRIM(CONCAT(IFNULL(accountmaster.AcFlatNo,SPACE(1)),SPACE(1),IFNULL(accountmaster.AcStreetRd,SPACE(1)),SPACE(1),IFNULL(accountmaster.AcOthers,SPACE(1)),SPACE(1),IFNULL(accountmaster.CityName,SPACE(1)),IFNULL(CONCAT(accountmaster.AcPhone,SPACE(1),accountmaster.mobile),SPACE(1)))) AS PARTY_ADD_JOINT,CAST(CONCAT(catlog.CAT,'_',LPAD(catlog.TrnasID,10,'0')) AS CHAR) AS CATLOG_HEADER,IFNULL(catlog.CATYPE,SPACE(1)) AS CATLOG_TYPE,IFNULL(catlog.CAT,SPACE(1)) AS CATLOG,cast(CAST(CONCAT(REFAC.AcName,'_',LPAD(REFAC.TrnasID,10,'0')) AS CHAR) as char) AS REFAC_HEADER,CAST(CONCAT(REFAC_GRP.AcName,'_',LPAD(REFAC_GRP.TrnasID,10,'0')) AS CHAR) AS REFAC_GRP_HEADER,CAST(CONCAT(PARTY_GRP.AcName,'_',LPAD(PARTY_GRP.TrnasID,10,'0')) AS CHAR) AS PARTY_GRP_HEADER, cast(btrans.ITCODE AS signed) as ITCODE_NUM,cast(btrans.desg AS signed) as DESG_NUM,ifnull(subitemgrp.gpname,space(1)) as itm_group,cast(concat(ifnull(subitemgrp.gpname,space(1)),'_',lpad(subitemgrp.trnasid,10,'0')) as char) as itm_group_header, cast(IFNULL(CONCAT(DELVTO.AcName,'_',LPAD(DELVTO.TrnasID,'0',10)),SPACE(1)) as char) AS DELIVRYTO_HEADER, IFNULL(DELVTO.AcName,SPACE(1)) AS DELIVRYTO,itemmaster.ITEMNAME AS MASTER_ITEM, CAST(CONCAT(itemmaster.ITEMNAME,'_',LPAD(itemmaster.TrnasID,10,'0')) AS CHAR) AS MASTER_ITEM_HEADER,0 as OPQTY,0 as QBALANCE, 0 AS RECEIVED_AMT, BILLMASTER.RecPayAmount, billmaster.OrderNo,billmaster.`rg_billno` as RG_BILLS,billmaster.alias_mobile,billmaster.alias_add,billmaster.alias, IFNULL(STBLE.BAL_PCS,0) AS BAL_PCS,IFNULL(STBLE.BAL_QTY,0) AS BAL_QTY,billmaster.PATTI,billmaster.CHATTAI,billmaster.BARDAN,billmaster.BETHAN,billmaster.PLASTIC,billmaster.HAMALI,IFNULL(trim(concat(pparty.AcFlatNo,' ',pparty.AcStreetRd,' ',pparty.AcOthers,' ',pparty.CityName)),space(1)) as PURC_PARTY_ADD_JOINED, billmaster.TARIFNO,btrans.SMAN,billmaster.DESTINATION, companymaster.CoName as COM_NAME,TRIM(CONCAT(`companymaster`.CoShopNo,SPACE(1),`companymaster`.CoStreetRd,SPACE(1),companymaster.CoOthers,SPACE(1),(CASE WHEN LENGTH(TRIM(`companymaster`.CITYNAME))=0 THEN IFNULL(`citymaster`.CityName,'SURAT') ELSE `companymaster`.CITYNAME END),SPACE(1),UPPER(IFNULL(`statemaster`.StName,'GUJARAT')))) AS COM_ADD_JOINED,CONCAT(`companymaster`.CoPhone,SPACE(1),`companymaster`.CoMobile) AS COM_PHONE, billmaster.TAXBLE_AMT,(billmaster.SGST_AMT+billmaster.CGST_AMT+billmaster.IGST_AMT) as GST_AMT, accountmaster.AcExiseNO as PARTY_GSTIN,ifnull(pstate.StName,space(1)) as PARTY_STATE,menumaster.MenuDesc AS MENU_NAME,menumaster.trans_type AS HSN_TRANS_TYPE,(case when menumaster.trans_type='OUTWARD' then btrans.pcs*-1 else btrans.pcs end) as HSN_PCS,(case when menumaster.trans_type='OUTWARD' then btrans.qty*-1 else btrans.qty end) as HSN_QTY,(case when menumaster.trans_type='OUTWARD' then btrans.acc_value*-1 else btrans.ACC_VALUE end) as HSN_ACC_VALUE,(case when menumaster.trans_type='OUTWARD' then btrans.IGST_AMT*-1 else btrans.IGST_AMT end) as HSN_IGST_AMT,(case when menumaster.trans_type='OUTWARD' then btrans.CGST_AMT*-1 else btrans.CGST_AMT end) as HSN_CGST_AMT,(case when menumaster.trans_type='OUTWARD' then btrans.SGST_AMT*-1 else btrans.SGST_AMT end) as HSN_SGST_AMT,(case when menumaster.trans_type='OUTWARD' then (btrans.SGST_AMT+btrans.CGST_AMT+btrans.IGST_AMT)*-1 else (btrans.SGST_AMT+btrans.CGST_AMT+btrans.IGST_AMT) end) as HSN_GST_AMT,itemmaster.BATCHNO as MASTER_ITEM_BATCHNO,billmaster.Challn AS CHALAN_NO,billmaster.chdt AS CHALAN_DT,billmaster.tot_pcs,billmaster.tot_qty from billmaster left join menumaster on (menumaster.MenuType=billmaster.MenuType) inner join btrans on (billmaster.trnasid = btrans.billtransid) left join billmaster pbill on (pbill.trnasid=btrans.in_bill_id) left join companymaster on (btrans.companyid=companymaster.trnasid) left join itemmaster on (itemmaster.trnasid=btrans.itemcode) left join subitemgrp on (subitemgrp.trnasid=itemmaster.subgrpid) left join accountmaster refac on (refac.trnasid=billmaster.mnuactransid) left join accountmaster refac_grp on (refac_grp.trnasid=refac.acgrpid) left join accountmaster pbillac on (pbill.actrnasid=pbillac.trnasid) left join accountmaster on (billmaster.actrnasid=accountmaster.trnasid) left join accountmaster party_grp on (party_grp.trnasid=accountmaster.acgrpid) left join accountmaster broker on (billmaster.brokercode=broker.trnasid) left join accountmaster delvto on (billmaster.delivery=delvto.trnasid) left join accountmaster pparty on (btrans.party_id=pparty.trnasid) left join transportermaster on (billmaster.tranportrcode=transportermaster.trnasid) left join hastemaster on (billmaster.hastecode=hastemaster.trnasid) left join catlog on (catlog.trnasid=btrans.catid) left join salesman on (btrans.smancode=salesman.trnasid) left join companymaster com on (billmaster.CoID=companymaster.trnasid) left join citymaster on (companymaster.CoCityCode=citymaster.trnasid) left join statemaster on (companymaster.CoState=statemaster.trnasid) left join statemaster pstate on (accountmaster.AcState=pstate.trnasid) Left Join (select billmaster.trnasid as id, sum(btrans.ppcs)-sum(btrans.spcs) as bal_pcs, sum(btrans.pqty)-sum(btrans.sqty) as bal_qty, " & IIf(CMB_BAL_SUM.SelectedIndex <= 0, " -1 as x ", "btrans." & CMB_BAL_SUM.Text & " as x ") & "from billmaster " & "inner join btrans on (billmaster.trnasid = btrans.billtransid) " & "left join billmaster pbill on (pbill.trnasid=btrans.in_bill_id) " & "left join companymaster on (btrans.companyid=companymaster.trnasid) " & "left join itemmaster on (itemmaster.trnasid=btrans.itemcode) " & "left join subitemgrp on (subitemgrp.trnasid=itemmaster.subgrpid) " & "left join accountmaster refac on (refac.trnasid=billmaster.mnuactransid) " & "left join accountmaster refac_grp on (refac_grp.trnasid=refac.acgrpid) " & "left join accountmaster pbillac on (pbill.actrnasid=pbillac.trnasid) " & "left join accountmaster on (billmaster.actrnasid=accountmaster.trnasid) " & "left join accountmaster party_grp on (party_grp.trnasid=accountmaster.acgrpid) " & "left join accountmaster broker on (billmaster.brokercode=broker.trnasid) " & "left join accountmaster delvto on (billmaster.delivery=delvto.trnasid) " & "left join transportermaster on (billmaster.tranportrcode=transportermaster.trnasid) " & "left join hastemaster on (billmaster.hastecode=hastemaster.trnasid) " & "left join catlog on (catlog.trnasid=btrans.CATID) " & "left join salesman on (btrans.smancode=salesman.trnasid) " & sCondition & IIf(CMB_BAL_SUM.SelectedIndex <= 0, " group by btrans.itemcode ", " group by btrans." & CMB_BAL_SUM.Text) & ") stble on (stble.x=" & IIf(CMB_BAL_SUM.SelectedIndex <= 0, "1", "btrans." & CMB_BAL_SUM.Text) & ") "

                ' Groups by bill, item code and line serial, so btrans rows sharing all three
                ' within a bill come out as one row. HAVING and ORDER BY follow as in the ctrans
                ' path.
                fromDate = fromDate & sCondition & " group by billmaster.trnasid,btrans.itemcode,btrans.srno " & fCondition & oCOndition

            End If



            Using mDAdapter As New MySqlDataAdapter(fromDate, _CONN)
                ' Uses the connection's configured timeout value as the command timeout for this
                ' query as well.
                mDAdapter.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                ' All five parameters are bound whatever filters were chosen. The title and the
                ' search texts travel as values rather than as SQL text.
                mDAdapter.SelectCommand.Parameters.AddWithValue("@REP_TITLE", TXT_REP_TITLE.Text)
                mDAdapter.SelectCommand.Parameters.AddWithValue("@COND_TEXT1", TXT_COND_TEXT1.Text)
                mDAdapter.SelectCommand.Parameters.AddWithValue("@COND_TEXT2", TXT_COND_TEXT2.Text)
                mDAdapter.SelectCommand.Parameters.AddWithValue("@LOTNO", TXT_LOTNO.Text)
                mDAdapter.SelectCommand.Parameters.AddWithValue("@HSNCODE", TXT_HSNCODE.Text)
                mDAdapter.Fill(dtBilData)
            End Using

            ' newBilData gets the same column names and types as the query result, but not its
            ' constraints or keys. It is the table the method returns.
            For Each col As DataColumn In dtBilData.Columns
                newBilData.Columns.Add(col.ColumnName, col.DataType)
            Next

            ' These opening values carry over from row to row. OpeningQty and OpeningBalQty keep
            ' whatever the last item change set, and OpeningRecdAmt keeps whatever the last
            ' voucher change set.
            Dim OpeningQty As Double = 0
            Dim OpeningBalQty As Double = 0
            Dim OpeningRecdAmt As Double = 0

            ' Rows arrive in the query's sort order, so item and voucher changes are detected only
            ' between neighbouring rows. An item that comes back after another item counts as a
            ' new change.
            For Each row As DataRow In dtBilData.Rows

                newRow = newBilData.NewRow


                ' Example with items A, A, B, A. Row 1 fetches A's opening and writes it. Row 2 is
                ' the same item and writes 0. Row 3 fetches B's opening. Row 4 switches back to A,
                ' which is already in the list, so both openings reset to 0 and 0 is written.
                If itemCode <> Val(row("ITEMCODE")) Then
                    itemCode = Val(row("ITEMCODE"))

                    ' The list makes the opening fetch happen once per item for each call, since
                    ' prevItemoPENINGdONE starts empty every time GetBillData runs.
                    If prevItemoPENINGdONE.Contains(itemCode) = False Then
                        prevItemoPENINGdONE.Add(itemCode)
                        ' Called with the item code and the company selection. The values
                        ' OpeningQty and OpeningBalQty hold after this call are what the item's
                        ' first row receives, and they also drive the stock-only check.
                        SetOpeningBalnace(itemCode, cmbCompany.EditValue, OpeningQty, OpeningBalQty)
                    Else
                        OpeningQty = 0
                        OpeningBalQty = 0
                    End If

                    itemchange = 0
                Else
                    itemchange = 1
                End If

                ' VHNO_HEADER joins the voucher number with the zero-padded company id, so the
                ' same voucher number under two companies counts as two vouchers. The bill's
                ' RecPayAmount is captured on each voucher's first row.
                If PreviousItem <> row("VHNO_HEADER") Then
                    PreviousItem = row("VHNO_HEADER")
                    OpeningRecdAmt = Val(row("RecPayAmount"))
                    billchange = 0
                Else
                    billchange = 1
                End If


                For Each fld As DataColumn In dtBilData.Columns

                    Select Case fld.ColumnName.ToUpper
                        ' The opening quantity and balance appear on the row where the item
                        ' changes and are 0 on the rest, so a column total counts each opening
                        ' only once.
                        Case "OPQTY"
                            If itemchange = 0 Then
                                newRow("OPQTY") = OpeningQty
                            Else
                                newRow("OPQTY") = 0
                            End If

                        Case "QBALANCE"
                            If itemchange = 0 Then
                                newRow("QBALANCE") = OpeningBalQty
                            Else
                                newRow("QBALANCE") = 0
                            End If
                        ' RECEIVED_AMT likewise appears only on a voucher's first line, so summing
                        ' the lines does not repeat this bill-level amount.
                        Case "RECEIVED_AMT"
                            If billchange = 0 Then
                                newRow("RECEIVED_AMT") = OpeningRecdAmt
                            Else
                                newRow("RECEIVED_AMT") = 0
                            End If


                        ' Every other column is copied by name unchanged.
                        Case Else
                            newRow(fld.ColumnName) = row(fld.ColumnName)
                    End Select
                Next
                ' Stock-only mode tests the current OpeningBalQty, not the row's own QBALANCE.
                ' Every row of an item run with a non-zero opening is kept, including the rows
                ' showing QBALANCE 0. Rows of a reappearing item, whose opening was reset to 0,
                ' are dropped.
                If CHK_STOCK_ONLY.Checked = True Then
                    If OpeningBalQty <> 0 Then
                        newBilData.Rows.Add(newRow)
                    End If
                Else
                    newBilData.Rows.Add(newRow)
                End If

            Next


        Catch ex As Exception
            ' The caller receives newBilData as it stood at the failure. If the query itself
            ' failed, that table has no columns at all.
            dtBilData = Nothing
            XtraMessageBox.Show("[GetBillData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            prevItemoPENINGdONE = Nothing
        End Try
        Return newBilData
    End Function

End Class
