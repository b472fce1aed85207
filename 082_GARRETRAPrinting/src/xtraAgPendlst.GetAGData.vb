' Builds and runs the query for this form's pending bill list, turning the date range, status
' filter, party, place and company selections and two free conditions into SQL text fragments. Two
' WHERE strings are built side by side: ST_SELQRY for the bill query and ST_FRDCHQSELQRY, which is
' handed only to the stored procedure as ST_FRDCHQ_WHERE. A HAVING string filters on the SELECT's
' aliases. The fragments are either appended to one large inline SELECT over billmaster and its
' joined masters, or passed as parameters to AG_PENDINGLST when filter index 4 or CHK_FRWDCHQ is
' chosen. If ColPopulate is True, every filter is dropped so the caller gets the column layout
' with no rows.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors.Controls
Imports GARRETRA.Printing.common
Imports System.Drawing.Printing
Imports System.Math
Partial Public Class xtraAgPendlst
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the filled DataTable, or Nothing when any step throws, including Date.Parse on bad
    ''' text in the date boxes.
    ''' </summary>
    Public Function GetAGData(ByVal ColPopulate As Boolean) As DataTable
        Dim retDT As New DataTable
        Dim ST_SQL As String = ""
        ' Base bill condition; each later status, date, age and party condition is appended to it
        ' with AND.
        Dim ST_SELQRY As String = " WHERE (billmaster.`MenuType`=10001) "
        ' Always limits on bill date, whatever CHK_RECDDT says. yyyy/MM/dd text is accepted by
        ' MySQL as a date literal.
        Dim ST_FRDCHQSELQRY As String = " WHERE (billmaster.`MenuType`=10001) AND (billmaster.`BillDate` BETWEEN '" & Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd") & "') "
        ' Starting with (1=1) lets each later condition begin with AND or an operator. HAVING is
        ' used because it can refer to SELECT aliases such as BALANCE or DAYS, which WHERE cannot.
        Dim ST_HAVINGQRY As String = " having (1=1) "
        ' Left-padding to 10 characters makes text bill numbers sort by value: 9 becomes
        ' 0000000009 and sorts before 0000000010.
        Dim ST_ORDERQRY As String = " order by billmaster.`BillDate`,lpad(billmaster.bill,10,'0');"
        Dim ST_TABLE_RES As String = ""
        ' Raw box text, echoed into every row as the REP_PERIOD column.
        Dim ST_TO_DT_DESC As String = TXT_FRM_DT.Text & " to " & TXT_TO_DT.Text
        Try
            ' When checked, the range applies to recdvh.vhdt, the latest receipt date per bill,
            ' and the sort follows it. Bills with no receipt have NULL vhdt and fail BETWEEN.
            If CHK_RECDDT.Checked = True Then
                ST_SELQRY = ST_SELQRY & " and (RECDVH.VHDT BETWEEN '" & Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd") & "') "
                ST_ORDERQRY = " order by recdvh.vhdt,lpad(billmaster.bill,10,'0');"
            Else
                ST_SELQRY = ST_SELQRY & " and (billmaster.`BillDate` BETWEEN '" & Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd") & "') "
            End If

            ' Index 4 adds (1=-1), so ST_WHERE matches no bill row, but the procedure call below
            ' still receives the separate ST_FRDCHQ_WHERE. An index outside 0 to 4, such as -1,
            ' adds no status condition.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    ST_SELQRY = ST_SELQRY & " and (billmaster.upd='0') "
                Case 1
                    ST_SELQRY = ST_SELQRY & " and (billmaster.RecPayAmount<>0) and (billmaster.upd='0') "
                Case 2
                    ST_SELQRY = ST_SELQRY & " and (billmaster.upd='1') "
                Case 3
                    ST_SELQRY = ST_SELQRY & " and (billmaster.RG_AMT<>0) "
                Case 4 'FORWARDED CHQ
                    ST_SELQRY = ST_SELQRY & " and (1=-1) "
            End Select

            ' Both bounds must be positive. Val gives 0 for blank or non-numeric text, which
            ' switches the age filter off. For example, from 30 and to 60 keeps bills dated 30 to
            ' 60 days before today, both ends included.
            If Val(TXT_DAYS_FRM.Text) > 0 And Val(TXT_DAYS_TO.Text) > 0 Then
                ST_SELQRY = ST_SELQRY & " and (cast(datediff(now(),billmaster.billdate) as unsigned) between " & Val(TXT_DAYS_FRM.Text) & " and " & Val(TXT_DAYS_TO.Text) & ") "
            End If

            ' Added to ST_SELQRY alone, not to the second WHERE; the text is escaped with
            ' MySqlHelper.EscapeString.
            If CMB_DOCBY.Text.Trim.Length > 0 Then
                ST_SELQRY = ST_SELQRY & " and (supp.doc_by='" & MySqlHelper.EscapeString(CMB_DOCBY.Text) & "') "
            End If

            ' BALANCE is act_recamt + TOT_AL - RG_AMT - RG_PAID - RecPayAmount, for example 1000 +
            ' 50 - 100 - 0 - 600 = 350. It is forced to 0 when RecPayAmount is 0 and upd is '1'.
            ' CAST AS decimal without precision gives DECIMAL(10,0), so whole units. The *_HEADER
            ' columns join name and id so same-named parties group apart. MONTH_HEADER is
            ' year*100+month. TOTAL_LESS_PERC: GAmt 1000, TAXBLE_AMT 850 gives 15. recdvh keeps,
            ' per bill id, the newest transdate and, through the descending group_concat, that
            ' entry's voucher number. The remark subqueries read the newest recdtrn_trans_ag row.
            ST_SQL = "SELECT '" & ST_TO_DT_DESC & "' AS REP_PERIOD,IFNULL(companymaster.CoShtName,SPACE(1)) AS CO_SHRT,ifnull(companymaster.CoName,space(1)) as CO_NAME_CUST, billmaster.TrnasID AS BIL_ID,billmaster.VoucherNo AS VHNO, cast(concat(ifnull(companymaster.CoName,space(1)),'_',lpad(IFNULL(companymaster.trnasid,0),10,'0')) as char) as CO_NAME_CUST_HEADER, " & _
                    "billmaster.Bill AS BILNO,billmaster.BillDate AS BILDATE,billmaster.LRNumber AS LRNO,billmaster.LRDate AS LRDT, billmaster.NetAmount AS NETAMT,billmaster.RecPayAmount AS RECD_AMT,billmaster.RG_AMT AS RG_AMT,billmaster.RG_PAID AS RG_PAID, billmaster.TOT_AL AS TOT_ADDLESS,billmaster.act_recamt AS ACTUAL_RECAMT,billmaster.tot_pcs AS PCS,billmaster.tot_qty AS QTY, " & _
                    "IFNULL(transportermaster.TrnsName,SPACE(1)) AS TRANSPORTER,SUPP.AcName AS SUPP_NAME,SUPP.AcFlatNo AS SUPP_ADD1, SUPP.AcStreetRd AS SUPP_ADD2,SUPP.AcOthers AS SUPP_ADD3,SUPP.CityName AS SUPP_CITY,CONCAT(SUPP.AcPhone,' ',SUPP.mobile) AS SUPP_PHONE, CONCAT(SUPP.AcFlatNo,' ',SUPP.AcStreetRd,' ',SUPP.AcOthers,' ',SUPP.CityName) AS SUPP_ADD_JOINED, " & _
                    "CAST(IFNULL(CONCAT(SUPP_CITY.CityName,'_',SUPP_CITY.TrnasID),SPACE(1)) AS CHAR) AS SUPP_CITY_HEADER, CUST.AcName AS CUST_NAME,CUST.AcFlatNo AS CUST_ADD1,CUST.AcStreetRd AS CUST_ADD2,CUST.AcOthers AS CUST_ADD3, CUST.CityName AS CUST_CITY,IFNULL(UPPER(CUST_STATE.StName),SPACE(1)) AS CUST_STATE, " & _
                    "CONCAT(CUST.AcFlatNo,' ',CUST.AcStreetRd,' ',CUST.AcOthers,' ',CUST.CityName,' ',IFNULL(UPPER(CUST_STATE.StName),SPACE(1))) AS CUST_ADD_JOINED, CAST(CONCAT(CUST.AcName,'_',CUST.TrnasID) AS CHAR) AS CUST_HEADER,CAST(CONCAT(SUPP.AcName,'_',SUPP.TrnasID) AS CHAR) AS SUPP_HEADER, CAST(CONCAT(CUST_GRP.AcName,'_',CUST_GRP.TrnasID) AS CHAR) AS CUST_GRP_HEADER,CAST(CONCAT(SUPP_GRP.AcName,'_',SUPP_GRP.TrnasID) AS CHAR) AS SUPP_GRP_HEADER, CONCAT(CUST.AcPhone,' ',CUST.mobile) AS CUST_PHONE," & _
                    "billmaster.rgbillids AS BIL_DDR_STATUS,CASE WHEN (`billmaster`.`RecPayAmount`=0 AND billmaster.upd='1') THEN 0 ELSE CAST(((((`billmaster`.`act_recamt` + `billmaster`.`TOT_AL`) - `billmaster`.`RG_AMT`) - `billmaster`.`RG_PAID`) - `billmaster`.`RecPayAmount`) as decimal) END AS BALANCE,CAST(IFNULL(CONCAT(CUST_CITY.CityName,'_',CUST_CITY.TrnasID),SPACE(1)) AS CHAR) AS CUST_CITY_HEADER, " & _
                    "CAST(IFNULL(CONCAT(UPPER(CUST_STATE.StName),'_',CUST_STATE.TrnasID),SPACE(1)) AS CHAR) AS CUST_STATE_HEADER, SUPP_GRP.AcName AS SUPP_GRP_NAME,SUPP_GRP.AcFlatNo AS SUPP_GRP_ADD1,SUPP_GRP.AcStreetRd AS SUPP_GRP_ADD2,SUPP_GRP.AcOthers AS SUPP_GRP_ADD3, SUPP_GRP.CityName AS SUPP_GRP_CITY,CONCAT(SUPP_GRP.AcPhone,' ',SUPP_GRP.mobile) AS SUPP_GRP_PHONE, CUST_GRP.AcName AS CUST_GRP_NAME,CUST_GRP.AcFlatNo AS CUST_GRP_ADD1,CUST_GRP.AcStreetRd AS CUST_GRP_ADD2, CUST_GRP.AcOthers AS CUST_GRP_ADD3,CUST_GRP.CityName AS CUST_GRP_CITY,CONCAT(CUST_GRP.AcPhone,' ',CUST_GRP.mobile) AS CUST_GRP_PHONE,  ifnull(BROKER.`AcName`,space(1)) AS BROKER,IFNULL(UPPER(SUPP_STATE.StName),SPACE(1)) AS SUPP_STATE, ifnull(TRIM(CONCAT(BROKER.`AcFlatNo`,SPACE(1),BROKER.`AcStreetRd`,SPACE(1),BROKER.`AcOthers`,SPACE(1),BROKER.`CityName`)),space(1)) AS BROKER_ADD_JOINED, ifnull(concat(BROKER.AcPhone,' ',BROKER.mobile),space(1)) as BROKER_PHONE,ifnull(CAST(CONCAT(BROKER.`AcName`,LPAD(BROKER.`TrnasID`,10,'0')) AS CHAR),space(1)) AS BROKER_HEADER," & _
                    " cast((to_days(curdate()) - to_days(`billmaster`.`BillDate`)) as signed) AS DAYS,CAST(DATE_FORMAT(`billmaster`.`BillDate`,'%Y%m') AS UNSIGNED) AS MONTH_HEADER, UPPER(CAST(MONTHNAME(`billmaster`.`BillDate`) AS CHAR)) AS MONTHS, " & _
                    " `billmaster`.`bremark` as BILL_EX_REMARK,`billmaster`.`Remarks` AS BIL_REMARKS,billmaster.rgbillids as DDRRMK,billmaster.lotno as ITEM,CUST_GRP.AcPerson as CUST_GRP_PERSON," & _
                    " CAST(IFNULL((SELECT DATE_FORMAT(recdtrn_trans_ag.`BillOrChqDate`,'%d/%m/%Y') FROM recdtrn_trans_ag WHERE recdtrn_trans_ag.`TypeID`=-1 AND recdtrn_trans_ag.`Broker`=billmaster.TrnasID ORDER BY recdtrn_trans_ag.`BillOrChqDate` DESC LIMIT 1),SPACE(1)) AS CHAR) AS RECD_DT," & _
                    " (SELECT (CASE WHEN `recdtrn_trans_ag`.`ALBehavior`='RGP' THEN recdtrn_trans_ag.`Remarks` ELSE SPACE(1) END) AS RG_REMARKS FROM recdtrn_trans_ag WHERE recdtrn_trans_ag.`Broker`=billmaster.TrnasID ORDER BY recdtrn_trans_ag.`BillOrChqDate` desc LIMIT 1) AS RGP_REMARS," & _
                    " (SELECT (CASE WHEN `recdtrn_trans_ag`.`ALBehavior`='RGB' THEN recdtrn_trans_ag.`Remarks` ELSE SPACE(1) END) AS RGB_REMARKS FROM recdtrn_trans_ag WHERE recdtrn_trans_ag.`Broker`=billmaster.TrnasID ORDER BY recdtrn_trans_ag.`BillOrChqDate` desc LIMIT 1) AS RGB_REMARS," & _
                    " 'A001' AS FRWRD_CHQ_HEADER,CAST(billmaster.upd AS SIGNED) as UPD, cast(ifnull(date_format(recdvh.vhdt,'%d/%m/%Y'),space(1)) as char) as PAYVHDT,IFNULL(recdvh.VoucherNo,SPACE(1)) AS PAYVHNO," & _
                    " cust.courier AS CUST_COURIER,billmaster.GAmt AS GROS_AMT,billmaster.TAXBLE_AMT,billmaster.IGST_AMT AS GST_AMT,billmaster.PayDays as SDAYS, billmaster.DHARA,ifnull(disc.rate,0) as DISC_RATE,ifnull(disc.amt,0) as DISC_AMOUNT,ROUND(((billmaster.GAmt-billmaster.TAXBLE_AMT)/billmaster.GAmt)*100,0) AS TOTAL_LESS_PERC" & _
                    " FROM billmaster" & _
                    " left join accountmaster supp on (billmaster.mnuactransid = supp.trnasid)" & _
                    " left join accountmaster cust on (billmaster.actrnasid = cust.trnasid)" & _
                    " left join accountmaster supp_grp on (supp.acgrpid = supp_grp.trnasid)" & _
                    " left join accountmaster cust_grp on (cust.acgrpid = cust_grp.trnasid)" & _
                    " left join statemaster cust_state on (cust.acstate = cust_state.trnasid)" & _
                    " left join statemaster supp_state on (supp.acstate = supp_state.trnasid)" & _
                    " left join accountmaster broker on (broker.`trnasid`=cust.acbrokercode) " & _
                    " left join citymaster supp_city on (supp.citycode = supp_city.trnasid)" & _
                    " left join citymaster cust_city on (cust.citycode = cust_city.trnasid)" & _
                    " left join transportermaster on (billmaster.tranportrcode = transportermaster.trnasid)" & _
                    " left join companymaster on (billmaster.coid = companymaster.trnasid)" & _
                    " left join (select max(recdtrn_ag.transdate) as vhdt,recdtrn_trans_ag.Broker as id,substring_index(group_concat(recdtrn_ag.VoucherNo order by recdtrn_ag.transdate desc,recdtrn_ag.trnasid desc separator '\n'),'\n',1) as VoucherNo from recdtrn_ag left join recdtrn_trans_ag on (recdtrn_ag.trnasid=recdtrn_trans_ag.slipid) group by recdtrn_trans_ag.Broker) recdvh on (recdvh.id=billmaster.trnasid)" & _
                    " left join (select bill_add_less_trans.billtransid as bid,bill_add_less_trans.RateAmount as rate,bill_add_less_trans.Amount as amt from addless_master left join bill_add_less_trans on (addless_master.trnasid=bill_add_less_trans.altransid) where (addless_master.aldescptn like 'DISC%') group by bill_add_less_trans.billtransid) disc on (disc.bid=billmaster.trnasid) "

            ' Replaces both WHERE strings with a condition that is always false, discarding
            ' everything built above. The HAVING and limit parts are then never added.
            If ColPopulate = True Then
                ST_SELQRY = " WHERE (1=-1) " : ST_FRDCHQSELQRY = " WHERE (1=-1) "
            Else
                ' Keeps cheque dates more than 7 days after today. recdtrn_trans_ag is not joined
                ' in the inline SELECT, so this string only makes sense as the procedure
                ' parameter.
                ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (recdtrn_trans_ag.BillOrChqDate>DATE_ADD(CURRENT_DATE,INTERVAL 7 DAY))"
                '****FILTER PARTY GROUP
                If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                    ' EditValue is placed verbatim inside IN (...), so it must already be a
                    ' comma-separated id list such as 12,15. Every party filter below goes into
                    ' both WHERE strings so the two result sets stay consistent.
                    ST_SELQRY = ST_SELQRY & " AND (CUST.TrnasID IN (" & CMB_CUSTOMER.EditValue & ")) "
                    ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (CUST.TrnasID IN (" & CMB_CUSTOMER.EditValue & ")) "
                End If

                If cmbCustmrGrp.Text.Trim.Length > 0 Then
                    ' Group members are resolved to ids through common.GetPartyGroupIDs. Because
                    ' conditions are ANDed, choosing both a customer and a group keeps only
                    ' customers in both sets.
                    ST_SELQRY = ST_SELQRY & " AND (CUST.TrnasID IN (" & common.GetPartyGroupIDs(cmbCustmrGrp.EditValue, _CONN) & ")) "
                    ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (CUST.TrnasID IN (" & common.GetPartyGroupIDs(cmbCustmrGrp.EditValue, _CONN) & ")) "
                End If
                ' The city, state, supplier, company and sub-broker filters below follow the same
                ' pattern: compare a column with the raw EditValue list, applied only when the
                ' combo text is not blank.
                If CMB_CUST_CITY.Text.Trim.Length > 0 Then
                    ST_SELQRY = ST_SELQRY & " AND (CUST.CityCode IN (" & CMB_CUST_CITY.EditValue & ")) "
                    ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (CUST.CityCode IN (" & CMB_CUST_CITY.EditValue & ")) "
                End If
                If CMB_CUST_STATE.Text.Trim.Length > 0 Then
                    ST_SELQRY = ST_SELQRY & " AND (CUST.AcState IN (" & CMB_CUST_STATE.EditValue & ")) "
                    ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (CUST.AcState IN (" & CMB_CUST_STATE.EditValue & ")) "
                End If
                ' Supplier state filters on the supplier account's AcState, separate from the
                ' customer state above.
                If CMB_SUPP_STATE.Text.Trim.Length > 0 Then
                    ST_SELQRY = ST_SELQRY & " AND (SUPP.AcState IN (" & CMB_SUPP_STATE.EditValue & ")) "
                    ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (SUPP.AcState IN (" & CMB_SUPP_STATE.EditValue & ")) "
                End If
                If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                    ST_SELQRY = ST_SELQRY & " AND (SUPP.TrnasID IN (" & CMB_SUPPLIER.EditValue & ")) "
                    ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (SUPP.TrnasID IN (" & CMB_SUPPLIER.EditValue & ")) "
                End If

                ' Same group lookup as for customers, applied to the supplier account id.
                If cmbSupplrGrp.Text.Trim.Length > 0 Then
                    ST_SELQRY = ST_SELQRY & " AND (SUPP.TrnasID IN (" & common.GetPartyGroupIDs(cmbSupplrGrp.EditValue, _CONN) & ")) "
                    ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (SUPP.TrnasID IN (" & common.GetPartyGroupIDs(cmbSupplrGrp.EditValue, _CONN) & ")) "
                End If

                If CMB_SUPP_CITY.Text.Trim.Length > 0 Then
                    ST_SELQRY = ST_SELQRY & " AND (SUPP.CityCode IN (" & CMB_SUPP_CITY.EditValue & ")) "
                    ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (SUPP.CityCode IN (" & CMB_SUPP_CITY.EditValue & ")) "
                End If
                ' Company filter uses billmaster.CoID directly, not a joined account.
                If CMB_COMPANY.Text.Trim.Length > 0 Then
                    ST_SELQRY = ST_SELQRY & " AND (billmaster.CoID IN (" & CMB_COMPANY.EditValue & ")) "
                    ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (billmaster.CoID IN (" & CMB_COMPANY.EditValue & ")) "
                End If
                ' Sub-broker filter matches the broker code held on the customer account.
                If CMB_SUB_BROKER.Text.Trim.Length > 0 Then
                    ST_SELQRY = ST_SELQRY & " AND (CUST.AcBrokerCode IN (" & CMB_SUB_BROKER.EditValue & ")) "
                    ST_FRDCHQSELQRY = ST_FRDCHQSELQRY & " AND (CUST.AcBrokerCode IN (" & CMB_SUB_BROKER.EditValue & ")) "
                End If

                ' The column combo's text becomes the HAVING expression, so it can name any SELECT
                ' alias. Text values are escaped and wrapped in LIKE patterns; DATE COMPARE turns
                ' the text into a yyyy/MM/dd literal and throws to the Catch on bad input.
                If cmbCondCols1.Text.ToUpper.Trim <> "NONE" Then
                    Select Case cmbCondType1.Text.ToUpper
                        Case "CONTAINS"
                            ST_HAVINGQRY = ST_HAVINGQRY & " AND (" & cmbCondCols1.Text & " like '%" & MySqlHelper.EscapeString(txtCondText1.Text) & "%') "
                        Case "COMPARE"
                            ST_HAVINGQRY = ST_HAVINGQRY & " AND (" & cmbCondCols1.Text & " like '" & MySqlHelper.EscapeString(txtCondText1.Text) & "') "
                        Case "DATE COMPARE"
                            ST_HAVINGQRY = ST_HAVINGQRY & " AND (" & cmbCondCols1.Text & "='" & Date.Parse(txtCondText1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            ST_HAVINGQRY = ST_HAVINGQRY & " AND (" & cmbCondCols1.Text & " like '" & MySqlHelper.EscapeString(txtCondText1.Text) & "%') "
                        Case "END WITH"
                            ST_HAVINGQRY = ST_HAVINGQRY & " AND (" & cmbCondCols1.Text & " like '%" & MySqlHelper.EscapeString(txtCondText1.Text) & "') "
                        ' Any other type text is used as the comparison operator. For example,
                        ' column BALANCE, type > and text 500 give (BALANCE>500); non-numeric text
                        ' becomes 0 through Val.
                        Case Else
                            ST_HAVINGQRY = ST_HAVINGQRY & " AND (" & cmbCondCols1.Text & cmbCondType1.Text & Val(txtCondText1.Text) & ") "
                    End Select
                End If

                ' The second condition is joined with cmbOperator's text instead of a fixed AND.
                ' With OR, the clause reads (1=1) AND (c1) OR (c2); AND binds tighter, so a row
                ' passes when c1 or c2 holds.
                If cmbCondCols2.Text.ToUpper.Trim <> "NONE" Then
                    Select Case cmbCondType2.Text.ToUpper
                        Case "CONTAINS"
                            ST_HAVINGQRY = ST_HAVINGQRY & " " & cmbOperator.Text & " (" & cmbCondCols2.Text & " like '%" & MySqlHelper.EscapeString(txtCondText2.Text) & "%') "
                        Case "COMPARE"
                            ST_HAVINGQRY = ST_HAVINGQRY & " " & cmbOperator.Text & " (" & cmbCondCols2.Text & " like '" & MySqlHelper.EscapeString(txtCondText2.Text) & "') "
                        Case "DATE COMPARE"
                            ST_HAVINGQRY = ST_HAVINGQRY & " " & cmbOperator.Text & " (" & cmbCondCols2.Text & "='" & Date.Parse(txtCondText2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            ST_HAVINGQRY = ST_HAVINGQRY & " " & cmbOperator.Text & " (" & cmbCondCols2.Text & " like '" & MySqlHelper.EscapeString(txtCondText2.Text) & "%') "
                        Case "END WITH"
                            ST_HAVINGQRY = ST_HAVINGQRY & " " & cmbOperator.Text & " (" & cmbCondCols2.Text & " like '%" & MySqlHelper.EscapeString(txtCondText2.Text) & "') "
                        Case Else
                            ST_HAVINGQRY = ST_HAVINGQRY & " " & cmbOperator.Text & " (" & cmbCondCols2.Text & cmbCondType2.Text & Val(txtCondText2.Text) & ") "
                    End Select
                End If
                ' The SetLimit text is added last, so it lands between HAVING and ORDER BY in the
                ' inline query and reaches the procedure inside ST_HAVING.
                ST_HAVINGQRY = ST_HAVINGQRY & SetLimit()
            End If

            ' Filter index 4 always goes to the procedure. Other indexes use the inline SELECT
            ' unless CHK_FRWDCHQ is checked.
            Select Case CMB_FILTER.SelectedIndex
                Case 4 'FORWARDED CHQ
                    ST_TABLE_RES = "AG_PENDINGLST"
                    ' The procedure receives the three fragments as strings plus two empty title
                    ' values. The command timeout is taken from the connection's timeout setting.
                    Using DAADSC As New MySqlDataAdapter(ST_TABLE_RES, _CONN)
                        DAADSC.SelectCommand.CommandType = CommandType.StoredProcedure
                        DAADSC.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                        DAADSC.SelectCommand.Parameters.AddWithValue("ST_PERIOD", "")
                        DAADSC.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", "")
                        DAADSC.SelectCommand.Parameters.AddWithValue("ST_WHERE", ST_SELQRY)
                        DAADSC.SelectCommand.Parameters.AddWithValue("ST_FRDCHQ_WHERE", ST_FRDCHQSELQRY)
                        DAADSC.SelectCommand.Parameters.AddWithValue("ST_HAVING", ST_HAVINGQRY)
                        ' Fill opens _CONN itself if it is closed and closes it again afterwards.
                        DAADSC.Fill(retDT)
                    End Using
                Case Else
                    If CHK_FRWDCHQ.Checked = False Then
                        ' Assembled in the order SELECT and joins, WHERE, HAVING with limit, then
                        ' ORDER BY, which carries the closing semicolon.
                        ST_SQL = ST_SQL & ST_SELQRY & ST_HAVINGQRY & ST_ORDERQRY
                        Using DAADSC As New MySqlDataAdapter(ST_SQL, _CONN)
                            DAADSC.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            DAADSC.Fill(retDT)
                        End Using
                    Else
                        ' Same procedure call as filter index 4, with the status condition chosen
                        ' above still inside ST_WHERE.
                        ST_TABLE_RES = "AG_PENDINGLST"
                        Using DAADSC As New MySqlDataAdapter(ST_TABLE_RES, _CONN)
                            DAADSC.SelectCommand.CommandType = CommandType.StoredProcedure
                            DAADSC.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            DAADSC.SelectCommand.Parameters.AddWithValue("ST_PERIOD", "")
                            DAADSC.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", "")
                            DAADSC.SelectCommand.Parameters.AddWithValue("ST_WHERE", ST_SELQRY)
                            DAADSC.SelectCommand.Parameters.AddWithValue("ST_FRDCHQ_WHERE", ST_FRDCHQSELQRY)
                            DAADSC.SelectCommand.Parameters.AddWithValue("ST_HAVING", ST_HAVINGQRY)
                            DAADSC.Fill(retDT)
                        End Using
                    End If
            End Select
        Catch ex As Exception
            ' Callers must test for Nothing before binding; the message names this method in front
            ' of the error text.
            retDT = Nothing
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAGData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Returns the table with the column names given by the SELECT aliases or by the procedure.
        Return (retDT)
    End Function

End Class
