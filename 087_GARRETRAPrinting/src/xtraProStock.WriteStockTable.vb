' Builds the data table behind the stock report by turning the form's filter controls into one
' MySQL aggregate query, running it and reshaping each result row into a fixed set of columns. The
' query is a UNION ALL of an opening part (transactions before the from date) and a period part
' (transactions between the from and to dates), with the same GROUP BY inside each part and again
' outside. The outer query filters the grouped rows with a HAVING clause and sorts them.
' Transactions come from BTRANS normally, or from CTRANS when CHK_CHALLAN is checked. Each result
' row then has its generic OPENING/INWARD/OUTWARD/BALANCE figures chosen by rbStkOn, and is
' enriched by per-item rate, date and valuation lookups.
Imports GARRETRA.Printing.Reports
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface
Imports DevExpress.XtraEditors.ViewInfo

Partial Public Class xtraProStock
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' When ColPopulate is True, the query keeps its full select list but gets a HAVING clause that
    ''' is never true, so the returned table has every column and no rows. Otherwise the HAVING,
    ''' GROUP BY and ORDER BY clauses come from the form's controls. Tbl1 is returned on every path.
    ''' If an error occurs after some rows were added, those rows are still returned.
    ''' </summary>
    Private Function WriteStockTable(ByVal ColPopulate As Boolean) As DataTable
        ' Raw result of the query. Its rows are copied into Tbl1, and it is disposed in Finally
        ' once the copy is done.
        Dim rTbl As New DataTable
        ' Output table. Its columns are declared below and do not depend on which query branch
        ' runs, so callers always get the same schema.
        Dim Tbl1 As New DataTable
        Dim StkQuery As String = ""
        ' Holds the GetRate result for the current row only. It is written to RATE and used for
        ' VALUES before the next row overwrites it.
        Dim rate As Double = 0.0
        Dim rRow As DataRow = Nothing
        ' CondT becomes the HAVING clause, GrpCond the GROUP BY, and OdrCond the ORDER BY that
        ' closes the statement. GrpCond is spliced into each inner SELECT and into the outer
        ' query, so a grouping field must exist in both levels.
        Dim CondT, GrpCond, OdrCond As String
        CondT = ""
        GrpCond = ""
        OdrCond = ""

        ' Report period label built from the raw mask texts and embedded as a literal REP_PERIOD
        ' column. The same texts are parsed separately with Date.Parse for the SQL dates, so an
        ' unparseable date throws inside the Try and ends in the Catch.
        Dim rPeriod As String = mskFromDt.Text & " to " & mskToDate.Text
        Dim DetailAndTotal As String = ""
        Dim Filter2Str As String = ""

        Try
            ' Column-only mode. The condition 1=-1 is false for every group, so no rows come back.
            ' The query still needs a valid GROUP BY and ORDER BY, so the item-level ones are
            ' used.
            If ColPopulate = True Then
                CondT = " having (1=-1) "
                GrpCond = " GROUP BY ITEM_ID "
                OdrCond = " ORDER BY ITEM_NAME; "
            Else
                ' cmbShowStk index 0 keeps all groups, 1 keeps nonzero balances, 2 keeps zero
                ' balances and 3 keeps negative balances. Inside each case, rbStkOn index 0 tests
                ' PCSBALANCE, 1 tests QTYBALANCE and any other index tests BAL_WEIGHT. For
                ' example, index 3 with rbStkOn 0 gives " having (PCSBALANCE<0) ".
                Select Case cmbShowStk.SelectedIndex
                    Case 0
                        ' The always-true condition gives the optional user conditions below a
                        ' HAVING to attach to with AND.
                        CondT = " having (1=1) "
                    Case 1
                        If Me.rbStkOn.SelectedIndex = 0 Then
                            CondT = " having (PCSBALANCE<>0) "
                        ElseIf Me.rbStkOn.SelectedIndex = 1 Then

                            CondT = " having (QTYBALANCE<>0) "
                        Else
                            CondT = " having (BAL_WEIGHT<>0) "
                        End If
                    Case 2
                        If Me.rbStkOn.SelectedIndex = 0 Then
                            CondT = " having (PCSBALANCE=0) "
                        ElseIf Me.rbStkOn.SelectedIndex = 1 Then
                            CondT = " having (QTYBALANCE=0) "
                        Else
                            CondT = " having (BAL_WEIGHT=0) "
                        End If
                    Case 3
                        If Me.rbStkOn.SelectedIndex = 0 Then
                            CondT = " having (PCSBALANCE<0) "
                        ElseIf Me.rbStkOn.SelectedIndex = 1 Then
                            CondT = " having (QTYBALANCE<0) "
                        Else
                            CondT = " having (BAL_WEIGHT<0) "
                        End If
                End Select
                ' First user condition, appended to the HAVING clause with AND. Because it sits in
                ' HAVING, the chosen field must be a column alias of the outer select, such as
                ' ITEM_NAME or QTYBALANCE. The value text is escaped with
                ' MySqlHelper.EscapeString, but the field name is inserted exactly as it appears
                ' in the combo. A field text of NONE (any case, surrounding spaces ignored) skips
                ' this condition.
                If Me.CMB_COND_FLDS1.Text.ToUpper.Trim <> "NONE" Then
                    Select Case Me.CMB_COND_TYPE1.Text.ToUpper
                        ' The condition type chooses the wildcard layout: CONTAINS wraps the text
                        ' as %text%, START WITH gives text%, and END WITH gives %text. For
                        ' example, field ITEM_NAME, type Contains and text silk produce " AND
                        ' (ITEM_NAME like '%silk%') ".
                        Case "CONTAINS"
                            CondT += " AND (" & Me.CMB_COND_FLDS1.Text & " like '%" & MySqlHelper.EscapeString(Me.TXT_COND_TEXT1.Text) & "%') "
                        Case "COMPARE"
                            ' COMPARE uses LIKE without added wildcards, so it matches the whole
                            ' value unless the entered text itself contains % or _.
                            CondT += " AND (" & Me.CMB_COND_FLDS1.Text & " like '" & MySqlHelper.EscapeString(Me.TXT_COND_TEXT1.Text) & "') "
                        Case "DATE COMPARE"
                            ' Parses the entered text as a date and rewrites it as yyyy/MM/dd for
                            ' an equality test. Text that does not parse throws, which lands in
                            ' the Catch and stops the report.
                            CondT += " AND (" & Me.CMB_COND_FLDS1.Text & "='" & Date.Parse(Me.TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            CondT += " AND (" & Me.CMB_COND_FLDS1.Text & " like '" & MySqlHelper.EscapeString(Me.TXT_COND_TEXT1.Text) & "%') "
                        Case "END WITH"
                            CondT += " AND (" & Me.CMB_COND_FLDS1.Text & " like '%" & MySqlHelper.EscapeString(Me.TXT_COND_TEXT1.Text) & "') "
                        Case Else
                            ' Any other type text is used directly as the SQL operator, and Val
                            ' turns the entered text into a number. Val reads leading numeric
                            ' characters and stops at the first character it cannot use, giving 0
                            ' for text with no leading number. For example, QTYBALANCE, ">" and
                            ' "12.5kg" give " AND (QTYBALANCE>12.5) ".
                            CondT = CondT & " AND (" & Me.CMB_COND_FLDS1.Text & Me.CMB_COND_TYPE1.Text & Val(Me.TXT_COND_TEXT1.Text) & ") "
                    End Select
                End If

                ' Second user condition. It follows the same type rules as the first, but is
                ' joined with whatever connector text CMB_COND_OPERATR holds instead of a fixed
                ' AND.
                If Me.CMB_COND_FLDS2.Text.ToUpper.Trim <> "NONE" Then
                    Select Case Me.CMB_COND_TYPE2.Text.ToUpper
                        Case "CONTAINS"
                            CondT += " " & Me.CMB_COND_OPERATR.Text & " (" & Me.CMB_COND_FLDS2.Text & " like '%" & MySqlHelper.EscapeString(Me.TXT_COND_TEXT2.Text) & "%') "
                        Case "COMPARE"
                            CondT += " " & Me.CMB_COND_OPERATR.Text & " (" & Me.CMB_COND_FLDS2.Text & " like '" & MySqlHelper.EscapeString(Me.TXT_COND_TEXT2.Text) & "') "
                        Case "DATE COMPARE"
                            CondT += " " & Me.CMB_COND_OPERATR.Text & " (" & Me.CMB_COND_FLDS2.Text & "='" & Date.Parse(Me.TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            CondT += " " & Me.CMB_COND_OPERATR.Text & " (" & Me.CMB_COND_FLDS2.Text & " like '" & MySqlHelper.EscapeString(Me.TXT_COND_TEXT2.Text) & "%') "
                        Case "END WITH"
                            CondT += " " & Me.CMB_COND_OPERATR.Text & " (" & Me.CMB_COND_FLDS2.Text & " like '%" & MySqlHelper.EscapeString(Me.TXT_COND_TEXT2.Text) & "') "
                        Case Else
                            ' Same numeric fallback as the first condition: the type text is the
                            ' operator and Val converts the value.
                            CondT = CondT & " " & Me.CMB_COND_OPERATR.Text & " (" & Me.CMB_COND_FLDS2.Text & Me.CMB_COND_TYPE2.Text & Val(Me.TXT_COND_TEXT2.Text) & ") "
                    End Select
                End If
                ' In summary mode, groups are per item unless CMB_GROUP_ON names a field. DESG or
                ' TAKA group on that field alone, so the sums merge all items that share it. Any
                ' other field is grouped together with ITEM_ID, so each item stays separate within
                ' that field.
                If Me.CHK_DETAILREP.Checked = False Then
                    If Me.CMB_GROUP_ON.Text.ToUpper = "NONE" Then
                        GrpCond = " GROUP BY ITEM_ID "
                        OdrCond = " ORDER BY ITEM_NAME; "
                    Else
                        If Me.CMB_GROUP_ON.Text.ToUpper = "DESG" Then
                            GrpCond = " GROUP BY DESG "
                            OdrCond = " ORDER BY DESG; "
                        ElseIf Me.CMB_GROUP_ON.Text.ToUpper = "TAKA" Then
                            GrpCond = " GROUP BY TAKA "
                            OdrCond = " ORDER BY TAKA; "
                        Else
                            ' The combo text is upper-cased and used as a column name. For
                            ' example, "lotno" gives " GROUP BY LOTNO,ITEM_ID " and " ORDER BY
                            ' LOTNO,ITEM_NAME;".
                            GrpCond = " GROUP BY " & Me.CMB_GROUP_ON.Text.ToUpper & ",ITEM_ID "
                            OdrCond = " ORDER BY " & Me.CMB_GROUP_ON.Text.ToUpper & ",ITEM_NAME;"
                        End If
                    End If

                Else
                    ' Detail mode groups on the transaction id, so each transaction becomes its
                    ' own row instead of being summed per item.
                    GrpCond = " GROUP BY TRANS_ID "
                    OdrCond = " ORDER BY ITEM_NAME; "
                End If
            End If
            ' Column names match the aliases the query returns, because every result column not
            ' handled by a named case below is copied by name. A result alias with no column here
            ' would throw inside the loop. OPENING, INWARD, OUTWARD, BALANCE, RATE, VALUES and
            ' INW_DATE are not query aliases and are filled in the loop.
            Tbl1.Columns.Add("ITEM_ID", GetType(System.Int32)).DefaultValue = 0
            Tbl1.Columns.Add("ITEM_CODE", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("ITEM_NAME", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("ITEM_GRP", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("DESG", GetType(System.String)).DefaultValue = ""

            Tbl1.Columns.Add("COLORNO", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("COLORCODE", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("CARTONNO", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("LOTNO", GetType(System.String)).DefaultValue = ""
            ' BILLDT is a string because the outer query returns it already formatted with
            ' DATE_FORMAT as day/month/year text.
            Tbl1.Columns.Add("BILLDT", GetType(System.String)).DefaultValue = ""
            ' MONTHHEADER receives the query's year-month key from DATE_FORMAT '%Y%m', a six-digit
            ' text. For opening rows it comes from the from date; for period rows it comes from
            ' each bill date.
            Tbl1.Columns.Add("MONTHHEADER", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("MONTH_NAME", GetType(System.String)).DefaultValue = ""
            ' These four generic figures are filled from either the pieces, quantity or weight
            ' columns of the result, depending on rbStkOn at the time the loop runs.
            Tbl1.Columns.Add("OPENING", GetType(System.Double)).DefaultValue = 0
            Tbl1.Columns.Add("INWARD", GetType(System.Double)).DefaultValue = 0
            Tbl1.Columns.Add("OUTWARD", GetType(System.Double)).DefaultValue = 0
            Tbl1.Columns.Add("BALANCE", GetType(System.Double)).DefaultValue = 0
            Tbl1.Columns.Add("RATE", GetType(System.Double)).DefaultValue = 0
            ' VALUES is the balance times the rate, rounded to 2 places. It is computed per row
            ' from the item's valuation type, not from rbStkOn.
            Tbl1.Columns.Add("VALUES", GetType(System.Double)).DefaultValue = 0
            Tbl1.Columns.Add("PARTY", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("PARTY_ADD_JOINED", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("PARTY_HEADER", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("REP_TITLE", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("REP_PERIOD", GetType(System.String)).DefaultValue = ""

            Tbl1.Columns.Add("SUB_GRP_NAME", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("SUB_GRP_HEADER", GetType(System.String)).DefaultValue = ""
            ' No default is set, so INW_DATE stays DBNull until GetInwardDate's result is stored
            ' in the loop.
            Tbl1.Columns.Add("INW_DATE", GetType(System.DateTime))

            ' The weight columns, like PCSBALANCE and QTYBALANCE below, share names with result
            ' columns that the loop routes into the generic figures. Because they never reach the
            ' name-by-name copy, they keep these defaults.
            Tbl1.Columns.Add("OP_WEIGHT", GetType(System.Double)).DefaultValue = 0
            Tbl1.Columns.Add("INW_WEIGHT", GetType(System.Double)).DefaultValue = 0
            Tbl1.Columns.Add("OUT_WEIGHT", GetType(System.Double)).DefaultValue = 0
            Tbl1.Columns.Add("BAL_WEIGHT", GetType(System.Double)).DefaultValue = 0
            Tbl1.Columns.Add("COM_NAME", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("COM_ADD_JOINED", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("COM_PHONE", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("ITEM_DESC", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("TAKA", GetType(System.Int32)).DefaultValue = 0
            Tbl1.Columns.Add("BATCHNO", GetType(System.String)).DefaultValue = ""
            Tbl1.Columns.Add("BRAND", GetType(System.String)).DefaultValue = ""

            Tbl1.Columns.Add("PCSBALANCE", GetType(System.Int32)).DefaultValue = 0
            Tbl1.Columns.Add("QTYBALANCE", GetType(System.Double)).DefaultValue = 0
            Tbl1.Columns.Add("TRANS_ID", GetType(System.String)).DefaultValue = ""
            ' QTY_COMMON is produced only by the BTRANS query. In the challan branch it is absent
            ' from the result, so it keeps its default 0.
            Tbl1.Columns.Add("QTY_COMMON", GetType(System.Double)).DefaultValue = 0
            ' Both branches set this column from GetExpiryDate in the loop. The non-challan query
            ' also returns a placeholder for it, which is copied first and then overwritten.
            Tbl1.Columns.Add("PARTY_CHNO", GetType(System.String)).DefaultValue = ""
            ' Set from GetMasterPurchaseRate for every row. The non-challan query's literal 0 for
            ' it is overwritten the same way.
            Tbl1.Columns.Add("ITEMMST_PUR_RATE", GetType(System.Double)).DefaultValue = 0
            ' Unchecked challan box: BTRANS is the transaction source, and weights are tracked.
            ' Checked: CTRANS is the source, a separate opening from menu type -100 rows is added,
            ' and all weights are zero.
            If Me.CHK_CHALLAN.Checked = False Then
                ' The outer select sums the inner parts per GrpCond and derives the balances, e.g.
                ' PCSBALANCE = OP_PCS + PCS_INWARD - PCS_OUTWARD, so opening 10, inward 5, outward
                ' 3 gives 12. The opening part takes rows dated before the from date (excluding
                ' year 1979) and is dated the day before the from date. Its weight adds WEIGHT for
                ' INWARD menus or menu type -100 and subtracts all others. The period part takes
                ' rows BETWEEN both dates inclusive, excludes menu type -100, and splits weight by
                ' INWARD. Batch and brand filters appear only in the period part.
                StkQuery = "SELECT '" & rPeriod & "' AS REP_PERIOD,'" & MySqlHelper.EscapeString(TXT_REP_TITLE.Text.Trim) & "' AS REP_TITLE," & _
                                            "IFNULL(ITEM_TABLE.PARTY,SPACE(1)) AS PARTY,IFNULL(ITEM_TABLE.PARTY_HEADER,SPACE(1)) AS PARTY_HEADER,IFNULL(ITEM_TABLE.PARTY_ADD_JOINED,SPACE(1)) AS PARTY_ADD_JOINED,ifnull(ITEM_TABLE.ITEM_ID,0) as ITEM_ID," & _
                                            "ifnull(ITEM_TABLE.ITEM,space(1)) AS ITEM_NAME, ifnull(ITEM_TABLE.ITEMGRP,SPACE(1)) AS ITEM_GRP,IFNULL(SUM(ITEM_TABLE.OP_PCS),0) AS OP_PCS, IFNULL(SUM(ITEM_TABLE.OP_QTY),0) AS OP_QTY," & _
                                            "IFNULL(SUM(ITEM_TABLE.PCS_INWARD),0) AS PCS_INWARD, IFNULL(SUM(ITEM_TABLE.QTY_INWARD),0) AS QTY_INWARD,IFNULL(SUM(ITEM_TABLE.PCS_OUTWARD),0) AS PCS_OUTWARD, IFNULL(SUM(ITEM_TABLE.QTY_OUTWARD),0) AS QTY_OUTWARD, " & _
                                            "(IFNULL(SUM(ITEM_TABLE.OP_PCS),0)+IFNULL(SUM(ITEM_TABLE.PCS_INWARD),0))-IFNULL(SUM(ITEM_TABLE.PCS_OUTWARD),0) AS PCSBALANCE, " & _
                                            "(IFNULL(SUM(ITEM_TABLE.OP_QTY),0)+IFNULL(SUM(ITEM_TABLE.QTY_INWARD),0))-IFNULL(SUM(ITEM_TABLE.QTY_OUTWARD),0) AS QTYBALANCE, " & _
                                            "IFNULL(SUM(ITEM_TABLE.OP_WEIGHT),0) AS OP_WEIGHT, IFNULL(SUM(ITEM_TABLE.INW_WEIGHT),0) AS INW_WEIGHT, IFNULL(SUM(ITEM_TABLE.OUT_WEIGHT),0) AS OUT_WEIGHT, (IFNULL(SUM(ITEM_TABLE.OP_WEIGHT),0)+IFNULL(SUM(ITEM_TABLE.INW_WEIGHT),0))-IFNULL(SUM(ITEM_TABLE.OUT_WEIGHT),0) AS BAL_WEIGHT, " & _
                                            "IFNULL(ITEM_TABLE.DESG,SPACE(1)) AS DESG,IFNULL(ITEM_TABLE.CARTONNO,SPACE(1)) AS CARTONNO, IFNULL(ITEM_TABLE.COLORCODE,SPACE(1)) AS COLORCODE,IFNULL(ITEM_TABLE.COLORNO,SPACE(1)) AS COLORNO, IFNULL(ITEM_TABLE.LOTNO,SPACE(1)) AS LOTNO,CAST(DATE_FORMAT(IFNULL(ITEM_TABLE.BILLDT,SPACE(1)),'%d/%m/%Y') AS CHAR)  AS BILLDT, IFNULL(ITEM_TABLE.MONTH_NAME,SPACE(1)) AS MONTH_NAME,ITEM_TABLE.MONTHHEADER, " & _
                                            "IFNULL(ITEM_TABLE.SUB_GRP_NAME,SPACE(1)) AS SUB_GRP_NAME,IFNULL(ITEM_TABLE.SUB_GRP_HEADER,SPACE(1)) AS SUB_GRP_HEADER, IFNULL(ITEM_TABLE.ITCODE,SPACE(1)) AS ITEM_CODE,ITEM_TABLE.COM_NAME,ITEM_TABLE.COM_ADD_JOINED,ITEM_TABLE.COM_PHONE,ITEM_TABLE.ITEMDESC AS ITEM_DESC,ITEM_TABLE.TAKA,ITEM_TABLE.BATCHNO,ITEM_TABLE.TRANS_ID,ITEM_TABLE.BRAND,IFNULL(SUM(ITEM_TABLE.QTY_COMMON),0) AS QTY_COMMON,SPACE(1) AS PARTY_CHNO,0 AS ITEMMST_PUR_RATE FROM (" & _
                                            "SELECT ACCOUNTMASTER.AcName AS PARTY,CAST(CONCAT(ACCOUNTMASTER.AcName,'_',ACCOUNTMASTER.TRNASID) AS CHAR) AS PARTY_HEADER,CONCAT(ACCOUNTMASTER.AcFlatNo,' ',ACCOUNTMASTER.AcStreetRd,' ',ACCOUNTMASTER.CityName) AS PARTY_ADD_JOINED,ITEMMASTER.`TRNASID` AS ITEM_ID,ITEMMASTER.`GPNAME` AS ITEMGRP,IFNULL(ITEMMASTER.`ITEMNAME`,SPACE(1)) AS ITEM, " & _
                                            " IFNULL(SUM(PPCS),0)-IFNULL(SUM(SPCS),0) as OP_PCS,IFNULL(SUM(PQTY),0)-IFNULL(SUM(SQTY),0) as OP_QTY, 0 as PCS_INWARD,0 as QTY_INWARD,0 as PCS_OUTWARD,0 as QTY_OUTWARD,SPACE(1) AS DESG,SPACE(1) AS CARTONNO,SPACE(1) AS COLORCODE," & _
                                            "SPACE(1) AS COLORNO, SPACE(1) AS LOTNO, CAST(DATE_ADD('" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "',INTERVAL -1 DAY) AS DATE) AS BILLDT, UPPER(CAST(MONTHNAME('" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "') AS CHAR)) MONTH_NAME, " & _
                                            "CAST(DATE_FORMAT('" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "','%Y%m') AS CHAR) MONTHHEADER, IFNULL(subitemgrp.GPNAME,SPACE(1)) AS SUB_GRP_NAME, " & _
                                            "CAST(IFNULL(CONCAT(subitemgrp.GPNAME,'_',LPAD(subitemgrp.TrnasID,10,'0')),SPACE(1)) AS CHAR) AS SUB_GRP_HEADER, ITEMMASTER.ITCODE, ifnull(sum(case when upper(menumaster.trans_type)='INWARD' or BTRANS.MENU_TYPE=-100 then BTRANS.WEIGHT else -BTRANS.WEIGHT end),0) as OP_WEIGHT,0 as INW_WEIGHT, " & _
                                            "0 as OUT_WEIGHT, companymaster.CoName as COM_NAME,TRIM(CONCAT(`companymaster`.CoShopNo,SPACE(1),`companymaster`.CoStreetRd,SPACE(1),companymaster.CoOthers,SPACE(1)," & _
                                            "(CASE WHEN LENGTH(TRIM(`companymaster`.CITYNAME))=0 THEN IFNULL(`citymaster`.CityName,'SURAT') ELSE `companymaster`.CITYNAME END),SPACE(1),UPPER(IFNULL(`statemaster`.StName,'GUJARAT')))) AS COM_ADD_JOINED,CONCAT(`companymaster`.CoPhone,SPACE(1),`companymaster`.CoMobile) AS COM_PHONE," & _
                                            "ITEMMASTER.ITEMDESC,BTRANS.TAKA,BTRANS.BATCHNO,BTRANS.TRNASID AS TRANS_ID,BTRANS.BRAND, 0 as QTY_COMMON " & _
                                            "FROM BTRANS " & _
                                            "left join itemmaster on (btrans.`itemcode`=itemmaster.`trnasid`) " & _
                                            "left join billmaster on (btrans.`billtransid`=billmaster.`trnasid`) " & _
                                            "left join accountmaster on (billmaster.`actrnasid`=accountmaster.`trnasid`) " & _
                                            "left join subitemgrp on (itemmaster.`subgrpid`=subitemgrp.`trnasid`) " & _
                                            "left join menumaster on (menumaster.menutype=btrans.menu_type) " & _
                                            "left join companymaster on (btrans.companyid=companymaster.trnasid) " & _
                                            "left join citymaster on (companymaster.CoCityCode=citymaster.trnasid) " & _
                                            "left join statemaster on (companymaster.CoState=statemaster.trnasid) " & _
                                            "where (itemmaster.stock='1') and " & _
                                            IIf(cmbBook.Text.Trim.Length > 0, " (billmaster.mnuAcTransID IN (" & cmbBook.EditValue & ")) AND ", "") & _
                                            IIf(cmbItmGrp.EditValue.Trim.Length > 0, " (subitemgrp.TRNASID IN (" & cmbItmGrp.EditValue & ")) AND ", "") & _
                                            IIf(cmbMenus.Text.Trim.Length > 0, " (BTRANS.MENU_TYPE IN (" & cmbMenus.EditValue & ")) AND ", "") & _
                                            IIf(CMB_DESG_TYPE.Text.Trim.Length > 0, " (BTRANS.desg_type in (" & _COMN_FUNC.GetComaSeperatedString(CMB_DESG_TYPE.EditValue) & ")) and ", "") & _
                                            IIf(cmbProduct.Text.Trim.Length > 0, " (BTRANS.ITEMCODE IN (" & cmbProduct.EditValue & ")) AND ", "") & _
                                            IIf(CHK_DESC2.Text.Trim.Length > 0, " (BTRANS.DESC2 IN (" & _COMN_FUNC.GetComaSeperatedString(CHK_DESC2.EditValue) & ")) AND ", "") & _
                                            "(BTRANS.`COMPANYID` IN (" & cmbComapny.EditValue & ")) AND (BTRANS.`BILLDT`<'" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "' AND YEAR(BTRANS.`BILLDT`)<>1979) " & _
                                            " " & GrpCond & _
                                            "UNION ALL  " & _
                                            "SELECT ACCOUNTMASTER.AcName AS PARTY,CAST(CONCAT(ACCOUNTMASTER.AcName,'_',ACCOUNTMASTER.TRNASID) AS CHAR) AS PARTY_HEADER," & _
                                            "CONCAT(ACCOUNTMASTER.AcFlatNo,' ',ACCOUNTMASTER.AcStreetRd,' ',ACCOUNTMASTER.CityName) AS PARTY_ADD_JOINED, " & _
                                            "ITEMMASTER.`TRNASID` AS ITEM_ID,ITEMMASTER.`GPNAME` AS ITEMGRP,IFNULL(ITEMMASTER.`ITEMNAME`,SPACE(1)) AS ITEM,0 as OP_PCS, " & _
                                            "0 as OP_QTY,IFNULL(SUM(PPCS),0) as PCS_INWARD,IFNULL(SUM(PQTY),0) as QTY_INWARD,IFNULL(SUM(SPCS),0) as PCS_OUTWARD, " & _
                                            "IFNULL(SUM(SQTY),0) as QTY_OUTWARD," & _
                                            "BTRANS.DESG,BTRANS.CARTON_NO AS CARTONNO,BTRANS.COLORCODE,BTRANS.COLORNO,BTRANS.LOTNO, " & _
                                            "BTRANS.BILLDT AS BILLDT, " & _
                                            "UPPER(CAST(MONTHNAME(BTRANS.BILLDT) AS CHAR)) MONTH_NAME, " & _
                                            "CAST(DATE_FORMAT(BTRANS.BILLDT,'%Y%m') AS CHAR) MONTHHEADER, " & _
                                            "IFNULL(subitemgrp.GPNAME,SPACE(1)) AS SUB_GRP_NAME, " & _
                                            "CAST(IFNULL(CONCAT(subitemgrp.GPNAME,'_',LPAD(subitemgrp.TrnasID,10,'0')),SPACE(1)) AS CHAR) AS SUB_GRP_HEADER, " & _
                                            "ITEMMASTER.ITCODE, " & _
                                            "0 as OP_WEIGHT,sum(case when upper(menumaster.trans_type)='INWARD' then BTRANS.WEIGHT else 0 end) as INW_WEIGHT, " & _
                                            "sum(case when upper(menumaster.trans_type)='INWARD' then 0 else BTRANS.WEIGHT end) as OUT_WEIGHT, " & _
                                            "companymaster.CoName as COM_NAME," & _
                                            "TRIM(CONCAT(`companymaster`.CoShopNo,SPACE(1),`companymaster`.CoStreetRd,SPACE(1),companymaster.CoOthers,SPACE(1)," & _
                                            "(CASE WHEN LENGTH(TRIM(`companymaster`.CITYNAME))=0 THEN IFNULL(`citymaster`.CityName,'SURAT') ELSE `companymaster`.CITYNAME END),SPACE(1),UPPER(IFNULL(`statemaster`.StName,'GUJARAT')))) AS COM_ADD_JOINED," & _
                                            "CONCAT(`companymaster`.CoPhone,SPACE(1),`companymaster`.CoMobile) AS COM_PHONE,ITEMMASTER.ITEMDESC,BTRANS.TAKA," & _
                                            "BTRANS.BATCHNO,BTRANS.TRNASID AS TRANS_ID,BTRANS.BRAND,IFNULL(SUM(QTY),0) as QTY_COMMON " & _
                                            "FROM BTRANS " & _
                                            "left JOIN ITEMMASTER ON (BTRANS.`ITEMCODE`=ITEMMASTER.`TRNASID`) " & _
                                            "LEFT JOIN BILLMASTER ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`) " & _
                                            "LEFT JOIN ACCOUNTMASTER ON (BILLMASTER.`AcTrnasID`=ACCOUNTMASTER.`TRNASID`) " & _
                                            "LEFT JOIN subitemgrp ON (ITEMMASTER.`SUBGRPID`=subitemgrp.`TRNASID`) " & _
                                            "left join menumaster on (menumaster.menutype=btrans.menu_type) " & _
                                            "left join companymaster on (btrans.companyid=companymaster.trnasid) " & _
                                            "left join citymaster on (companymaster.CoCityCode=citymaster.trnasid) " & _
                                            "left join statemaster on (companymaster.CoState=statemaster.trnasid) " & _
                                            "where (itemmaster.stock='1') and " & _
                                            IIf(cmbBook.Text.Trim.Length > 0, " (billmaster.mnuAcTransID IN (" & cmbBook.EditValue & ")) AND ", "") & _
                                            IIf(cmbItmGrp.EditValue.Trim.Length > 0, " (subitemgrp.TRNASID IN (" & cmbItmGrp.EditValue & ")) AND ", "") & _
                                            IIf(cmbMenus.Text.Trim.Length > 0, " (BTRANS.MENU_TYPE IN (" & cmbMenus.EditValue & ")) AND ", "") & _
                                            IIf(CMB_DESG_TYPE.Text.Trim.Length > 0, " (BTRANS.desg_type in (" & _COMN_FUNC.GetComaSeperatedString(CMB_DESG_TYPE.EditValue) & ")) and ", "") & _
                                            IIf(cmbProduct.Text.Trim.Length > 0, " (BTRANS.ITEMCODE IN (" & cmbProduct.EditValue & ")) AND ", "") & _
                                            IIf(CHK_DESC2.Text.Trim.Length > 0, " (BTRANS.DESC2 IN (" & _COMN_FUNC.GetComaSeperatedString(CHK_DESC2.EditValue) & ")) AND ", "") & _
                                            IIf(ChkBatchCmb.Text.Trim.Length > 0, " (btrans.batchno in (" & _COMN_FUNC.GetComaSeperatedString(ChkBatchCmb.EditValue) & ")) and ", "") & _
                                            IIf(ChkBrandCmb.Text.Trim.Length > 0, " (btrans.brand in (" & _COMN_FUNC.GetComaSeperatedString(ChkBrandCmb.EditValue) & ")) and ", "") & _
                                            "(BTRANS.`COMPANYID` IN (" & cmbComapny.EditValue & ")) AND (BTRANS.`MENU_TYPE`<>-100) AND (BTRANS.BILLDT BETWEEN '" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "' AND " & _
                                            "'" & Date.Parse(mskToDate.Text).ToString("yyyy/MM/dd") & "') " & _
                                            " " & GrpCond & _
                                            ") ITEM_TABLE " & _
                                            " " & GrpCond & " " & CondT & " " & OdrCond

            Else
                ' Three CTRANS parts are summed. The first is the opening before the from date,
                ' excluding menu type -100. The second, BOP, uses only menu type -100 rows before
                ' the from date and ignores the menu, design-type and DESC2 filters; it is added
                ' to OP_PCS/OP_QTY and to both balances. The third is the period part, which
                ' filters by BILLMASTER.BillDate and BILLMASTER.CoID instead of CTRANS's own date
                ' and company. ITEMMASTER is inner-joined with STOCK='1', so rows without a stock
                ' item drop out. All weights are literal 0, so a weight-based report shows zero
                ' figures.
                StkQuery = "SELECT '" & rPeriod & "' AS REP_PERIOD,'" & MySqlHelper.EscapeString(TXT_REP_TITLE.Text.Trim) & "' AS REP_TITLE," & _
                                            "IFNULL(ITEM_TABLE.PARTY,SPACE(1)) AS PARTY,IFNULL(ITEM_TABLE.PARTY_HEADER,SPACE(1)) AS PARTY_HEADER,IFNULL(ITEM_TABLE.PARTY_ADD_JOINED,SPACE(1)) AS PARTY_ADD_JOINED,ifnull(ITEM_TABLE.ITEM_ID,0) as ITEM_ID," & _
                                            "ifnull(ITEM_TABLE.ITEM,space(1)) AS ITEM_NAME, ifnull(ITEM_TABLE.ITEMGRP,SPACE(1)) AS ITEM_GRP,IFNULL(SUM(ITEM_TABLE.OP_PCS),0)+IFNULL(SUM(ITEM_TABLE.BOP_PCS),0) AS OP_PCS, IFNULL(SUM(ITEM_TABLE.OP_QTY),0)+IFNULL(SUM(ITEM_TABLE.BOP_QTY),0) AS OP_QTY," & _
                                            "IFNULL(SUM(ITEM_TABLE.PCS_INWARD),0) AS PCS_INWARD, IFNULL(SUM(ITEM_TABLE.QTY_INWARD),0) AS QTY_INWARD,IFNULL(SUM(ITEM_TABLE.PCS_OUTWARD),0) AS PCS_OUTWARD, IFNULL(SUM(ITEM_TABLE.QTY_OUTWARD),0) AS QTY_OUTWARD, " & _
                                            "(IFNULL(SUM(ITEM_TABLE.OP_PCS),0)+IFNULL(SUM(ITEM_TABLE.PCS_INWARD),0))-IFNULL(SUM(ITEM_TABLE.PCS_OUTWARD),0)+IFNULL(SUM(ITEM_TABLE.BOP_PCS),0) AS PCSBALANCE, " & _
                                            "(IFNULL(SUM(ITEM_TABLE.OP_QTY),0)+IFNULL(SUM(ITEM_TABLE.QTY_INWARD),0))-IFNULL(SUM(ITEM_TABLE.QTY_OUTWARD),0)+IFNULL(SUM(ITEM_TABLE.BOP_QTY),0) AS QTYBALANCE, " & _
                                            "IFNULL(SUM(ITEM_TABLE.OP_WEIGHT),0) AS OP_WEIGHT, IFNULL(SUM(ITEM_TABLE.INW_WEIGHT),0) AS INW_WEIGHT, IFNULL(SUM(ITEM_TABLE.OUT_WEIGHT),0) AS OUT_WEIGHT, (IFNULL(SUM(ITEM_TABLE.OP_WEIGHT),0)+IFNULL(SUM(ITEM_TABLE.INW_WEIGHT),0))-IFNULL(SUM(ITEM_TABLE.OUT_WEIGHT),0) AS BAL_WEIGHT, " & _
                                            "IFNULL(ITEM_TABLE.DESG,SPACE(1)) AS DESG,IFNULL(ITEM_TABLE.CARTONNO,SPACE(1)) AS CARTONNO, IFNULL(ITEM_TABLE.COLORCODE,SPACE(1)) AS COLORCODE,IFNULL(ITEM_TABLE.COLORNO,SPACE(1)) AS COLORNO, IFNULL(ITEM_TABLE.LOTNO,SPACE(1)) AS LOTNO,CAST(DATE_FORMAT(IFNULL(ITEM_TABLE.BILLDT,SPACE(1)),'%d/%m/%Y') AS CHAR)  AS BILLDT, IFNULL(ITEM_TABLE.MONTH_NAME,SPACE(1)) AS MONTH_NAME,ITEM_TABLE.MONTHHEADER, " & _
                                            "IFNULL(ITEM_TABLE.SUB_GRP_NAME,SPACE(1)) AS SUB_GRP_NAME,IFNULL(ITEM_TABLE.SUB_GRP_HEADER,SPACE(1)) AS SUB_GRP_HEADER, IFNULL(ITEM_TABLE.ITCODE,SPACE(1)) AS ITEM_CODE,ITEM_TABLE.COM_NAME,ITEM_TABLE.COM_ADD_JOINED,ITEM_TABLE.COM_PHONE,ITEM_TABLE.ITEMDESC AS ITEM_DESC,ITEM_TABLE.TAKA,ITEM_TABLE.BATCHNO,ITEM_TABLE.TRANS_ID,ITEM_TABLE.BRAND FROM (" & _
                                            "SELECT ACCOUNTMASTER.AcName AS PARTY,CAST(CONCAT(ACCOUNTMASTER.AcName,'_',ACCOUNTMASTER.TRNASID) AS CHAR) AS PARTY_HEADER,CONCAT(ACCOUNTMASTER.AcFlatNo,' ',ACCOUNTMASTER.AcStreetRd,' ',ACCOUNTMASTER.CityName) AS PARTY_ADD_JOINED,ITEMMASTER.`TRNASID` AS ITEM_ID,ITEMMASTER.`GPNAME` AS ITEMGRP,IFNULL(ITEMMASTER.`ITEMNAME`,SPACE(1)) AS ITEM, " & _
                                            " IFNULL(SUM(PPCS),0)-IFNULL(SUM(SPCS),0) as OP_PCS,IFNULL(SUM(PQTY),0)-IFNULL(SUM(SQTY),0) as OP_QTY, 0 AS BOP_PCS,0 AS BOP_QTY,0 as PCS_INWARD,0 as QTY_INWARD,0 as PCS_OUTWARD,0 as QTY_OUTWARD,SPACE(1) AS DESG,SPACE(1) AS CARTONNO,SPACE(1) AS COLORCODE," & _
                                            "SPACE(1) AS COLORNO, SPACE(1) AS LOTNO, CAST(DATE_ADD('" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "',INTERVAL -1 DAY) AS DATE) AS BILLDT, UPPER(CAST(MONTHNAME('" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "') AS CHAR)) MONTH_NAME, " & _
                                            "CAST(DATE_FORMAT('" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "','%Y%m') AS CHAR) MONTHHEADER, IFNULL(subitemgrp.GPNAME,SPACE(1)) AS SUB_GRP_NAME, " & _
                                            "CAST(IFNULL(CONCAT(subitemgrp.GPNAME,'_',LPAD(subitemgrp.TrnasID,10,'0')),SPACE(1)) AS CHAR) AS SUB_GRP_HEADER, ITEMMASTER.ITCODE, 0 as OP_WEIGHT,0 as INW_WEIGHT, " & _
                                            "0 as OUT_WEIGHT, companymaster.CoName as COM_NAME,TRIM(CONCAT(`companymaster`.CoShopNo,SPACE(1),`companymaster`.CoStreetRd,SPACE(1),companymaster.CoOthers,SPACE(1)," & _
                                            "(CASE WHEN LENGTH(TRIM(`companymaster`.CITYNAME))=0 THEN IFNULL(`citymaster`.CityName,'SURAT') ELSE `companymaster`.CITYNAME END),SPACE(1),UPPER(IFNULL(`statemaster`.StName,'GUJARAT')))) AS COM_ADD_JOINED,CONCAT(`companymaster`.CoPhone,SPACE(1),`companymaster`.CoMobile) AS COM_PHONE," & _
                                            "ITEMMASTER.ITEMDESC,CTRANS.TAKA,CTRANS.BATCHNO,CTRANS.TRNASID AS TRANS_ID,CTRANS.BRAND FROM CTRANS inner JOIN ITEMMASTER ON (CTRANS.`ITEMCODE`=ITEMMASTER.`TRNASID`) And (ITEMMASTER.STOCK='1') " & _
                                            "LEFT JOIN BILLMASTER ON (CTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`) " & _
                                            "LEFT JOIN ACCOUNTMASTER ON (BILLMASTER.`AcTrnasID`=ACCOUNTMASTER.`TRNASID`) " & _
                                            "LEFT JOIN subitemgrp ON (ITEMMASTER.`SUBGRPID`=subitemgrp.`TRNASID`) " & _
                                            "left join companymaster on (ctrans.companyid=companymaster.trnasid) " & _
                                            "left join citymaster on (companymaster.CoCityCode=citymaster.trnasid) " & _
                                            "left join statemaster on (companymaster.CoState=statemaster.trnasid) " & _
                                            "WHERE " & _
                                            IIf(cmbBook.Text.Trim.Length > 0, " (billmaster.mnuAcTransID IN (" & cmbBook.EditValue & ")) AND ", "") & _
                                            IIf(cmbItmGrp.EditValue.Trim.Length > 0, " (subitemgrp.TRNASID IN (" & cmbItmGrp.EditValue & ")) AND ", "") & _
                                            IIf(cmbMenus.Text.Trim.Length > 0, " (CTRANS.MENU_TYPE IN (" & cmbMenus.EditValue & ")) AND ", "") & _
                                            IIf(CMB_DESG_TYPE.Text.Trim.Length > 0, " (CTRANS.desg_type in (" & _COMN_FUNC.GetComaSeperatedString(CMB_DESG_TYPE.EditValue) & ")) and ", "") & _
                                            IIf(cmbProduct.Text.Trim.Length > 0, " (CTRANS.ITEMCODE IN (" & cmbProduct.EditValue & ")) AND ", "") & _
                                            IIf(CHK_DESC2.Text.Trim.Length > 0, " (CTRANS.DESC2 IN (" & _COMN_FUNC.GetComaSeperatedString(CHK_DESC2.EditValue) & ")) AND ", "") & _
                                            "(CTRANS.`COMPANYID` IN (" & cmbComapny.EditValue & ")) AND (CTRANS.`MENU_TYPE`<>-100) AND (CTRANS.`BILLDT`<'" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "' AND YEAR(CTRANS.`BILLDT`)<>1979) " & _
                                            " " & GrpCond & _
                                            "union all " & _
                                            "SELECT ACCOUNTMASTER.AcName AS PARTY,CAST(CONCAT(ACCOUNTMASTER.AcName,'_',ACCOUNTMASTER.TRNASID) AS CHAR) AS PARTY_HEADER," & _
                                            "CONCAT(ACCOUNTMASTER.AcFlatNo,' ',ACCOUNTMASTER.AcStreetRd,' ',ACCOUNTMASTER.CityName) AS PARTY_ADD_JOINED,ITEMMASTER.`TRNASID` AS ITEM_ID," & _
                                            "ITEMMASTER.`GPNAME` AS ITEMGRP,IFNULL(ITEMMASTER.`ITEMNAME`,SPACE(1)) AS ITEM,  " & _
                                            "0 AS OP_PCS, 0 AS OP_QTY," & _
                                            "IFNULL(SUM(PPCS),0)-IFNULL(SUM(SPCS),0) as BOP_PCS,IFNULL(SUM(PQTY),0)-IFNULL(SUM(SQTY),0) as BOP_QTY, " & _
                                            "0 as PCS_INWARD,0 as QTY_INWARD,0 as PCS_OUTWARD,0 as QTY_OUTWARD," & _
                                            "SPACE(1) AS DESG,SPACE(1) AS CARTONNO,SPACE(1) AS COLORCODE," & _
                                            "SPACE(1) AS COLORNO, SPACE(1) AS LOTNO, " & _
                                            "CAST(DATE_ADD('" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "',INTERVAL -1 DAY) AS DATE) AS BILLDT, " & _
                                            "UPPER(CAST(MONTHNAME('" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "') AS CHAR)) MONTH_NAME, " & _
                                            "CAST(DATE_FORMAT('" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "','%Y%m') AS CHAR) MONTHHEADER, " & _
                                            "IFNULL(subitemgrp.GPNAME,SPACE(1)) AS SUB_GRP_NAME, " & _
                                            "CAST(IFNULL(CONCAT(subitemgrp.GPNAME,'_',LPAD(subitemgrp.TrnasID,10,'0')),SPACE(1)) AS CHAR) AS SUB_GRP_HEADER, " & _
                                            "ITEMMASTER.ITCODE,0 as OP_WEIGHT,0 as INW_WEIGHT, 0 as OUT_WEIGHT, " & _
                                            "companymaster.CoName as COM_NAME," & _
                                            "TRIM(CONCAT(`companymaster`.CoShopNo,SPACE(1),`companymaster`.CoStreetRd,SPACE(1),companymaster.CoOthers,SPACE(1)," & _
                                            "(CASE WHEN LENGTH(TRIM(`companymaster`.CITYNAME))=0 THEN IFNULL(`citymaster`.CityName,'SURAT') ELSE `companymaster`.CITYNAME END),SPACE(1),UPPER(IFNULL(`statemaster`.StName,'GUJARAT')))) AS COM_ADD_JOINED," & _
                                            "CONCAT(`companymaster`.CoPhone,SPACE(1),`companymaster`.CoMobile) AS COM_PHONE,ITEMMASTER.ITEMDESC,CTRANS.TAKA," & _
                                            "CTRANS.BATCHNO,CTRANS.TRNASID AS TRANS_ID,CTRANS.BRAND " & _
                                            "FROM CTRANS " & _
                                            "inner JOIN ITEMMASTER ON (CTRANS.`ITEMCODE`=ITEMMASTER.`TRNASID`) And (ITEMMASTER.STOCK='1') " & _
                                            "LEFT JOIN BILLMASTER ON (CTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`) " & _
                                            "LEFT JOIN ACCOUNTMASTER ON (BILLMASTER.`AcTrnasID`=ACCOUNTMASTER.`TRNASID`) " & _
                                            "LEFT JOIN subitemgrp ON (ITEMMASTER.`SUBGRPID`=subitemgrp.`TRNASID`) " & _
                                            "left join companymaster on (CTRANS.companyid=companymaster.trnasid) " & _
                                            "left join citymaster on (companymaster.CoCityCode=citymaster.trnasid) " & _
                                            "left join statemaster on (companymaster.CoState=statemaster.trnasid) " & _
                                            "WHERE " & _
                                            IIf(cmbBook.Text.Trim.Length > 0, " (billmaster.mnuAcTransID IN (" & cmbBook.EditValue & ")) AND ", "") & _
                                            IIf(cmbItmGrp.EditValue.Trim.Length > 0, " (subitemgrp.TRNASID IN (" & cmbItmGrp.EditValue & ")) AND ", "") & _
                                            " (CTRANS.MENU_TYPE IN (-100)) AND " & _
                                            IIf(cmbProduct.Text.Trim.Length > 0, " (CTRANS.ITEMCODE IN (" & cmbProduct.EditValue & ")) AND ", "") & _
                                            "(CTRANS.`COMPANYID` IN (" & cmbComapny.EditValue & ")) AND (CTRANS.`BILLDT`<'" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "' AND YEAR(CTRANS.`BILLDT`)<>1979) " & _
                                            " " & GrpCond & _
                                            "UNION ALL  " & _
                                            "SELECT ACCOUNTMASTER.AcName AS PARTY,CAST(CONCAT(ACCOUNTMASTER.AcName,'_',ACCOUNTMASTER.TRNASID) AS CHAR) AS PARTY_HEADER," & _
                                            "CONCAT(ACCOUNTMASTER.AcFlatNo,' ',ACCOUNTMASTER.AcStreetRd,' ',ACCOUNTMASTER.CityName) AS PARTY_ADD_JOINED, " & _
                                            "ITEMMASTER.`TRNASID` AS ITEM_ID,ITEMMASTER.`GPNAME` AS ITEMGRP,IFNULL(ITEMMASTER.`ITEMNAME`,SPACE(1)) AS ITEM,0 as OP_PCS, " & _
                                            "0 as OP_QTY," & _
                                            "0 AS BOP_PCS,0 AS BOP_QTY," & _
                                            "IFNULL(SUM(PPCS),0) as PCS_INWARD,IFNULL(SUM(PQTY),0) as QTY_INWARD,IFNULL(SUM(SPCS),0) as PCS_OUTWARD, " & _
                                            "IFNULL(SUM(SQTY),0) as QTY_OUTWARD," & _
                                            "CTRANS.DESG,CTRANS.CARTON_NO AS CARTONNO,CTRANS.COLORCODE,CTRANS.COLORNO,CTRANS.LOTNO, " & _
                                            "CTRANS.BILLDT AS BILLDT, " & _
                                            "UPPER(CAST(MONTHNAME(CTRANS.BILLDT) AS CHAR)) MONTH_NAME, " & _
                                            "CAST(DATE_FORMAT(CTRANS.BILLDT,'%Y%m') AS CHAR) MONTHHEADER, " & _
                                            "IFNULL(subitemgrp.GPNAME,SPACE(1)) AS SUB_GRP_NAME, " & _
                                            "CAST(IFNULL(CONCAT(subitemgrp.GPNAME,'_',LPAD(subitemgrp.TrnasID,10,'0')),SPACE(1)) AS CHAR) AS SUB_GRP_HEADER, " & _
                                            "ITEMMASTER.ITCODE," & _
                                            "0 as OP_WEIGHT,0 as INW_WEIGHT, 0 as OUT_WEIGHT, " & _
                                            "companymaster.CoName as COM_NAME," & _
                                            "TRIM(CONCAT(`companymaster`.CoShopNo,SPACE(1),`companymaster`.CoStreetRd,SPACE(1),companymaster.CoOthers,SPACE(1)," & _
                                            "(CASE WHEN LENGTH(TRIM(`companymaster`.CITYNAME))=0 THEN IFNULL(`citymaster`.CityName,'SURAT') ELSE `companymaster`.CITYNAME END),SPACE(1),UPPER(IFNULL(`statemaster`.StName,'GUJARAT')))) AS COM_ADD_JOINED," & _
                                            "CONCAT(`companymaster`.CoPhone,SPACE(1),`companymaster`.CoMobile) AS COM_PHONE,ITEMMASTER.ITEMDESC,CTRANS.TAKA," & _
                                            "CTRANS.BATCHNO,CTRANS.TRNASID AS TRANS_ID,CTRANS.BRAND " & _
                                            "FROM CTRANS " & _
                                            "INNER JOIN ITEMMASTER ON (CTRANS.`ITEMCODE`=ITEMMASTER.`TRNASID`) And (ITEMMASTER.STOCK='1') " & _
                                            "LEFT JOIN BILLMASTER ON (CTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`) " & _
                                            "LEFT JOIN ACCOUNTMASTER ON (BILLMASTER.`AcTrnasID`=ACCOUNTMASTER.`TRNASID`) " & _
                                            "LEFT JOIN subitemgrp ON (ITEMMASTER.`SUBGRPID`=subitemgrp.`TRNASID`) " & _
                                            "left join companymaster on (ctrans.companyid=companymaster.trnasid) " & _
                                            "left join citymaster on (companymaster.CoCityCode=citymaster.trnasid) " & _
                                            "left join statemaster on (companymaster.CoState=statemaster.trnasid) " & _
                                            "WHERE " & _
                                            IIf(cmbBook.Text.Trim.Length > 0, " (billmaster.mnuAcTransID IN (" & cmbBook.EditValue & ")) AND ", "") & _
                                            IIf(cmbItmGrp.EditValue.Trim.Length > 0, " (subitemgrp.TRNASID IN (" & cmbItmGrp.EditValue & ")) AND ", "") & _
                                            IIf(cmbMenus.Text.Trim.Length > 0, " (CTRANS.MENU_TYPE IN (" & cmbMenus.EditValue & ")) AND ", "") & _
                                            IIf(CMB_DESG_TYPE.Text.Trim.Length > 0, " (CTRANS.desg_type in (" & _COMN_FUNC.GetComaSeperatedString(CMB_DESG_TYPE.EditValue) & ")) and ", "") & _
                                            IIf(cmbProduct.Text.Trim.Length > 0, " (CTRANS.ITEMCODE IN (" & cmbProduct.EditValue & ")) AND ", "") & _
                                            IIf(CHK_DESC2.Text.Trim.Length > 0, " (CTRANS.DESC2 IN (" & _COMN_FUNC.GetComaSeperatedString(CHK_DESC2.EditValue) & ")) AND ", "") & _
                                            IIf(ChkBatchCmb.Text.Trim.Length > 0, " (ctrans.batchno in (" & _COMN_FUNC.GetComaSeperatedString(ChkBatchCmb.EditValue) & ")) and ", "") & _
                                            IIf(ChkBrandCmb.Text.Trim.Length > 0, " (ctrans.brand in (" & _COMN_FUNC.GetComaSeperatedString(ChkBrandCmb.EditValue) & ")) and ", "") & _
                                            "(BILLMASTER.CoID in (" & cmbComapny.EditValue & ")) and (ctrans.`menu_type`<>-100) and (BILLMASTER.BillDate between '" & Date.Parse(mskFromDt.Text).ToString("yyyy/MM/dd") & "' and " & _
                                            "'" & Date.Parse(mskToDate.Text).ToString("yyyy/MM/dd") & "') " & _
                                            " " & GrpCond & _
                                            ") ITEM_TABLE " & _
                                            " " & GrpCond & " " & CondT & " " & OdrCond
            End If
            ' Runs the composed statement on _CONN and keeps the first table of the returned set.
            ' A SQL error here goes to the Catch before any row is added.
            rTbl = _Services.ExecuteQuery(StkQuery, _CONN).Tables(0)
            ' One Tbl1 row is produced per grouped result row, keeping the query's ORDER BY
            ' sequence.
            For Each rTRow As DataRow In rTbl.Rows
                rRow = Tbl1.NewRow
                ' Walks the result's columns, not Tbl1's, so the copy adapts to which query branch
                ' ran. Each trio of source names maps to one generic column, so that column is
                ' assigned up to three times with the same chosen value.
                For Each rCOl As DataColumn In rTbl.Columns
                    Select Case rCOl.ColumnName.ToUpper
                        ' rbStkOn index 0 takes pieces, 2 takes weight, and any other index takes
                        ' quantity. For example, with index 1 and OP_QTY 7.5, OPENING becomes 7.5
                        ' whichever of the three names triggered the case.
                        Case "OP_PCS", "OP_QTY", "OP_WEIGHT"
                            If Me.rbStkOn.SelectedIndex = 0 Then
                                rRow("OPENING") = rTRow("OP_PCS")
                            ElseIf Me.rbStkOn.SelectedIndex = 2 Then
                                rRow("OPENING") = rTRow("OP_WEIGHT")
                            Else
                                rRow("OPENING") = rTRow("OP_QTY")
                            End If
                        Case "PCS_INWARD", "QTY_INWARD", "INW_WEIGHT"
                            If Me.rbStkOn.SelectedIndex = 0 Then
                                rRow("INWARD") = rTRow("PCS_INWARD")
                            ElseIf Me.rbStkOn.SelectedIndex = 2 Then
                                rRow("INWARD") = rTRow("INW_WEIGHT")
                            Else
                                rRow("INWARD") = rTRow("QTY_INWARD")
                            End If
                        Case "PCS_OUTWARD", "QTY_OUTWARD", "OUT_WEIGHT"
                            'SPCS = PCS OUTWARD
                            If Me.rbStkOn.SelectedIndex = 0 Then
                                rRow("OUTWARD") = rTRow("PCS_OUTWARD")
                            ElseIf Me.rbStkOn.SelectedIndex = 2 Then
                                rRow("OUTWARD") = rTRow("OUT_WEIGHT")
                            Else
                                rRow("OUTWARD") = rTRow("QTY_OUTWARD")
                            End If
                        ' The balance follows the same choice. In the challan branch, the balance
                        ' includes the BOP opening, while BAL_WEIGHT is always 0.
                        Case "PCSBALANCE", "QTYBALANCE", "BAL_WEIGHT"
                            If Me.rbStkOn.SelectedIndex = 0 Then
                                rRow("BALANCE") = rTRow("PCSBALANCE")
                            ElseIf Me.rbStkOn.SelectedIndex = 2 Then
                                rRow("BALANCE") = rTRow("BAL_WEIGHT")
                            Else
                                rRow("BALANCE") = rTRow("QTYBALANCE")
                            End If
                        ' Handled by name so QTY_COMMON is copied only when the result carries it,
                        ' which is the BTRANS query.
                        Case "QTY_COMMON"
                            rRow("QTY_COMMON") = rTRow("QTY_COMMON")
                        Case Else
                            ' All remaining result columns are copied by identical name. Values
                            ' must convert to the Tbl1 column's type, e.g. TAKA to Int32, or the
                            ' assignment throws and the Catch ends the loop.
                            rRow(rCOl.ColumnName) = rTRow(rCOl.ColumnName)
                    End Select
                Next
                ' Each helper is looked up by ITEM_ID once per result row. In detail mode, an item
                ' with many transactions is therefore looked up once for each of them.
                rate = GetRate(rTRow("ITEM_ID"))
                rRow("RATE") = rate
                ' Fills the only column declared without a default. Its value must be convertible
                ' to DateTime, or DBNull.
                rRow("INW_DATE") = GetInwardDate(rTRow("ITEM_ID"))
                rRow("ITEMMST_PUR_RATE") = GetMasterPurchaseRate(rTRow("ITEM_ID"))
                ' The GetExpiryDate result for the item is stored in PARTY_CHNO, replacing
                ' whatever the query returned for that column.
                rRow("PARTY_CHNO") = GetExpiryDate(rTRow("ITEM_ID"))
                'CASE OF VALUATION
                If Mid(GetValuationType(rTRow("ITEM_ID")), 1, 1).ToUpper = "P" Then
                    ' Balance times rate, rounded to 2 decimals with Math.Round's default to-even
                    ' rule at exact midpoints. For example, PCSBALANCE 12 and rate 45.333 give
                    ' 543.996, stored as 544.
                    rRow("VALUES") = Math.Round(Val(rTRow("PCSBALANCE") * rate), 2)
                Else
                    rRow("VALUES") = Math.Round(Val(rTRow("QTYBALANCE") * rate), 2)
                End If
                ' The row is added only after every column and lookup has been filled. A failure
                ' in any of them leaves that row out.
                Tbl1.Rows.Add(rRow)
            Next
        Catch EX As Exception
            ' Clearing the reference makes the Finally block skip Dispose on the error path.
            rTbl = Nothing
            Call DevExpress.XtraEditors.XtraMessageBox.Show("[WriteStockTable]" & vbNewLine & EX.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Disposes the raw result once its values have been copied into Tbl1's own rows.
            If IsNothing(rTbl) = False Then rTbl.Dispose()
            rRow = Nothing
        End Try
        ' The caller receives Tbl1 on every path: the full row set, no rows in column-only mode,
        ' or the rows completed before an error.
        Return Tbl1
    End Function
End Class
