' Builds and runs one MySQL query that returns register rows for printing, joining transaction
' lines to company, account, bill, slip, broker, transporter, group, user and menu tables and
' summing amounts per transaction. GetRegisterData assembles the statement from five pieces: a
' fixed SELECT with its joins, a WHERE clause seeded from the two date boxes, a GROUP BY, an
' optional HAVING and an ORDER BY. Each piece is reshaped by the form's filter, summary, condition
' and sort controls before they are joined. Passing True yields an empty table that still carries
' the full column layout. Period, title and the two condition texts are bound as parameters, and
' any failure inside the Try shows a message and returns Nothing.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printer
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Partial Public Class xtraRegister
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the filled table, an empty table when ColPopulate is True or nothing matches, or
    ''' Nothing when the query fails, so callers must test for Nothing before binding it to a
    ''' report.
    ''' </summary>
    Function GetRegisterData(ColPopulate As Boolean) As DataTable

        Dim DT As New DataTable
        Dim QRY As String = ""
        ' This initializer runs before the Try, so a date box that Date.Parse rejects raises to
        ' the caller instead of showing the message box. Because companymaster is left joined, the
        ' visible=1 test also drops any transaction whose company row is missing.
        Dim WHRQRY As String = " WHERE (GARRETRA.`AcDate` BETWEEN '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mskTodt.Text).ToString("yyyy/MM/dd") & "') and (companymaster.visible=1) "
        ' Default grouping turns all garretra rows that share a TrnasID into one output row, so
        ' the sum() columns total each transaction while non-aggregated columns come from one of
        ' its rows.
        Dim GRPQRY As String = " GROUP BY GARRETRA.`TrnasID` "
        Dim HAVINGQRY As String = ""
        ' The trailing semicolon ends the statement, which is why ORDQRY must stay the last piece
        ' appended.
        Dim ORDQRY As String = " ORDER BY GARRETRA.`AcDate`,GARRETRA.`VoucherNo`;"

        ' The raw text of both date boxes joined with " to " is bound to @REP_PERIOD, so every
        ' returned row repeats the same period label.
        Dim CIP As String = mskfrmDt.Text & " to " & mskTodt.Text
        Try

            ' Left joins keep a transaction even when a master row is missing, and IFNULL supplies
            ' fallbacks such as 'BOOK NOT FOUND'. The *_HEADER columns append an underscore and a
            ' zero-padded ID to a name, so company ID 42 becomes "_00042" and two accounts sharing
            ' a name still sort and group apart. For Dr 500 and Cr 200, AMOUNT is 300, DR_CR is
            ' 300 and CR_DR is -300. BROK_PERC takes the master broker's percentage only when the
            ' slip broker's trimmed name is empty. A NULL name falls to the slip broker's value,
            ' and if that is NULL the result becomes 0.
            QRY = "SELECT @REP_PERIOD AS REP_PERIOD," &
                       "@REP_TITLE AS REP_TITLE," &
                       "CAST(CONCAT(companymaster.`CoName`,'_',LPAD(companymaster.`TrnasID`,5,'0')) AS CHAR) AS COMPANY_HEADER, " &
                       "companymaster.CoName AS COM_NAME," &
                       "companymaster.CoShtName AS COM_SHRT, MENUMASTER.`MenuDesc` AS BOOK_NAME, " &
                       "CAST(CONCAT(MENUMASTER.`MenuDesc`,'_',LPAD(MENUMASTER.`MenuType`,15,'0')) AS CHAR) AS BOOK_HEADER, " &
                       "garretra.AcDate AS TRN_DATE, " &
                       " UPPER(CAST(MONTHNAME(garretra.AcDate) AS CHAR)) AS MONTHS, CAST(DATE_FORMAT(garretra.AcDate,'%Y%m') AS CHAR) AS MONTH_HEADER, " &
                       " garretra.VoucherNo AS VHNO, " &
                       "GARRETRA.`Bill` AS BNO,  CAST(IFNULL(CONCAT(BOOK.AcName,'_', LPAD(BOOK.`TrnasID`,10,'0')),SPACE(1)) AS CHAR) AS REF_AC_HEADER, " &
                       "IFNULL(BOOK.AcName,'BOOK NOT FOUND') AS REF_PARTY, " &
                       " CAST(IFNULL(CONCAT(PARTY.AcName,'_', LPAD(PARTY.`TrnasID`,10,'0')),SPACE(1)) AS CHAR) AS PARTY_HEADER, " &
                       "IFNULL(BOOK.AcPAN,SPACE(1)) as REF_PARTY_PAN,IFNULL(BOOK.AcTAN,SPACE(1)) as REF_PARTY_TAN," &
                       "CASE WHEN garretra.RefAcTrnasID=-1 THEN 'OPENING BALANCE' " &
                       "ELSE IFNULL(PARTY.AcName,'PARTY NOT FOUND') END AS PARTY, " &
                       " TRIM(IFNULL(CONCAT(PARTY.`AcFlatNo`,PARTY.`AcStreetRd`,PARTY.`AcOthers`,PARTY.`CityName`),SPACE(1))) AS PARTY_ADD,  " &
                       "TRIM(IFNULL(PARTY.`cityname`,SPACE(1))) as PARTY_CITY,PARTY.AcPAN as PARTY_PAN,PARTY.AcTAN as PARTY_TAN,PARTY.Aadhaar as PARTY_AADHAAR,TRIM(IFNULL(BOOK.`cityname`,SPACE(1))) as REF_CITY, TRIM(IFNULL(CONCAT(PARTY.`AcPhone`,PARTY.`mobile`),SPACE(1))) AS PARTY_PHONE, " &
                       "sum(garretra.DrAmount) AS DRAMT,  sum(garretra.CrAmount) AS CRAMT, abs(sum(garretra.DrAmount)-sum(garretra.CrAmount)) AS AMOUNT,sum(garretra.DrAmount)-sum(garretra.CrAmount) AS DR_CR,sum(garretra.CrAmount)-sum(garretra.DrAmount) AS CR_DR,concat(mstbrok.acname,'_',lpad(mstbrok.TrnasID,10,'0')) as BROKER_HEADER,mstbrok.AcName as BROKER," &
                       IIf(CHK_MST_BRKR.Checked, "concat(mstbrok.AcFlatNo,' ',mstbrok.AcStreetRd,' ',mstbrok.AcOthers,' ',mstbrok.CityName)", "concat(broker.AcFlatNo,' ',broker.AcStreetRd,' ',broker.AcOthers,' ',broker.CityName)") &
                       " as BROKER_ADD," &
                       IIf(CHK_MST_BRKR.Checked, "concat(mstbrok.acphone,' ',mstbrok.mobile)", "concat(broker.acphone,' ',broker.mobile)") &
                       " as BROKER_PHONE," &
                       "ifnull(case when length(trim(broker.AcName))=0 then mstbrok.Percentage else broker.Percentage end,0) as BROK_PERC," &
                       "garretra.ChequeNo AS CHQNO, " &
                       "CAST((CASE WHEN garretra.ChequeDate='1979/05/26' THEN SPACE(1) ELSE DATE_FORMAT(garretra.ChequeDate,'%d/%m/%Y') END) AS CHAR) AS CHQDT, " &
                       "sum(garretra.TotalPcs) AS PCS,  sum(garretra.TotalQty) AS QTY,  garretra.Remarks AS REMARK,  IFNULL(BILLMASTER.`LRNumber`,SPACE(1)) AS LRNO, " &
                       "CAST(IFNULL(CASE WHEN BILLMASTER.`LRDate`='1979/05/26' THEN SPACE(1) ELSE DATE_FORMAT(BILLMASTER.`LRDate`,'%m/%d/%Y') END,SPACE(1)) AS CHAR) AS LRDT, " &
                       "IFNULL(`billmaster`.`Destination`,SPACE(1)) AS DESTINATION, " &
                       "IFNULL(billmaster.`Weight`,SPACE(1)) AS WEIGHT, " &
                       "IFNULL(billmaster.`Freight`,SPACE(1)) AS FREIGHT, " &
                       "IFNULL(billmaster.`CaseNo`,SPACE(1)) AS CASE_NO,  " &
                       "IFNULL(billmaster.`NoOfCases`,SPACE(1)) AS NO_CASES,  " &
                       "IFNULL(transportermaster.`TrnsName`,SPACE(1)) AS TRANSPORT, " &
                       "CAST(ifnull(concat(transportermaster.TrnsName,'_',lpad(transportermaster.`TrnasID`,10,'0')),space(1)) AS CHAR) as TRANSPORT_HEADER, " &
                       "IFNULL(hastemaster.`HasteDesc`,SPACE(1)) AS HASTE,  " &
                       "CAST(ifnull(concat(hastemaster.HasteDesc,'_',lpad(hastemaster.`TrnasID`,10,'0')),space(1)) AS CHAR) as HASTE_HEADER, " &
                       "UPPER(IFNULL(defaultsas.usermster.uname,SPACE(1))) AS USER_NAME,  " &
                       "CAST(ifnull(concat(defaultsas.usermster.uname,'_',lpad(defaultsas.usermster.uid,10,'0')),space(1)) AS CHAR) as USER_HEADER, " &
                       "sum(IFNULL(recdtrn_trans_AL.`ALAmount`,0)) AS BROK_DED_ON_AMT,  IFNULL(recdtrn_trans_AL.`SDorRateAmt`,0) AS BROK_DED_RATE, " &
                       "sum(ABS(IFNULL(recdtrn_trans_AL.`ALOutPut`,0))) AS BROK_DED," &
                       "BILLMASTER.TAX_TYPE, BILLMASTER.INV_TYPE, " &
                       "IFNULL(acgroupmaster.AcGpName,'GROUP NOT FOUND') AS AC_GROUP," &
                       "CAST(CONCAT(IFNULL(acgroupmaster.AcGpType,'0'),'_',IFNULL(acgroupmaster.schedule,'00'),'_',IFNULL(acgroupmaster.AcGpName,'GROUP NOT FOUND')) AS CHAR) AS AC_GROUP_HEADER," &
                       "GARRETRA.ALRate as AL_RATE,GARRETRA.ALCode as AL_CODE,GARRETRA.ALOnAmount AS AL_ONAMT," &
                       "PARTY.AcDHARA AS PARTY_DHARA,PARTY.Percentage AS PARTY_PERC,GARRETRA.MenuType AS MENU_TYPE, " &
                       "(case when garretra.MenuType between 301 and 599 then garretra.DrAmount-garretra.CrAmount else 0 end) as PAYMENT," &
                       "IFNULL(billmaster.RecPayAmount,0) AS RECD_AMT,party.AcPerson as PERSON," &
                       "party.acexiseno as party_gstin,book.acexiseno as ref_gstin,ifnull(billmaster.others,0) as TDS_AMT," &
                       "ifnull(billmaster.ex_al_total,0) as TDS_PERC, " &
                       "ifnull(billmaster.NetAmount,0) as NET_AMT," &
                       "ifnull(billmaster.taxble_amt,0) as TAXBLE_AMT," &
                       "(ifnull(billmaster.igst_amt,0)+ifnull(billmaster.cgst_amt,0)+ifnull(billmaster.sgst_amt,0)) as GST_AMT," &
                       "ifnull(billmaster.rcm,0) as RCM," &
                       "party.gst_compo as COMPOSITION," &
                       "PARTY.msme_no as PARTY_MSME_NO,PARTY.msme_dt AS PARTY_MSME_DT,PARTY.msme_type AS PARTY_MSME_TYPE " &
                       "from garretra " &
                       "left join recdtrn on (garretra.billid=recdtrn.trnasid And recdtrn.mnuType=garretra.menutype) " &
                       "left join recdtrn_trans on (recdtrn.trnasid = recdtrn_trans.slipid) And (recdtrn_trans.typeid = 0) And (recdtrn_trans.`srno`=1) " &
                       "left join billmaster on (billmaster.trnasid=garretra.billid And garretra.menutype=billmaster.menutype) " &
                       "left join recdtrn_trans recdtrn_trans_al on (recdtrn_trans_al.`slipid`=recdtrn_trans.`slipid`) And (recdtrn_trans_al.typeid > 0) And (recdtrn_trans_al.`typeitem` Like 'brokera%') " &
                       "left join transportermaster on (billmaster.tranportrcode=transportermaster.trnasid) " &
                       "left join hastemaster on (billmaster.hastecode=hastemaster.trnasid) " &
                       "left join accountmaster book on (garretra.actrnasid = book.trnasid) " &
                       "left join accountmaster party on (garretra.refactrnasid = party.trnasid) " &
                       "left join accountmaster broker on (recdtrn_trans.bcd=broker.trnasid) " &
                       "left join accountmaster mstbrok on (party.acbrokercode=mstbrok.trnasid)  " &
                       "left join companymaster on (garretra.companyid = companymaster.trnasid) " &
                       "left join acgroupmaster on (party.actypegrpid = acgroupmaster.trnasid) " &
                       "left join defaultsas.usermster on (defaultsas.usermster.uid=garretra.`userid`)  " &
                       "left join menumaster on (menumaster.`menutype`=garretra.`menutype`) "


            ' The condition 1=-1 is never true and replaces the whole WHERE, dates included, so
            ' Fill returns zero rows but still builds every column of the SELECT.
            If ColPopulate = True Then
                WHRQRY = " WHERE (1=-1) "
            Else

                '-------- COMPANY
                If cmbCompany.EditValue.ToString.Trim.Length > 0 Then WHRQRY &= " AND (GARRETRA.CompanyID IN (" & cmbCompany.EditValue & ")) "

                ' When an account group is chosen, only the group filter is added here. The menu,
                ' book, party, broker and record-status filters below are skipped, while company,
                ' date and party-type filters still apply.
                If CMB_ACGROUP.EditValue.ToString.Trim.Length > 0 Then
                    If CMB_ACGROUP.EditValue.ToString.Trim.Length > 0 Then
                        ' The editor value is pasted straight into IN (...), so it must be a
                        ' comma-separated list of numeric IDs.
                        WHRQRY &= " AND (party.AcTypeGrpID IN (" & CMB_ACGROUP.EditValue & ")) "
                    End If
                Else
                    '-------- MENUS
                    If CMB_MENUS.EditValue.ToString.Trim.Length > 0 Then WHRQRY &= " AND (GARRETRA.MenuType IN (" & CMB_MENUS.EditValue & ")) "

                    '-------- BOOKS 
                    If CMB_BOOK.EditValue.ToString.Trim.Length > 0 Then WHRQRY &= " AND (GARRETRA.AcTrnasID IN (" & CMB_BOOK.EditValue & ")) "

                    '-------- PARTIES 
                    If CMB_PARTY.EditValue.ToString.Trim.Length > 0 Then WHRQRY &= " AND (GARRETRA.RefAcTrnasID IN (" & CMB_PARTY.EditValue & ")) "

                    '------- BROKER
                    If CHK_MST_BRKR.Checked Then
                        ' With the master-broker box checked, the filter matches the party's own
                        ' broker (mstbrok). Emptiness is tested on the displayed Text, but the IDs
                        ' come from EditValue.
                        If cmbBrokers.Text.Trim.Length > 0 Then WHRQRY &= " and (mstbrok.trnasid in (" & cmbBrokers.EditValue & ")) "
                    Else
                        ' Otherwise the filter matches the broker recorded on the receipt slip
                        ' line that the recdtrn_trans join selects (typeid 0, srno 1).
                        If cmbBrokers.Text.Trim.Length > 0 Then WHRQRY &= " and (recdtrn_trans.bcd in (" & cmbBrokers.EditValue & ")) "
                    End If

                    '------ Cancelled / Active Voucher
                    Select Case cmbRecord.SelectedIndex
                        ' Index 0 keeps RecType 1 and index 1 keeps RecType 2. Any other index
                        ' adds no filter, so both kinds are returned.
                        Case 0
                            WHRQRY &= " AND (GARRETRA.RecType=1) "
                        Case 1
                            WHRQRY &= " AND (GARRETRA.RecType=2) "
                    End Select
                End If

                ' The party-type filter applies whether or not a group was chosen. Any other index
                ' adds no condition.
                Select Case CMB_PARTYTYPE.SelectedIndex
                    Case 1
                        ' A row passes if either party's or book's trimmed GSTIN field is exactly
                        ' 15 characters. With party 15 and book NULL, the OR is still true.
                        WHRQRY &= " and (length(trim(party.acexiseno))=15 or length(trim(book.acexiseno))=15) "
                    Case 2
                        ' Both fields must be non-15 here. A NULL field makes its comparison NULL,
                        ' so with party NULL and book 10 the row is dropped.
                        WHRQRY &= " and (length(trim(party.acexiseno))<>15 and length(trim(book.acexiseno))<>15) "
                End Select

                '-------- SUMMARY OPTIONS
                If cmbSumOn.Text.ToUpper.Trim <> "NONE" Then
                    ' The chosen text is inserted verbatim as the grouping expression and replaces
                    ' the per-transaction grouping. For example, grouping on PARTY_HEADER makes
                    ' DRAMT the total over every transaction of each party.
                    GRPQRY = " group by " & cmbSumOn.Text & " "
                End If

                '------- SET CONDITION FOR FIRST CONDITION-------
                If CMB_COND_FLDS1.Text.ToUpper.Trim <> "NONE" Then
                    ' Conditions go into HAVING rather than WHERE, so they can test select aliases
                    ' and aggregated totals such as DRAMT after grouping.
                    Select Case CMB_COND_TYPE1.Text.ToUpper
                        Case "CONTAINS"
                            ' The parameter is wrapped in %, so the text "ABC" matches "XABCY".
                            HAVINGQRY = " having (" & CMB_COND_FLDS1.Text & " like CONCAT('%',@COND_TEXT1,'%')) "
                        Case "COMPARE"
                            ' LIKE without added wildcards acts as an equality test unless the
                            ' user types % or _ into the text.
                            HAVINGQRY = " having (" & CMB_COND_FLDS1.Text & " like @COND_TEXT1) "
                        Case "DATE COMPARE"
                            ' The date is parsed and embedded as a literal rather than bound. Text
                            ' that fails to parse throws inside the Try and ends in the message
                            ' box.
                            HAVINGQRY = " having (" & CMB_COND_FLDS1.Text & "='" & Date.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            HAVINGQRY = " having (" & CMB_COND_FLDS1.Text & " like CONCAT(@COND_TEXT1,'%')) "
                        Case "END WITH"
                            HAVINGQRY = " having (" & CMB_COND_FLDS1.Text & " like CONCAT('%',@COND_TEXT1)) "
                        Case "NOT CONTAINS"
                            HAVINGQRY &= " having (" & CMB_COND_FLDS1.Text & " not like CONCAT('%',@COND_TEXT1,'%')) "
                        Case "NOT EQUALS"
                            HAVINGQRY &= " having (" & CMB_COND_FLDS1.Text & " not like @COND_TEXT1) "
                        Case Else
                            ' For any other type, the combo text is used as the operator and the
                            ' value is passed through Val. Field DRAMT, type ">" and text "1000"
                            ' give having (DRAMT>1000). Non-numeric text gives 0.
                            HAVINGQRY = " having (" & CMB_COND_FLDS1.Text & CMB_COND_TYPE1.Text & Val(TXT_COND_TEXT1.Text) & ") "
                    End Select
                End If

                '------- SET CONDITION FOR SECOND CONDITION-------
                If CMB_COND_FLDS2.Text.ToUpper.Trim <> "NONE" Then
                    ' The second condition opens the HAVING clause if the first produced none.
                    ' Otherwise it is AND-joined, so a row must satisfy both.
                    Select Case CMB_COND_TYPE2.Text.ToUpper
                        Case "CONTAINS"
                            ' The same test in each branch below decides between starting the
                            ' clause and appending to it.
                            If HAVINGQRY.Trim.Length = 0 Then
                                HAVINGQRY = " having (" & CMB_COND_FLDS2.Text & " like CONCAT('%',@COND_TEXT2,'%')) "
                            Else
                                HAVINGQRY &= " AND (" & CMB_COND_FLDS2.Text & " like CONCAT('%',@COND_TEXT2,'%')) "
                            End If
                        Case "COMPARE"
                            If HAVINGQRY.Trim.Length = 0 Then
                                HAVINGQRY = " having (" & CMB_COND_FLDS2.Text & " like @COND_TEXT2) "
                            Else
                                HAVINGQRY &= " AND (" & CMB_COND_FLDS2.Text & " like @COND_TEXT2) "
                            End If
                        Case "DATE COMPARE"
                            If HAVINGQRY.Trim.Length = 0 Then
                                ' This mirrors the first condition's date handling, with the
                                ' parsed second text embedded as a literal.
                                HAVINGQRY = " having (" & CMB_COND_FLDS2.Text & "='" & Date.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                            Else
                                HAVINGQRY &= " AND (" & CMB_COND_FLDS2.Text & "='" & Date.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                            End If
                        Case "START WITH"
                            If HAVINGQRY.Trim.Length = 0 Then
                                HAVINGQRY = " having (" & CMB_COND_FLDS2.Text & " like CONCAT(@COND_TEXT2,'%')) "
                            Else
                                HAVINGQRY &= " AND (" & CMB_COND_FLDS2.Text & " like CONCAT(@COND_TEXT2,'%')) "
                            End If
                        Case "END WITH"
                            If HAVINGQRY.Trim.Length = 0 Then
                                HAVINGQRY = " having (" & CMB_COND_FLDS2.Text & " like CONCAT('%',@COND_TEXT2)) "
                            Else
                                HAVINGQRY &= " AND (" & CMB_COND_FLDS2.Text & " like CONCAT('%',@COND_TEXT2)) "
                            End If
                        Case "NOT CONTAINS"
                            If HAVINGQRY.Trim.Length = 0 Then
                                HAVINGQRY = " having (" & CMB_COND_FLDS2.Text & " not like CONCAT('%',@COND_TEXT2,'%')) "
                            Else
                                HAVINGQRY &= " AND (" & CMB_COND_FLDS2.Text & " not like CONCAT('%',@COND_TEXT2,'%')) "
                            End If
                        Case "NOT EQUALS"
                            If HAVINGQRY.Trim.Length = 0 Then
                                HAVINGQRY = " having (" & CMB_COND_FLDS2.Text & " not like @COND_TEXT2) "
                            Else
                                HAVINGQRY &= " AND (" & CMB_COND_FLDS2.Text & " not like @COND_TEXT2) "
                            End If
                        Case Else

                            If HAVINGQRY.Trim.Length = 0 Then
                                ' Here too the operator comes from the combo text and the number
                                ' from Val, for example having (QTY<50) when no first condition
                                ' exists.
                                HAVINGQRY = " having (" & CMB_COND_FLDS2.Text & CMB_COND_TYPE2.Text & Val(TXT_COND_TEXT2.Text) & ") "
                            Else
                                HAVINGQRY &= " AND (" & CMB_COND_FLDS2.Text & CMB_COND_TYPE2.Text & Val(TXT_COND_TEXT2.Text) & ") "
                            End If
                    End Select
                End If

                '------ SET SORT OPTIONS
                If cmbSortCols.Text.ToUpper.Trim <> "NONE" Then
                    ' Ascending sort appends the summary column as a secondary key. The descending
                    ' branch uses only the sort column.
                    If cmbSortType.SelectedIndex = 0 Then
                        If cmbSumOn.Text.ToUpper.Trim <> "NONE" Then
                            ORDQRY = " order by " & cmbSortCols.Text & "," & cmbSumOn.Text & ";"
                        Else
                            ORDQRY = " order by " & cmbSortCols.Text & ";"
                        End If
                    Else
                        ORDQRY = " order by " & cmbSortCols.Text & " DESC;"
                    End If
                Else
                    ' With no sort column but a summary column, rows come back ordered by the
                    ' summary value, so groups appear in that order.
                    If cmbSumOn.Text.ToUpper.Trim <> "NONE" Then ORDQRY = " order by " & cmbSumOn.Text & ";"
                End If
            End If

            ' The pieces must join in this order because MySQL requires WHERE, GROUP BY, HAVING
            ' and ORDER BY in that sequence.
            QRY &= WHRQRY & GRPQRY & HAVINGQRY & ORDQRY

            ' The adapter runs on the shared _CONN. A DbDataAdapter opens a closed connection for
            ' Fill and closes it again afterwards.
            Using CMD As New MySqlDataAdapter(QRY, _CONN)
                CMD.SelectCommand.Parameters.AddWithValue("@REP_PERIOD", CIP)
                CMD.SelectCommand.Parameters.AddWithValue("@REP_TITLE", TXT_REP_TITLE.Text)
                ' Both condition texts are always bound, so whichever HAVING variant was built can
                ' reference @COND_TEXT1 or @COND_TEXT2.
                CMD.SelectCommand.Parameters.AddWithValue("@COND_TEXT1", TXT_COND_TEXT1.Text)
                CMD.SelectCommand.Parameters.AddWithValue("@COND_TEXT2", TXT_COND_TEXT2.Text)
                ' The command timeout reuses the connection's timeout value in seconds.
                CMD.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                CMD.Fill(DT)
            End Using

        Catch ex As Exception
            ' Setting DT to Nothing is how failure is reported, which keeps it distinct from a
            ' valid empty result.
            DT = Nothing
            XtraMessageBox.Show("[GetRegisterData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return DT
    End Function
End Class
