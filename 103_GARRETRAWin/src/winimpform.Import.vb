' Copies the pending vouchers of one previous-year menu type into the current year's tables.
' Import picks a SELECT by the block's base menu type and runs it on CONN_PREYR. For each row it
' asks CheckRemovable, builds an INSERT column by column in the shared colName and colValue
' fields, and runs it on CONN. It then adds TDS rows, btrans lines or recdtrn_trans lines for that
' voucher and commits in batches counted by the COMMIT_SIZE field. Removing earlier imports
' happens only on the first call of a block, which the caller tracks through iCounter.
Imports MySql.Data.MySqlClient
Partial Public Class winimpform
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' menutype is the exact previous-year menu type to read, and ImpMenuType is its block base (as
    ''' GetImportMenuType returns it), which chooses the query and the per-row handling. iCounter is
    ''' passed by reference so the delete steps run only when it is 0; each call that reaches them
    ''' raises it. The result is True only when the whole pass ends without an exception or an early
    ''' exit. A single ExecuteQuery that returns False does not change it.
    ''' </summary>
    Private Function Import(ByVal menutype As Int32, ByVal ImpMenuType As Int32, ByRef iCounter As Integer) As Boolean
        Dim bStatus As Boolean = False
        Dim strSql As String = ""
        Dim dt As New DataTable
        Dim RetVal As Integer = 0
        Dim dtPurData As New DataTable
        Try
            ' Blocks 3200 and 5200 match a range, while the other cases match only the base value.
            ' A value such as 157 reaches Case Else unless the caller has already mapped it to
            ' 100.
            Select Case ImpMenuType
                Case 3200 To 3299
                    ' Keeps only previous-year outward bills that still have quantity left. The
                    ' balance is the btrans line's PCS and QTY minus the summed CONPCS and CONQTY
                    ' of inward btrans rows whose OUT_BILL_ID points at this bill. For example,
                    ' QTY 100 with inward CONQTY of 30 and 50 gives BAL_QTY 20, so the bill is
                    ' kept. If CONQTY reaches 100, BAL_QTY is 0 and the HAVING clause drops it.
                    ' When Val(cmb_com.Tag) is 0 the CoID filter is left out and every company is
                    ' read.
                    strSql = "SELECT BILLMASTER.*,(BTRANS.PCS-IFNULL(SUM(INW.CONPCS),0)) AS BAL_PCS," & _
                            "(BTRANS.QTY-IFNULL(SUM(INW.CONQTY),0)) AS BAL_QTY" & _
                            " FROM BILLMASTER LEFT JOIN BTRANS ON (BILLMASTER.`TrnasID`=BTRANS.`BILLTRANSID`)" & _
                            " LEFT JOIN BTRANS INW ON (INW.`OUT_BILL_ID`=BTRANS.`BILLTRANSID`)" & _
                            " WHERE (BILLMASTER.`MenuType`=" & menutype & ") and (BILLMASTER.upd='0') " & _
                            IIf(Val(cmb_com.Tag) = 0, "", " and (billmaster.CoID=" & Val(cmb_com.Tag).ToString & ") ") & _
                            "GROUP BY BILLMASTER.`TrnasID` " & _
                            "HAVING (BAL_QTY>0) ORDER BY BILLMASTER.CoID,BILLMASTER.BillDate,BILLMASTER.VoucherNo;"

                Case 5200 To 5299
                    ' The inner query works out each btrans line's balance from its children's
                    ' CONPCS and CONQTY, summed per PUR_BILL_ID. It keeps lines whose BALPCS plus
                    ' BALQTY is above 0 on bills with takacleared '0'. The outer GROUP BY
                    ' B.TRNASID then folds the result to one row per bill. For example, a line of
                    ' PCS 10 and QTY 0 whose children consumed 10 pieces gives 0 and is dropped.
                    strSql = "SELECT * FROM (SELECT " & _
                             " btrans.PCS-IFNULL(sum(BTBLE.CONPCS),0) as BALPCS, " & _
                             " btrans.QTY-IFNULL(sum(BTBLE.CONQTY),0) as BALQTY, " & _
                             " billmaster.* FROM billmaster" & _
                             " INNER JOIN btrans ON (billmaster.TrnasID = btrans.BILLTRANSID)" & _
                             " LEFT JOIN btrans CHLD ON (btrans.TRNASID=CHLD.UID)" & _
                             " left join companymaster on (billmaster.CoID= companymaster.TrnasID)" & _
                             " Left Join (select sum(CHLD.PCS) as PCS, sum(CHLD.QTY) as QTY, sum(CHLD.SHORT) as SHORT," & _
                             " sum(CHLD.WASTE) as WASTE, sum(CHLD.WTSHRT) as WTSHRT," & _
                             " sum(CHLD.JSECOND) as JSECOND, sum(CHLD.JPLAIN) as JPLAIN," & _
                             "sum(CHLD.JFRESH) as JFRESH, sum(CHLD.JCL) as JCL," & _
                             "IFNULL(CHLD.CONPCS,0) AS CONPCS,IFNULL(CHLD.CONQTY,0) AS CONQTY," & _
                             "CHLD.UID, CHLD.PUR_BILL_ID AS ID" & _
                             " FROM btrans CHLD WHERE TRIM(LENGTH(CHLD.UID))>0" & _
                             " GROUP BY CHLD.PUR_BILL_ID) BTBLE ON (BTBLE.ID=btrans.BILLTRANSID)" & _
                             " WHERE (billmaster.takacleared='0') AND (billmaster.`MenuType`=" & menutype & ")  " & _
                             IIf(Val(cmb_com.Tag) = 0, "", " AND (billmaster.CoID=" & Val(cmb_com.Tag).ToString & ")") & _
                             " GROUP BY btrans.TRNASID,CHLD.TRNASID having ((BALPCS+BALQTY)>0) " & _
                             "ORDER BY BILLMASTER.VOUCHERNO,BILLMASTER.BILLDATE) B " & _
                             "GROUP BY B.TRNASID ORDER BY B.VOUCHERNO,B.BILLDATE; "

                Case 4100
                    If iCounter = 0 Then
                        ' On the first call of this block it removes current-year bills that carry
                        ' the base menu type and have Upd '0' and remv_flg '0'. Each bill inserted
                        ' below gets remv_flg '0', so running the import again clears the earlier
                        ' copies before re-importing them.
                        strSql = "delete from billmaster WHERE " & _
                                    IIf(Val(cmb_com.Tag) = 0, "", "billmaster.CoID=" & Val(cmb_com.Tag).ToString & " AND ") & _
                                    " (billmaster.MenuType=" & ImpMenuType & ")" & _
                                    " AND (billmaster.Upd='0' and billmaster.remv_flg='0'); commit;"
                        ExecuteQuery(strSql, True, CONN)
                    End If

                    iCounter = iCounter + 1
                    ' The TDS alias comes from a left join on bill_add_less_trans rows whose
                    ' Behavior is TDS, and is 0 when there is none. TDS is not a billmaster
                    ' column, so GetDataType answers "double(15.3)" for it. Bills with NetAmount 0
                    ' or below are not read.
                    strSql = "SELECT billmaster.*,IFNULL(bill_add_less_trans.Amount, 0) AS TDS" & _
                             " FROM `billmaster`" & _
                             " LEFT JOIN `bill_add_less_trans` ON (`billmaster`.TrnasID = `bill_add_less_trans`.BillTransID)" & _
                             " AND (bill_add_less_trans.`Behavior` LIKE 'TDS') WHERE " & _
                             IIf(Val(cmb_com.Tag) = 0, "", "(billmaster.CoID=" & Val(cmb_com.Tag).ToString & ") AND ") & _
                             " (billmaster.MenuType=" & menutype & ") " & _
                             "AND (billmaster.Upd='0') AND (billmaster.NetAmount>0) ORDER BY CoID,BillDate,VoucherNo;"

                Case 200
                    If iCounter = 0 Then
                        ' Same once-per-block removal as for 4100, here for the sales base 200.
                        strSql = "delete from billmaster WHERE " & _
                                    IIf(Val(cmb_com.Tag) = 0, "", "billmaster.CoID=" & Val(cmb_com.Tag).ToString & " AND ") & _
                                    " (billmaster.MenuType=" & ImpMenuType & ")" & _
                                    " AND (billmaster.Upd='0') and (billmaster.remv_flg='0'); commit;"
                        ExecuteQuery(strSql, True, CONN)
                    End If

                    iCounter = iCounter + 1
                    ' Sales reads every unupdated bill of the menu type, with no TDS column.
                    strSql = "SELECT * FROM billmaster WHERE " & _
                             IIf(Val(cmb_com.Tag) = 0, "", "(billmaster.CoID=" & Val(cmb_com.Tag) & ") AND ") & _
                             " (billmaster.MenuType=" & menutype & ") AND (billmaster.Upd='0') ORDER BY CoID,BillDate,VoucherNo;"

                Case 100
                    If rb_pur_stock.Checked = True Then
                        ' For stock purchase the result is spliced into an IN list, so it is a
                        ' comma-separated list of previous-year bill ids. An empty list shows a
                        ' warning and leaves through Exit Try, so Import returns False and nothing
                        ' is read or deleted.
                        Dim ClrVhId As String = GetPurchaseUnclearedVouchers()
                        If ClrVhId.Trim.Length > 0 Then
                            strSql = "SELECT * FROM `billmaster` WHERE (billmaster.TrnasID in (" & ClrVhId & ")) "
                        Else
                            MessageBox.Show("There is no Pending Vouchers", My.Application.Info.Title,
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Try
                        End If
                    Else
                        If iCounter = 0 Then
                            ' The add-less rows are deleted first because their subquery finds
                            ' bills through billmaster. Deleting the bills first would leave that
                            ' subquery nothing to match. The bills are removed only if this first
                            ' delete reports success.
                            strSql = "delete from bill_add_less_trans where BillTransID in (select " & _
                                     "TrnasID from billmaster WHERE " & _
                                            IIf(Val(cmb_com.Tag) = 0, "", "billmaster.CoID=" & Val(cmb_com.Tag).ToString & " AND ") & _
                                            " (billmaster.MenuType=" & ImpMenuType & ") AND " & _
                                            "(billmaster.Upd='0' and billmaster.remv_flg='0')); commit;"
                            If ExecuteQuery(strSql, True, CONN) Then
                                strSql = "delete from billmaster WHERE " & _
                                            IIf(Val(cmb_com.Tag) = 0, "", "billmaster.CoID=" & Val(cmb_com.Tag).ToString & " AND ") & _
                                            " (billmaster.MenuType=" & ImpMenuType & ")" & _
                                            " AND (billmaster.Upd='0' and billmaster.remv_flg='0'); commit;"
                                ExecuteQuery(strSql, True, CONN)
                            End If
                        End If

                        iCounter = iCounter + 1
                        ' Same TDS-joined read as for 4100, but without the NetAmount filter.
                        strSql = "SELECT billmaster.*,IFNULL(bill_add_less_trans.Amount, 0) AS TDS" & _
                                 " FROM `billmaster`" & _
                                 " LEFT JOIN `bill_add_less_trans` ON (`billmaster`.TrnasID = `bill_add_less_trans`.BillTransID)" & _
                                 " AND (bill_add_less_trans.`Behavior` LIKE 'TDS') WHERE " & _
                                 IIf(Val(cmb_com.Tag) = 0, "", "(billmaster.CoID=" & Val(cmb_com.Tag).ToString & ") AND ") & _
                                 " (`billmaster`.MenuType=" & menutype & ") " & _
                                 "AND (billmaster.Upd='0') ORDER BY CoID,BillDate,VoucherNo;"
                    End If

                Case 6100
                    ' Block 6100 uses the TDS-joined read but has no delete step, so a second run
                    ' adds its bills again.
                    strSql = "SELECT billmaster.*,IFNULL(bill_add_less_trans.Amount, 0) AS TDS" & _
                             " FROM `billmaster`" & _
                             " LEFT JOIN `bill_add_less_trans` ON (`billmaster`.TrnasID = `bill_add_less_trans`.BillTransID)" & _
                             " AND (bill_add_less_trans.`Behavior` LIKE 'TDS') WHERE " & _
                             IIf(Val(cmb_com.Tag) = 0, "", "(billmaster.CoID=" & Val(cmb_com.Tag).ToString & ") AND ") & _
                             " (`billmaster`.MenuType=" & menutype & ") " & _
                             "AND (billmaster.Upd='0') ORDER BY CoID,BillDate,VoucherNo;"

                Case 1100
                    ' Grey purchase has no delete step either; duplicates are kept out later by
                    ' the EntryExist check.
                    strSql = "SELECT * FROM billmaster WHERE " & _
                             IIf(Val(cmb_com.Tag) = 0, "", "billmaster.CoID=" & Val(cmb_com.Tag).ToString & " AND ") & _
                             " (`billmaster`.MenuType=" & menutype & ") AND (billmaster.Upd='0') ORDER BY CoID,BillDate,VoucherNo;"

                Case 300
                    ' Payments are read from recdtrn masters joined to lines whose TypeItem is
                    ' 'DP'. CLG_DT is cast to text in the query. This read has no Upd filter.
                    strSql = "select recdtrn.TrnasID," & _
                               "recdtrn.VoucherNo,recdtrn.SlipNo," & _
                               "recdtrn.mnuType,recdtrn.mnuAcTransID," & _
                               "recdtrn.AcTransID,recdtrn.GCODE," & _
                               "recdtrn.CompanyID,recdtrn.TransDate," & _
                               "recdtrn.PartEntry,recdtrn.UserID," & _
                               "recdtrn.CreatedOn, " & _
                               "recdtrn.Amount,recdtrn.Remarks," & _
                               "recdtrn.slip,recdtrn.BANK," & _
                               "recdtrn.BNO,recdtrn.CHQ_NO,recdtrn.CHQ_DT," & _
                               "recdtrn.ROW_ID,recdtrn.AUTO_POST,recdtrn.ACALIAS," & _
                               "recdtrn.ORG_VHNO,cast(recdtrn.CLG_DT as char) as CLG_DT," & _
                               "recdtrn.CHQ_RET,recdtrn.CHQRET_VHID " & _
                               "from recdtrn " & _
                               "inner join recdtrn_trans on " & _
                               "(recdtrn.TrnasID=recdtrn_trans.SlipID) " & _
                               "where (recdtrn_trans.TypeItem='DP') and " & _
                               "(recdtrn.mnuType=" & menutype & ") " & _
                               IIf(Val(cmb_com.Tag) = 0, "", " and (recdtrn.CompanyID=" & Val(cmb_com.Tag).ToString & ")") & _
                               " ORDER BY recdtrn.CompanyID,recdtrn.VoucherNo;"

                Case 400
                    ' Receipts take the same columns as payments but match lines whose TypeItem is
                    ' 'DR'.
                    strSql = "select recdtrn.TrnasID," & _
                            "recdtrn.VoucherNo,recdtrn.SlipNo," & _
                            "recdtrn.mnuType,recdtrn.mnuAcTransID," & _
                            "recdtrn.AcTransID,recdtrn.GCODE," & _
                            "recdtrn.CompanyID,recdtrn.TransDate," & _
                            "recdtrn.PartEntry,recdtrn.UserID," & _
                            "recdtrn.CreatedOn, " & _
                            "recdtrn.Amount,recdtrn.Remarks," & _
                            "recdtrn.slip,recdtrn.BANK," & _
                            "recdtrn.BNO,recdtrn.CHQ_NO,recdtrn.CHQ_DT," & _
                            "recdtrn.ROW_ID,recdtrn.AUTO_POST,recdtrn.ACALIAS," & _
                            "recdtrn.ORG_VHNO,cast(recdtrn.CLG_DT as char) as CLG_DT," & _
                            "recdtrn.CHQ_RET,recdtrn.CHQRET_VHID " & _
                            "from recdtrn " & _
                            "inner join recdtrn_trans on " & _
                            "(recdtrn.TrnasID=recdtrn_trans.SlipID) " & _
                            "where (recdtrn_trans.TypeItem='DR') and " & _
                            "(recdtrn.mnuType=" & menutype & ") " & _
                            IIf(Val(cmb_com.Tag) = 0, "", " and (recdtrn.CompanyID=" & Val(cmb_com.Tag).ToString & ")") & _
                            " ORDER BY recdtrn.CompanyID,recdtrn.VoucherNo;"

                Case Else
                    ' Covers the other bases, such as 600 and 700, and any unmapped value. It is a
                    ' plain read of unupdated bills.
                    strSql = "SELECT * FROM billmaster WHERE " & _
                             IIf(Val(cmb_com.Tag) = 0, "", "billmaster.CoID=" & Val(cmb_com.Tag).ToString & " AND ") & _
                             " (billmaster.MenuType=" & menutype & ") AND (billmaster.Upd='0') ORDER BY CoID,BillDate,VoucherNo;"
            End Select

            ' Every source row comes from the previous-year connection, while the deletes above
            ' and the inserts below go to CONN. The query timeout is tied to the connection's
            ' timeout setting.
            Using dad As New MySqlDataAdapter(strSql, CONN_PREYR)
                dad.SelectCommand.CommandTimeout = CONN_PREYR.ConnectionTimeout
                dad.Fill(dt)
            End Using

            ' An empty result skips all work and still returns True.
            If dt.Rows.Count > 0 Then
                pbar_vhrs.Maximum = dt.Rows.Count
                Select Case ImpMenuType
                    Case 300, 400
                        ' Receipts and payments go to recdtrn and recdtrn_trans instead of
                        ' billmaster, so they have their own loop.
                        For Each dr1 As DataRow In dt.Rows
                            ' colName, colValue and BILLID are form fields shared with the Write
                            ' helpers, so they are cleared before each voucher.
                            colName = ""
                            colValue = ""
                            BILLID = 0
                            lbl_pro_vhrs.Text = "Importing Voucher [" & dr1.Item("VoucherNo").ToString & "] of [" & StrConv(GetCompanyName(dr1.Item("CompanyID"), CONN_PREYR, ""), VbStrConv.ProperCase) & "]"
                            lbl_pro_vhrs_cnt.Text = "0/" & dt.Rows.Count.ToString
                            ' A return of -1 skips the voucher, but the commit count and progress
                            ' bar still advance for it.
                            RetVal = CheckRemovable(dr1.Item("TrnasID"), dr1.Item("CompanyID"), dr1.Item("mnuType"))
                            If Not RetVal = -1 Then
                                For Each dc1 As DataColumn In dt.Columns
                                    WriteRecPayMaster(dr1, dc1, ImpMenuType, Val(dr1.Item("TrnasID")), "0")
                                Next

                                ' OLD_TRN_ID stores the previous-year TrnasID beside the columns
                                ' written by WriteRecPayMaster.
                                colName &= "OLD_TRN_ID,"
                                colValue = colValue & dr1.Item("TrnasID").ToString & ","

                                ' The Write calls leave a trailing comma, and Mid drops that last
                                ' character. The Contains check stops an empty string from being
                                ' cut.
                                If colName.Contains(",") Then colName = Mid(colName, 1, colName.Length - 1)
                                If colValue.Contains(",") Then colValue = Mid(colValue, 1, colValue.Length - 1)

                                strSql = "insert into recdtrn (" & colName & ") VALUES (" & colValue & ");"

                                ' dtPurData is emptied before being replaced with this voucher's
                                ' lines.
                                dtPurData.Reset()
                                dtPurData.Rows.Clear()
                                dtPurData.Columns.Clear()

                                If ExecuteQuery(strSql, True, CONN) Then
                                    colName = ""
                                    colValue = ""
                                    ' The master's lines are read only after the master insert
                                    ' succeeds. Each line goes to recdtrn_trans through the same
                                    ' column and value building.
                                    dtPurData = GetPatRecPayData(dr1.Item("TrnasID"))
                                    If dtPurData.Rows.Count > 0 Then
                                        For Each dr2 As DataRow In dtPurData.Rows
                                            For Each dc2 As DataColumn In dtPurData.Columns
                                                WriteRecPayTrnsaction(dr2, dc2, dr1.Item("mnuType"), 0, "0")
                                            Next
                                            If colName.Contains(",") Then colName = Mid(colName, 1, colName.Length - 1)
                                            If colValue.Contains(",") Then colValue = Mid(colValue, 1, colValue.Length - 1)

                                            strSql = "INSERT INTO recdtrn_trans (" & colName & ") VALUES (" & colValue & ");"
                                            ExecuteQuery(strSql, True, CONN)
                                        Next
                                    End If
                                End If
                            End If

                            ' COMMIT_SIZE is a field that is not reset between calls, so its count
                            ' runs on across menu types. With txt_comtblk holding 50, the count
                            ' goes 0, 1 … 50 over fifty vouchers. On the fifty-first it equals 50,
                            ' so COMMIT runs and the count drops to 0, which gives one commit per
                            ' 51 vouchers. An empty box or 0 gives Val 0, so every voucher is
                            ' committed.
                            If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                                COMMIT_SIZE = 0
                                ' Red marks that a commit has just run. The else branch turns it
                                ' white again on the next voucher.
                                txt_comtblk.BackColor = Color.Red
                                ExecuteQuery("COMMIT;", True, CONN)
                                Application.DoEvents()
                            Else
                                COMMIT_SIZE += 1
                                If Not txt_comtblk.BackColor = Color.White Then
                                    txt_comtblk.BackColor = Color.White
                                End If
                            End If

                            ' The bar's Maximum was set to this call's row count, and the label
                            ' shows done/total.
                            pbar_vhrs.Value += 1
                            lbl_pro_vhrs_cnt.Text = pbar_vhrs.Value.ToString & "/" & dt.Rows.Count.ToString
                            Application.DoEvents()
                        Next
                    Case Else
                        For Each dr2 As DataRow In dt.Rows
                            colName = ""
                            colValue = ""
                            BILLID = 0
                            ' The company name is looked up on the previous-year connection and
                            ' shown in proper case.
                            lbl_pro_vhrs.Text = "Importing Voucher [" & dr2.Item("VoucherNo").ToString & "] of [" & StrConv(GetCompanyName(dr2.Item("CoID"), CONN_PREYR, ""), VbStrConv.ProperCase) & "]"
                            lbl_pro_vhrs_cnt.Text = "0/" & dt.Rows.Count.ToString
                            RetVal = CheckRemovable(dr2.Item("TrnasID"), dr2.Item("CoID"), dr2.Item("MenuType"))
                            If Not RetVal = -1 Then
                                For Each dc As DataColumn In dt.Columns
                                    ' WriteBillMaster is given ImpMenuType, while the original
                                    ' menu type is kept separately in py_menu.
                                    WriteBillMaster(dr2, dc, ImpMenuType, Val(dr2.Item("TrnasID")), "0")
                                Next

                                ' These extra columns are the ones InitialUpdate adds to the
                                ' current billmaster. db is the previous-year database name kept
                                ' in gp_impfrm.Tag. old_billid and py_menu keep the source bill's
                                ' id and menu type. old_year is the year label in lbl_preyear.Tag,
                                ' and PY_RECD_AMT is the received amount.
                                colName &= "db,"
                                colValue = colValue & "'" & gp_impfrm.Tag.ToString & "',"

                                colName &= "remv_flg,"
                                colValue = colValue & "'0',"

                                colName &= "old_billid,"
                                colValue = colValue & dr2.Item("TrnasID").ToString & ","

                                colName &= "py_menu,"
                                colValue = colValue & dr2.Item("MenuType").ToString & ","

                                colName &= "old_year,"
                                colValue = colValue & "'" & lbl_preyear.Tag.ToString & "',"

                                colName &= "PY_RECD_AMT,"
                                colValue = colValue & dr2.Item("RecPayAmount").ToString & ","

                                If colName.Contains(",") Then colName = Mid(colName, 1, colName.Length - 1)
                                If colValue.Contains(",") Then colValue = Mid(colValue, 1, colValue.Length - 1)
                                ' Grey purchase is inserted only if no current-year bill has the
                                ' same old_billid, CoID and base MenuType 1100. A second run
                                ' therefore skips bills that were already imported.
                                If GetImportMenuType(menutype) = 1100 Then
                                    If EntryExist("billmaster", "old_billid=" & dr2.Item("TrnasID") & " AND CoID=" & dr2.Item("CoID") & " AND " &
                                                  "MenuType=" & GetImportMenuType(menutype), CONN, False) = 0 Then
                                        strSql = "INSERT INTO billmaster (" & colName & ") VALUES (" & colValue & ");"
                                        If ExecuteQuery(strSql, True, CONN) Then
                                        End If
                                    End If
                                Else
                                    ' strSql now holds the bill insert. Each case below runs it
                                    ' and then adds the voucher's dependent rows.
                                    strSql = "INSERT INTO billmaster (" & colName & ") VALUES (" & colValue & ");"

                                    Select Case ImpMenuType
                                        Case 4100
                                            If ExecuteQuery(strSql, True, CONN) Then
                                                ' The TDS row needs BILLID, which is read after the
                                                ' bill insert. Any earlier 'OY' row for that bill is
                                                ' deleted first, then one 'OLD TDS' row with srno 1
                                                ' is added. Its TrnasID comes from GetMaxNo, and
                                                ' both statements are sent in one call.
                                                If Val(dr2.Item("TDS")) > 0 Then
                                                    strSql = "delete from bill_add_less_trans where (billtransid=" & BILLID & ") and (ttype='OY'); commit; "
                                                    strSql = strSql & "insert into bill_add_less_trans (trnasid,billtransid,srno,description,amount,behavior,ttype) values (" &
                                                    GetMaxNo("bill_add_less_trans", "TrnasID", "", CONN).ToString & "," & BILLID & "," & 1 & ",'OLD TDS'," &
                                                    dr2.Item("TDS").ToString & ",'TDS','OY'); commit;"
                                                    ExecuteQuery(strSql, True, CONN)
                                                End If
                                            End If

                                        Case 100
                                            ' Clearing these does not touch the bill insert, which
                                            ' is already in strSql. It readies the fields for the
                                            ' btrans lines.
                                            colName = ""
                                            colValue = ""
                                            If rb_pur_stock.Checked = True Then
                                                Dim itrnaid As Integer = 0

                                                dtPurData.Reset()
                                                dtPurData.Rows.Clear()
                                                dtPurData.Columns.Clear()

                                                If ExecuteQuery(strSql, True, CONN) Then
                                                    dtPurData = GetPurchaseStockData(dr2.Item("TrnasID"))
                                                    If dtPurData.Rows.Count > 0 Then
                                                        For Each dr5 As DataRow In dtPurData.Rows
                                                            itrnaid += 1
                                                            For Each dc5 As DataColumn In dtPurData.Columns
                                                                WriteBtrans(BILLID, itrnaid, Val(cmb_com.Tag), dr5, dc5,
                                                                            dr2.Item("MenuType"), dr5.Item("pcs"),
                                                                            dr5.Item("qty"),
                                                                            Val(dr5.Item("pcs")) * Val(dr5.Item("rate")), True)
                                                            Next
                                                            If colName.Contains(",") Then colName = Mid(colName, 1, colName.Length - 1)
                                                            If colValue.Contains(",") Then colValue = Mid(colValue, 1, colValue.Length - 1)

                                                            strSql = "INSERT INTO btrans (" & colName & ") VALUES (" & colValue & ");"

                                                            ExecuteQuery(strSql, True, CONN)
                                                            ' The fields are cleared after each line so the next
                                                            ' line's Write calls start from empty.
                                                            colName = ""
                                                            colValue = ""
                                                        Next
                                                    End If
                                                End If
                                            Else
                                                If ExecuteQuery(strSql, True, CONN) Then
                                                    ' Ordinary purchase adds the same 'OLD TDS' row as
                                                    ' block 4100 when the bill's TDS is above 0.
                                                    If Val(dr2.Item("TDS")) > 0 Then
                                                        strSql = "delete from bill_add_less_trans where (billtransid=" & BILLID & ") and (ttype='OY'); commit; "
                                                        strSql = strSql & "insert into bill_add_less_trans (trnasid,billtransid,srno,description,amount,behavior,ttype ) values (" &
                                                        GetMaxNo("bill_add_less_trans", "TrnasID", "", CONN).ToString & "," & BILLID & "," & 1 & ",'OLD TDS'," &
                                                        dr2.Item("TDS").ToString & ",'TDS','OY'); commit;"
                                                        ExecuteQuery(strSql, True, CONN)
                                                    End If
                                                End If
                                            End If
                                        Case 6100
                                            If ExecuteQuery(strSql, True, CONN) Then
                                                If Val(dr2.Item("TDS")) > 0 Then
                                                    strSql = "delete from bill_add_less_trans where (billtransid=" & BILLID & ") and (ttype='OY'); commit; "
                                                    strSql = strSql & "insert into bill_add_less_trans (trnasid,billtransid,srno,description,amount,behavior,ttype ) values (" &
                                                    GetMaxNo("bill_add_less_trans", "TrnasID", "", CONN).ToString & "," & BILLID & "," & 1 & ",'OLD TDS'," &
                                                    dr2.Item("TDS").ToString & ",'TDS','OY'); commit;"
                                                    ExecuteQuery(strSql, True, CONN)
                                                End If
                                            End If

                                        Case 3200 To 3299
                                            Dim BALANCE_PCS As Integer = 0
                                            Dim BALANCE_QTY As Double = 0
                                            Dim BALANCE_AMT As Double = 0


                                            If ExecuteQuery(strSql, True, CONN) Then
                                                ' The old bill's lines are read again with their own
                                                ' balances, on the previous-year connection.
                                                strSql = "SELECT (BTRANS.`PCS`-IFNULL(SUM(INW.`CONPCS`),0)) AS BAL_PCS," &
                                                            " (BTRANS.`QTY`-IFNULL(SUM(INW.`CONQTY`),0)) AS BAL_QTY,btrans.* " &
                                                            "FROM btrans " &
                                                            "left join btrans inw on (inw.OUT_BILL_ID=btrans.BILLTRANSID) " &
                                                            "WHERE " &
                                                            "(btrans.BILLTRANSID=" & dr2.Item("TrnasID").ToString & ") group by btrans.BILLTRANSID " &
                                                            "ORDER BY btrans.SRNO;"

                                                Dim dtCon As New DataTable
                                                Try
                                                    Using dad1 As New MySqlDataAdapter(strSql, CONN_PREYR)
                                                        dad1.SelectCommand.CommandTimeout = CONN_PREYR.ConnectionTimeout
                                                        dad1.Fill(dtCon)
                                                    End Using
                                                    If dtCon.Rows.Count > 0 Then
                                                        For Each drCon As DataRow In dtCon.Rows
                                                            colName = ""
                                                            colValue = ""
                                                            ' BALANCE_PCS is an Integer, so a fractional Val
                                                            ' result is rounded when it is assigned. The amount
                                                            ' is the remaining quantity times the line rate, so
                                                            ' BAL_QTY 20 at rate 15.5 gives 310.
                                                            BALANCE_PCS = Val(drCon.Item("BAL_PCS"))
                                                            BALANCE_QTY = Val(drCon.Item("BAL_QTY"))
                                                            BALANCE_AMT = BALANCE_QTY * Val(drCon.Item("rate"))
                                                            For Each dcoCon As DataColumn In dtCon.Columns
                                                                ' The new line keeps the source SRNO and is linked
                                                                ' to the new bill through BILLID.
                                                                WriteBtrans(BILLID, drCon.Item("SRNO"), dr2.Item("CoID"), drCon, dcoCon,
                                                                ImpMenuType, BALANCE_PCS, BALANCE_QTY, BALANCE_AMT, False)
                                                            Next
                                                            If colName.Contains(",") Then colName = Mid(colName, 1, colName.Length - 1)
                                                            If colValue.Contains(",") Then colValue = Mid(colValue, 1, colValue.Length - 1)

                                                            strSql = "INSERT INTO btrans (" & colName & ") VALUES (" & colValue & ");"

                                                            If ExecuteQuery(strSql, True, CONN) Then
                                                                ' Pending takas are copied only after the btrans
                                                                ' insert succeeds. They receive the old bill id and
                                                                ' the new BILLID.
                                                                GetPendingTakas(dr2.Item("TrnasID"), BILLID, dr2.Item("CoID"))
                                                            End If

                                                        Next
                                                    End If
                                                Catch ex As Exception
                                                    ' The rethrow sends any failure to the outer Catch,
                                                    ' which shows it and returns False. The Finally
                                                    ' below still disposes dtCon.
                                                    Throw

                                                Finally
                                                    dtCon.Dispose()
                                                End Try

                                            End If

                                        Case 5200 To 5299
                                            Dim BALANCE_PCS As Integer = 0
                                            Dim BALANCE_QTY As Double = 0
                                            Dim BALANCE_AMT As Double = 0

                                            If ExecuteQuery(strSql, True, CONN) Then
                                                ' Lines of the handout bill are kept while BALPCS
                                                ' plus BALQTY is above 0. The balance subtracts
                                                ' child CONPCS and CONQTY summed per UID and
                                                ' ITEMCODE.
                                                strSql = "SELECT btrans.PCS-IFNULL(sum(BTBLE.CONPCS),0) as BALPCS, " &
                                                            "btrans.QTY-IFNULL(sum(BTBLE.CONQTY),0) as BALQTY, " &
                                                            "btrans.* FROM billmaster " &
                                                            "left join accountmaster on (billmaster.actrnasid = accountmaster.`TrnasID`) " &
                                                            "left join accountmaster book on (billmaster.`mnuAcTransID` = book.`TrnasID`) " &
                                                            "left join accountmaster party_grp on (accountmaster.acgrpid = party_grp.trnasid) " &
                                                            "INNER JOIN btrans ON (billmaster.TrnasID = btrans.BILLTRANSID) " &
                                                            "LEFT JOIN btrans CHLD ON (btrans.TRNASID=CHLD.UID) " &
                                                            "LEFT JOIN BILLMASTER OUTWRD ON (OUTWRD.TrnasID=CHLD.BILLTRANSID) " &
                                                            "left join accountmaster OUT_PARTY on (OUTWRD.actrnasid = OUT_PARTY.`TrnasID`) " &
                                                            "left join itemmaster on (itemmaster.TRNASID=btrans.ITEMCODE) " &
                                                            "left join companymaster on (billmaster.CoID= companymaster.TrnasID) " &
                                                            "Left Join (select sum(CHLD.PCS) as PCS, sum(CHLD.QTY) as QTY, sum(CHLD.SHORT) as SHORT," &
                                                            "sum(CHLD.WASTE) as WASTE, sum(CHLD.WTSHRT) as WTSHRT," &
                                                            "sum(CHLD.JSECOND) as JSECOND, sum(CHLD.JPLAIN) as JPLAIN," &
                                                            "sum(CHLD.JFRESH) as JFRESH, sum(CHLD.JCL) as JCL," &
                                                            "IFNULL(CHLD.CONPCS,0) AS CONPCS,IFNULL(CHLD.CONQTY,0) AS CONQTY, " &
                                                            "CHLD.UID AS ID" &
                                                            " FROM btrans CHLD WHERE LENGTH(TRIM(CHLD.UID))>0 GROUP" &
                                                            " BY CHLD.UID,CHLD.ITEMCODE) BTBLE ON (BTBLE.ID=btrans.TRNASID) " &
                                                            "WHERE (billmaster.TRNASID =" & dr2.Item("TrnasID") & ")" &
                                                            "GROUP BY btrans.TRNASID having (BALPCS+BALQTY)>0 " &
                                                            "ORDER BY BILLMASTER.VOUCHERNO,BILLMASTER.BILLDATE,btrans.SRNO;"

                                                Dim dtCon As New DataTable
                                                Try
                                                    Using dad1 As New MySqlDataAdapter(strSql, CONN_PREYR)
                                                        dad1.SelectCommand.CommandTimeout = CONN_PREYR.ConnectionTimeout
                                                        dad1.Fill(dtCon)
                                                    End Using
                                                    If dtCon.Rows.Count > 0 Then
                                                        For Each drCon As DataRow In dtCon.Rows
                                                            colName = ""
                                                            colValue = ""
                                                            BALANCE_PCS = Val(drCon.Item("BALPCS"))
                                                            BALANCE_QTY = Val(drCon.Item("BALQTY"))
                                                            ' Unlike block 3200, the amount is the line's stored
                                                            ' amount as read, not worked out from the balance.
                                                            BALANCE_AMT = Val(drCon.Item("amount"))
                                                            For Each dcoCon As DataColumn In dtCon.Columns
                                                                WriteBtrans(BILLID, drCon.Item("SRNO"), dr2.Item("CoID"), drCon, dcoCon,
                                                                ImpMenuType, BALANCE_PCS, BALANCE_QTY, BALANCE_AMT, False)
                                                            Next
                                                            If colName.Contains(",") Then colName = Mid(colName, 1, colName.Length - 1)
                                                            If colValue.Contains(",") Then colValue = Mid(colValue, 1, colValue.Length - 1)

                                                            strSql = "INSERT INTO btrans (" & colName & ") VALUES (" & colValue & ");"

                                                            If ExecuteQuery(strSql, True, CONN) Then
                                                            End If
                                                        Next
                                                    End If
                                                Catch ex As Exception
                                                    Throw

                                                Finally
                                                    dtCon.Dispose()
                                                End Try
                                            End If

                                        Case 300, 400

                                        Case Else
                                            ' Bases 200, 600, 700 and any other value get only the
                                            ' bill insert, with no line or TDS rows.
                                            ExecuteQuery(strSql, True, CONN)

                                    End Select
                                End If
                            End If

                            If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                                COMMIT_SIZE = 0
                                txt_comtblk.BackColor = Color.Red
                                ExecuteQuery("COMMIT;", True, CONN)
                                Application.DoEvents()
                            Else
                                COMMIT_SIZE += 1
                                If Not txt_comtblk.BackColor = Color.White Then
                                    txt_comtblk.BackColor = Color.White
                                End If
                            End If


                            pbar_vhrs.Value += 1
                            lbl_pro_vhrs_cnt.Text = pbar_vhrs.Value.ToString & "/" & dt.Rows.Count.ToString
                            Application.DoEvents()
                        Next
                End Select

            End If

            ' Reached only when no exception occurred and the pending-voucher check did not exit
            ' early.
            bStatus = True
        Catch ex As Exception
            bStatus = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [Import]",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Both tables are disposed even when an exception occurs.
            dt.Dispose()
            dtPurData.Dispose()
        End Try

        Return bStatus
    End Function

End Class
