' Builds MySQL SELECT statements for voucher item balances, challan clearance, open account
' entries, bill search and payroll lookups, and runs them on the caller's MySqlConnection. Results
' come back as a DataTable, or a DataSet for banks and branches. The item and clearance queries
' share one pattern: a parent line's pieces and quantity, minus the sums of child rows whose UID
' points at the parent's TRNASID, keeping only lines with something left. ChallanClearance turns
' that balance test into the billmaster takacleared flag through ExecuteQuery. Every method sends
' any exception message, with its own label, to Exceptions and still returns what was filled,
' which may be an empty table.
Imports GARRETRA.Core
Imports GARRETRA.Validator.Interface
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "SET ITEMS IN VOUCHER - PARTIAL"
    ''' <summary>
    ''' Picks one of eight SQL texts. pNature "BPBILL" uses a btrans self-join, with the shape
    ''' chosen by the reference account's menu type. Any other nature uses SET_ITEM_SUM and whether
    ''' pDATA_GET_TABLE is exactly "CTRANS" (a case-sensitive match) to choose between ctrans and
    ''' btrans queries.
    ''' </summary>
    Public Function GetTrasactionItems(pbillid As Integer, pNature As String, psalebillid As Integer,
                      mysqlconn As MySqlConnection,
                      pDATA_GET_TABLE As String, ByVal pDATA_SAVE_TABLE As String,
                      Optional ByVal SET_ITEM_SUM As String = "NORMAL",
                      Optional referenceAccountID As Integer = 0) As DataTable
        ' Created before the Try, so a failed query still returns this table, which is then empty.
        Dim dtbl_data As New DataTable
        Dim mySql As String = ""
        Try
            ' pNature and SET_ITEM_SUM are upper-cased before matching, so "bpbill" and "item sum"
            ' also select their branches.
            Select Case pNature.ToUpper
                Case "BPBILL"
                    Dim refbill_menutype As Integer = GetMenuTypeFromMenuRefAccount(referenceAccountID,
                                                                                    mysqlconn)
                    'ACCOUNT MENU TYPES  -9201 to 9299
                    If refbill_menutype >= 9201 And refbill_menutype <= 9299 Then
                        ' For menu types 9201 to 9299, the description comes from INW_ITM_NAME and
                        ' the item code from kfc_acid. Remaining PCS is pPCS minus the summed sPCS
                        ' of btrans rows whose trimmed UID equals this line's TRNASID. For
                        ' example, pPCS 10 with children 3 and 4 leaves 3. With no children,
                        ' IFNULL gives 0 and the full pPCS stays. HAVING drops lines whose PCS+QTY
                        ' is no longer positive.
                        mySql = "SELECT accountmaster.AcName AS PARTY, accountmaster.TrnasID AS PARTY_ID,IFNULL(PARTYGRP.AcName,SPACE(1)) AS PARTY_GROUP,billmaster.Bill AS PBILL, billmaster.VoucherNo AS PUR_VOUCHER, btrans.TRNASID AS UID,btrans.CUT,btrans.PER, btrans.BILLTRANSID AS PUR_BILL_ID, btrans.INW_ITM_NAME AS DESC1, btrans.kfc_acid AS ITEMCODE,(btrans.pPCS - ifnull(sum(btrans1.sPCS),0)) AS PCS, (btrans.pQTY - IFNULL(sum(btrans1.sQTY),0)) as QTY, billmaster.Dhara AS BAL,btrans.RATE AS RATE, btrans.RATE AS ACITEMRATE, btrans.AMOUNT AS AMOUNT, billmaster.bill as party_ch,btrans.* FROM btrans LEFT JOIN billmaster ON (btrans.BILLTRANSID = billmaster.TrnasID) LEFT JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) LEFT JOIN accountmaster PARTYGRP ON (accountmaster.AcGrpID = PARTYGRP.TrnasID) LEFT JOIN btrans BTRANS1 ON (btrans.`TRNASID` = TRIM(`btrans1`.`UID`)) WHERE (btrans.BILLTRANSID = " & pbillid & ") group by btrans.`TRNASID` HAVING(PCS+QTY>0) ORDER BY btrans.SRNO;"
                    Else
                        ' Same balance as above, but it takes DESC1 and ITEMCODE straight from
                        ' btrans and joins children on UID without TRIM.
                        mySql = "SELECT accountmaster.AcName AS PARTY, accountmaster.TrnasID AS PARTY_ID,IFNULL(PARTYGRP.AcName,SPACE(1)) AS PARTY_GROUP,billmaster.Bill AS PBILL, billmaster.VoucherNo AS PUR_VOUCHER, btrans.TRNASID AS UID,btrans.CUT,btrans.PER, btrans.`BILLTRANSID` AS PUR_BILL_ID, btrans.DESC1, (btrans.pPCS - ifnull(sum(btrans1.sPCS),0)) AS PCS, (btrans.pQTY - IFNULL(sum(btrans1.sQTY),0)) as QTY, billmaster.Dhara AS BAL,btrans.RATE AS RATE, btrans.RATE AS ACITEMRATE, btrans.AMOUNT AS AMOUNT, btrans.ITEMCODE,billmaster.bill as party_ch,btrans.rate as acitemrate,btrans.* FROM btrans LEFT JOIN billmaster ON (btrans.BILLTRANSID = billmaster.TrnasID) LEFT JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) LEFT JOIN accountmaster PARTYGRP ON (accountmaster.AcGrpID = PARTYGRP.TrnasID) left join btrans btrans1 on (btrans.trnasid = btrans1.uid) WHERE (btrans.BILLTRANSID = " & pbillid & ") group by btrans.`TRNASID` HAVING(PCS+QTY>0) ORDER BY btrans.SRNO;"
                    End If
                Case Else
                    Select Case SET_ITEM_SUM.ToUpper
                        Case "ITEM SUM"
                            If pDATA_GET_TABLE = "CTRANS" Then
                                ' One row per ctrans ITEMCODE on the bill. PCS and QTY are the
                                ' ctrans totals minus btrans rows that match both UID and item
                                ' code, and only item codes with a positive remainder are kept.
                                mySql = "SELECT AC_PARTY.TrnasID AS ACCODE,AC_PARTY.AcName AS AC_PARTY, billmaster.Bill AS PBILL,billmaster.Destination, COUNT(ctrans.PCS) AS PCS1, ctrans.WEIGHT AS WEIGHT, ctrans.CUT, sum(ctrans.PCS)-IFNULL(SUM(btrans.PCS), 0) AS PCS, sum(ctrans.QTY)-IFNULL(SUM(btrans.QTY), 0) AS QTY,billmaster.bill as party_ch,ctrans.rate as acitemrate,ctrans.*, IFNULL(transportermaster.TrnsName,SPACE(1)) AS TrnsName FROM billmaster left JOIN ctrans ON (billmaster.TrnasID = ctrans.BILLTRANSID) left join btrans on (ctrans.trnasid = btrans.uid and ctrans.itemcode=btrans.itemcode) left JOIN accountmaster AC_PARTY ON (billmaster.AcTrnasID = AC_PARTY.TrnasID) left JOIN transportermaster ON (billmaster.TranportrCode = `transportermaster`.TrnasID) WHERE (billmaster.TrnasID = " & pbillid & ") GROUP BY ctrans.`ITEMCODE` HAVING (PCS + QTY > 0) ORDER BY ctrans.`TRNASID`;"
                            Else
                                ' Groups by bill, so this returns a single row per bill. Here PCS
                                ' is a count of btrans rows, not a sum of pieces, and WEIGHT is
                                ' summed. The inner joins return nothing if the bill has no btrans
                                ' rows or no matching account.
                                mySql = "SELECT AC_PARTY.TrnasID AS ACCODE,AC_PARTY.AcName AS AC_PARTY, billmaster.Bill AS PBILL,billmaster.Destination, COUNT(btrans.PCS) AS PCS, SUM(btrans.`WEIGHT`) AS WEIGHT, btrans.CUT,billmaster.bill as party_ch,btrans.rate as acitemrate,btrans.* FROM billmaster INNER JOIN btrans ON (billmaster.TrnasID = btrans.BILLTRANSID) INNER JOIN accountmaster AC_PARTY ON (billmaster.AcTrnasID = AC_PARTY.TrnasID) WHERE (billmaster.TrnasID = " & pbillid & ")  GROUP BY btrans.`BILLTRANSID` ORDER BY btrans.`TRNASID`;"
                            End If

                        Case "GROUP SUM"
                            If pDATA_GET_TABLE = "CTRANS" Then
                                ' Groups ctrans lines by item sub-group and rate, so each group
                                ' and rate pair gives one balance row. DESC1 is replaced by the
                                ' sub-group name when the item has one, otherwise the line's own
                                ' DESC1 is kept.
                                mySql = "SELECT AC_PARTY.TrnasID AS ACCODE,AC_PARTY.AcName AS AC_PARTY, billmaster.Bill AS PBILL,billmaster.Destination, COUNT(ctrans.PCS) AS PCS1, SUM(ctrans.WEIGHT) AS WEIGHT, ctrans.CUT, (SUM(ctrans.PCS) - IFNULL(SUM(btrans.PCS), 0)) AS PCS, (SUM(ctrans.QTY) - IFNULL(SUM(btrans.QTY), 0)) AS QTY, IFNULL(subitemgrp.GPNAME,ctrans.DESC1) as DESC1,billmaster.bill as party_ch,ctrans.rate as acitemrate,ctrans.*, IFNULL(transportermaster.TrnsName,SPACE(1)) AS TrnsName FROM billmaster LEFT JOIN ctrans ON (billmaster.TrnasID = ctrans.BILLTRANSID) LEFT JOIN itemmaster ON (ctrans.itemcode=itemmaster.TrnasID) left join subitemgrp on (subitemgrp.trnasid = itemmaster.subgrpid) left join btrans on (ctrans.trnasid = btrans.uid and ctrans.itemcode=btrans.itemcode) LEFT JOIN accountmaster AC_PARTY ON (billmaster.AcTrnasID = AC_PARTY.TrnasID) LEFT JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) WHERE (billmaster.TrnasID = " & pbillid & ") GROUP BY subitemgrp.trnasid,ctrans.rate HAVING (PCS + QTY > 0) ORDER BY ctrans.`TRNASID`;"
                            Else
                                ' Same text as the non-CTRANS ITEM SUM query, so GROUP SUM on
                                ' btrans also returns one per-bill summary row.
                                mySql = "SELECT AC_PARTY.TrnasID AS ACCODE,AC_PARTY.AcName AS AC_PARTY, billmaster.Bill AS PBILL,billmaster.Destination, COUNT(btrans.PCS) AS PCS, SUM(btrans.`WEIGHT`) AS WEIGHT, btrans.CUT,billmaster.bill as party_ch,btrans.rate as acitemrate,btrans.* FROM billmaster INNER JOIN btrans ON (billmaster.TrnasID = btrans.BILLTRANSID) INNER JOIN accountmaster AC_PARTY ON (billmaster.AcTrnasID = AC_PARTY.TrnasID) WHERE (billmaster.TrnasID = " & pbillid & ")  GROUP BY btrans.`BILLTRANSID` ORDER BY btrans.`TRNASID`;"
                            End If
                        Case Else
                            If pDATA_GET_TABLE = "CTRANS" Then
                                ' Default ctrans view gives one row per ctrans line, with the pcs
                                ' and qty left after linked btrans rows. The filter uses abs(pcs),
                                ' so a line with negative pieces is still listed, and it adds the
                                ' bill's account id as supp_id.
                                mySql = "select ac_party.trnasid as accode,ac_party.acname as ac_party, billmaster.bill as pbill,billmaster.destination, (ctrans.pcs-ifnull(sum(btrans.pcs),0)) as pcs, (ctrans.qty-ifnull(sum(btrans.qty),0)) as qty,ctrans.rate as acitemrate,ctrans.*,ifnull(transportermaster.trnsname,space(1)) as trnsname,billmaster.actrnasid as supp_id from billmaster inner join ctrans on (billmaster.trnasid = ctrans.billtransid) left join btrans on (ctrans.trnasid = btrans.uid and ctrans.itemcode=btrans.itemcode) left join accountmaster ac_party on (billmaster.actrnasid = ac_party.trnasid) left join transportermaster on (billmaster.tranportrcode = transportermaster.trnasid) where (billmaster.trnasid = " & pbillid & ") group by ctrans.trnasid having (abs(pcs)+qty>0) order by ctrans.trnasid;"
                            Else
                                ' Default btrans view lists every line of the bill without
                                ' subtracting anything, grouped by TRNASID only to give one row
                                ' per line.
                                mySql = "SELECT AC_PARTY.TrnasID AS ACCODE,AC_PARTY.AcName AS AC_PARTY, billmaster.Bill AS PBILL,billmaster.VoucherNo AS PUR_VOUCHER,billmaster.Destination, btrans.*,btrans.party_ch,btrans.rate as acitemrate FROM billmaster INNER JOIN btrans On (billmaster.TrnasID = btrans.BILLTRANSID) INNER JOIN accountmaster AC_PARTY On (billmaster.AcTrnasID = AC_PARTY.TrnasID) WHERE (billmaster.TrnasID = " & pbillid & ") GROUP BY btrans.`TRNASID`  ORDER BY btrans.`TRNASID`;"
                            End If
                    End Select
            End Select
            ' The adapter opens the connection if it is closed and restores its state after Fill,
            ' so callers may pass either an open or a closed connection.
            Using da As New MySqlDataAdapter(mySql, mysqlconn)
                da.Fill(dtbl_data)
            End Using
        Catch ex As Exception
            ' Errors are not rethrown; the caller can only tell failure from an empty result
            ' through whatever Exceptions does.
            Exceptions(ex.Message, "GetTrasactionItems")
        Finally
        End Try
        Return dtbl_data
    End Function

    ''' <summary>
    ''' Lists still-open inward lines of one item across every bill whose mnuAcTransID equals
    ''' pRefAc. Each inward line loses the PCS and QTY of btrans rows whose UID points at it. Only
    ''' lines with QTY above zero survive, even if pieces remain. Rows are ordered oldest bill date
    ''' first, then voucher number, and BILLDT is text formatted day/month/year.
    ''' </summary>
    Public Function GetTrasactionItems(pRefAc As Integer, pItemCode As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dtbl_data As New DataTable
        Dim mySql As String = ""
        Try
            mySql = "Select billmaster.TrnasID As PUR_BILL_ID,billmaster.VoucherNo As PUR_VOUCHER, billmaster.Bill As PBILL,CAST(DATE_FORMAT(billmaster.BillDate,'%d/%m/%Y') AS CHAR)  AS BILLDT,(INWARD.PCS - IFNULL(SUM(OUTWARD.PCS), 0)) AS PCS, (INWARD.QTY - IFNULL(SUM(OUTWARD.QTY), 0)) AS QTY, INWARD.TRNASID as UID,INWARD.* FROM billmaster INNER JOIN btrans INWARD ON (billmaster.TrnasID = INWARD.BILLTRANSID) LEFT OUTER JOIN btrans OUTWARD ON (INWARD.TRNASID = OUTWARD.UID) WHERE (billmaster.mnuAcTransID =" & pRefAc.ToString & ") AND (INWARD.`ITEMCODE`=" & pItemCode.ToString & ") GROUP BY INWARD.TRNASID HAVING (QTY>0) ORDER BY billmaster.`BillDate`,billmaster.`VoucherNo`;"
            Using da As New MySqlDataAdapter(mySql, mysqlconn)
                ' Reuses the connection's ConnectionTimeout, in seconds, as the command timeout,
                ' so long stock scans get the same allowance as connecting.
                da.SelectCommand.CommandTimeout = mysqlconn.ConnectionTimeout
                da.Fill(dtbl_data)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetTrasactionItems")
        Finally
        End Try
        Return dtbl_data
    End Function

    ''' <summary>
    ''' Same voucher-item idea, but consumption is read from ctrans, and QTY also subtracts SHORT.
    ''' For example, pQTY 50 with sQTY 30 and SHORT 5 leaves 15.
    ''' </summary>
    Public Function GetTrasactionItems_Ctarns(pbillid As Integer, pNature As String, psalebillid As Integer,
                      mysqlconn As MySqlConnection,
                      pDATA_GET_TABLE As String, ByVal pDATA_SAVE_TABLE As String) As DataTable
        Dim dtbl_data As New DataTable
        Dim mySql As String = ""
        Try
            Select Case pNature.ToUpper
                Case "BPBILL"
                    ' pDATA_GET_TABLE is inserted as the parent table name under the alias btrans.
                    ' The caller must therefore pass a table that has pPCS, pQTY, SRNO and the
                    ' other btrans columns used here.
                    mySql = "SELECT ifnull(accountmaster.AcName,space(1)) AS PARTY, ifnull(accountmaster.TrnasID, 0) As PARTY_ID,ifnull(partygrp.acname,space(1)) as PARTY_GROUP, billmaster.Bill AS PBILL, billmaster.VoucherNo AS PUR_VOUCHER, btrans.TRNASID AS UID,btrans.CUT,btrans.PER, btrans.`BILLTRANSID` AS PUR_BILL_ID, btrans.DESC1, (btrans.pPCS - ifnull(sum(btrans1.sPCS),0)) AS PCS, (btrans.pQTY - (IFNULL(sum(btrans1.sQTY),0)+IFNULL(sum(btrans1.SHORT),0))) as QTY, btrans.*, btrans.RATE AS RATE, btrans.RATE AS ACITEMRATE, btrans.AMOUNT AS AMOUNT, btrans.ITEMCODE FROM " & pDATA_GET_TABLE & " btrans LEFT JOIN billmaster ON (btrans.BILLTRANSID = billmaster.TrnasID) LEFT JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) LEFT JOIN accountmaster  partygrp ON (accountmaster.AcGrpID = partygrp.TrnasID) LEFT JOIN ctrans BTRANS1 ON (btrans.TRNASID = TRIM(btrans1.UID)) WHERE (btrans.BILLTRANSID = " & pbillid & ") group by btrans.TRNASID HAVING((PCS+QTY)>0) ORDER BY btrans.SRNO;"
                Case Else
                    ' Non-BPBILL natures balance ctrans against its own child rows, matched on
                    ' trimmed UID, and omit the party group column.
                    mySql = "SELECT ifnull(accountmaster.AcName,space(1)) AS PARTY, ifnull(accountmaster.TrnasID, 0) As PARTY_ID,billmaster.Bill AS PBILL, billmaster.VoucherNo AS PUR_VOUCHER, ctrans.TRNASID AS UID,ctrans.CUT,ctrans.PER, ctrans.`BILLTRANSID` AS PUR_BILL_ID, ctrans.DESC1, (ctrans.pPCS - ifnull(sum(ctrans1.sPCS),0)) AS PCS, (ctrans.pQTY - (IFNULL(sum(ctrans1.sQTY),0)+IFNULL(sum(ctrans1.SHORT),0))) as QTY, ctrans.*, ctrans.RATE AS RATE, ctrans.RATE AS ACITEMRATE, ctrans.AMOUNT AS AMOUNT, ctrans.ITEMCODE FROM ctrans LEFT JOIN billmaster ON (ctrans.BILLTRANSID = billmaster.TrnasID) LEFT JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) LEFT JOIN ctrans ctrans1 ON (ctrans.TRNASID = TRIM(ctrans1.UID)) WHERE (ctrans.BILLTRANSID = " & pbillid & ") group by ctrans.TRNASID HAVING((PCS+QTY)>0) ORDER BY ctrans.SRNO;"
            End Select

            Using da As New MySqlDataAdapter(mySql, mysqlconn)
                da.Fill(dtbl_data)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetTrasactionItems_Ctarns")
        Finally
        End Try
        Return dtbl_data
    End Function

#End Region

#Region "CHALLAN CLEARANCE"
    ''' <summary>
    ''' Marks challan challanid as cleared or not. The chosen query returns rows only while some
    ''' balance is left. Any row sets billmaster.takacleared to '0', and no rows sets it to '1'.
    ''' </summary>
    Public Sub ChallanClearance(challanid As Integer, mysqlconn As MySqlConnection, pNature As String, salechallan As Boolean, Optional ByVal pDATA_GET_TABLE As String = "")
        Dim RowCount As Integer = 0
        Dim MyDatareader As MySqlDataReader = Nothing
        Dim mySql As String = ""
        ' The query is chosen before the Try, so an exception here, such as a Nothing pNature,
        ' reaches the caller instead of Exceptions.
        Select Case pNature.ToUpper
            Case "BPBILL"
                If salechallan = False Then
                    ' Purchase side: for each btrans line of the challan, BAL is pPCS+pQTY minus
                    ' the summed sPCS+sSQTY of btrans rows linked by trimmed UID. For example, 10
                    ' pcs plus 0 qty, with 6 sold, gives BAL 4, so the challan stays open.
                    mySql = "SELECT IFNULL(BT_PUR.PPCS, 0) AS PUR_PCS, IFNULL(BT_PUR.PQTY, 0) AS PUR_QTY, SUM(IFNULL(BT_SALES.SPCS, 0)) AS SAL_PCS, SUM(IFNULL(BT_SALES.SQTY, 0)) AS SAL_QTY, ((IFNULL(BT_PUR.PPCS, 0) + IFNULL(BT_PUR.PQTY, 0)) - (SUM(IFNULL(BT_SALES.SPCS, 0)) + SUM(IFNULL(BT_SALES.SQTY, 0)))) AS BAL FROM btrans BT_PUR LEFT JOIN btrans BT_SALES ON (TRIM(BT_SALES.UID) = BT_PUR.TRNASID) WHERE (BT_PUR.BILLTRANSID = " & challanid & ") GROUP BY BT_PUR.TRNASID HAVING (BAL>0);"
                Else
                    ' With the default empty pDATA_GET_TABLE, btrans lines are balanced against
                    ' ctrans rows per line.
                    If pDATA_GET_TABLE.Trim.Length = 0 Then
                        mySql = "SELECT ((btrans.PCS+btrans.QTY) - (SUM(IFNULL(ctrans.PCS,0))+SUM(IFNULL(ctrans.QTY,0)))) AS BAL FROM `btrans` LEFT JOIN `ctrans` ON (TRIM(`ctrans`.`UID`) = `btrans`.`TRNASID`) WHERE (`btrans`.BILLTRANSID = " & challanid & ") GROUP BY btrans.TRNASID HAVING (BAL>0);"
                    Else
                        ' The ctrans side is pre-summed per uid in a derived table, so joining it
                        ' does not repeat parent rows. The whole challan is then reduced to one
                        ' BAL row, and shortage also counts as consumed.
                        mySql = "select (sum(parent.pcs)+sum(parent.qty))-(ifnull(sum(child.pcs),0)+ifnull(sum(child.qty),0)+ifnull(sum(child.short),0)) as bal from " & pDATA_GET_TABLE.ToLower & " parent Left Join (select ctrans.uid,sum(ctrans.pcs) as pcs, sum(ctrans.qty) as qty,sum(ctrans.short) as short from ctrans group by ctrans.uid) as child on (child.uid=parent.trnasid) where (parent.billtransid = " & challanid & ") group by parent.billtransid having (bal>0);"
                    End If
                End If
            Case Else
                ' For other natures, the challan's ctrans totals are reduced by the btrans totals
                ' whose PUR_BILL_ID is this challan. ON (1=1) attaches that single aggregate row.
                ' For example, ctrans pcs 10+5 and btrans pcs 12 give BPCS 3, so the row stays.
                mySql = "SELECT SUM(ctrans.PCS)-IFNULL(OTBLE.PCS,0) AS BPCS, SUM(ctrans.qty)-IFNULL(OTBLE.qty,0) AS BQTY FROM ctrans LEFT JOIN (select sum(btrans.pcs) as pcs,sum(btrans.qty) as qty from btrans where (btrans.PUR_BILL_ID=" & challanid & ") GROUP BY btrans.PUR_BILL_ID) OTBLE ON (1=1) where (ctrans.BILLTRANSID=" & challanid & ")  group by ctrans.BILLTRANSID having (ABS(BPCS)+BQTY>0);"
        End Select
        Try
            Using pcmd As New MySqlCommand(mySql, mysqlconn)
                ' Unlike the adapter, ExecuteReader does not open the connection, so this method
                ' needs mysqlconn already open.
                MyDatareader = pcmd.ExecuteReader()
                ' Only existence matters: the loop stops at the first row, since one open line is
                ' enough to keep the challan uncleared.
                If MyDatareader.HasRows Then
                    While MyDatareader.Read()
                        RowCount = 1
                        Exit While
                    End While
                Else
                    RowCount = 0
                End If
            End Using
            ' The reader is closed before ExecuteQuery runs, because a MySQL connection allows
            ' only one open reader at a time.
            If Not IsNothing(MyDatareader) Then MyDatareader.Close()

            If RowCount > 0 Then
                ExecuteQuery("update billmaster set takacleared='0' where trnasid=" & challanid & "; commit;", True, mysqlconn)
            Else
                ExecuteQuery("update billmaster set takacleared='1' where trnasid=" & challanid & "; commit;", True, mysqlconn)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ChallanClearance")
        Finally
            If Not IsNothing(MyDatareader) Then MyDatareader.Close()
        End Try
    End Sub
#End Region

#Region "ACCOUNT FTECH"
    ''' <summary>
    ''' Returns vouchers of one menu type and company whose summed debits and credits in garretra do
    ''' not cancel out. For example, dr 500 and cr 300 gives bal 200 and is kept, while dr 500 and
    ''' cr 500 is dropped. The menumaster columns default to 0 or a space when no menu row matches.
    ''' </summary>
    Public Function GetAccountEntries(menutype As Integer, coid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dtbl_data As New DataTable
        Dim mysql As String = "select garretra.bill as bill,garretra.voucherno as vhno,ifnull(sum(garretra.dramount),0) as dramt,ifnull(sum(garretra.cramount),0) as cramt, (ifnull(sum(garretra.dramount),0) - ifnull(sum(garretra.cramount),0)) as bal,garretra.billid as bilid,garretra.menutype as mnutype, garretra.companyid as coid,ifnull(menumaster.trnasid, 0) as mnuid, garretra.acyear, garretra.acdate, ifnull(menumaster.menudesc, space(1)) as mnudesc, ifnull(menumaster.parantmenu, space(1)) as mnuparant,ifnull(menumaster.templateid,0) as ept_id from garretra left join menumaster on (garretra.menutype = menumaster.menutype) where (garretra.menutype = " & menutype & ") and (garretra.companyid =" & coid & ") group by garretra.voucherno,garretra.billid,garretra.menutype having (bal<>0) order by garretra.voucherno,garretra.acdate;"
        Try
            Using AdapterFillEmployee As New MySqlDataAdapter(mysql, mysqlconn)
                AdapterFillEmployee.Fill(dtbl_data)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountEntries")
        End Try
        Return dtbl_data
    End Function
#End Region

    ''' <summary>
    ''' Finds bills with this bill number for one company, supplier menu account and customer. Only
    ''' menu types 10000 to 10099 with Upd '0' are included, and each bill gets its total pieces and
    ''' quantity. Bills without btrans rows are excluded by the inner join.
    ''' </summary>
    Public Function SearchBillAG(pbill As String, pcust As Integer, psupp As Integer, pcoid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dtbl_data As New DataTable
        Dim mySql As String = "SELECT billmaster.CoID,billmaster.TrnasID as BILLID,billmaster.Bill AS BILL,billmaster.BillDate AS B_DATE,billmaster.terms AS TERMS, billmaster.NetAmount AS NET_AMT,billmaster.Remarks AS BILLRMK,billmaster.terms as BILL_TERMS,SUM(btrans.PCS) AS TOT_PCS,SUM(btrans.QTY) AS TOT_QTY FROM billmaster INNER JOIN `btrans` ON (billmaster.TrnasID = `btrans`.BILLTRANSID) WHERE billmaster.Bill = @bill AND billmaster.CoID =" & pcoid & " AND billmaster.mnuAcTransID =" & psupp & " AND  billmaster.AcTrnasID =" & pcust & " AND billmaster.MenuType BETWEEN 10000 AND 10099 AND billmaster.Upd = '0' GROUP BY billmaster.TrnasID;"
        Try
            Using AdapterFillEmployee As New MySqlDataAdapter(mySql, mysqlconn)
                ' The bill number is passed as a parameter, with Nothing turned into an empty
                ' string. The numeric filters are written into the text directly.
                AdapterFillEmployee.SelectCommand.Parameters.AddWithValue("@bill", If(pbill, ""))
                AdapterFillEmployee.Fill(dtbl_data)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SearchBillAG")
        End Try
        Return dtbl_data
    End Function

#Region "PAYROLL"
    ''' <summary>
    ''' All payroll categories, sorted by category name.
    ''' </summary>
    Public Function GetCategories(mysqlconn As MySqlConnection) As DataTable
        Dim dtbl_data As New DataTable
        Dim mysql As String = "SELECT * FROM  prol_catog ORDER BY catog;"
        Try
            Using AdapterFillEmployee As New MySqlDataAdapter(mysql, mysqlconn)
                AdapterFillEmployee.Fill(dtbl_data)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetCategories-PAYROLL")
        Finally
        End Try
        Return dtbl_data
    End Function

    Public Function GetDesignations(mysqlconn As MySqlConnection) As DataTable
        Dim dtbl_data As New DataTable
        ' Designations with their category name. The inner join leaves out any designation whose
        ' catog_id has no category row.
        Dim mysql As String = "SELECT prol_desig.TrnasID,prol_desig.desig,prol_catog.catog FROM prol_desig INNER JOIN prol_catog ON (prol_desig.catog_id = prol_catog.TrnasID) ORDER BY prol_desig.desig;"
        Try
            Using AdapterFillEmployee As New MySqlDataAdapter(mysql, mysqlconn)
                AdapterFillEmployee.Fill(dtbl_data)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetDesignations-PAYROLL : Construction 1")
        Finally
        End Try
        Return dtbl_data
    End Function

    Public Function GetDesignations(pcatogid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dtbl_data As New DataTable
        ' Designations of one category only, sorted by name. A category with none returns an empty
        ' table.
        Dim mysql As String = "SELECT * FROM prol_desig WHERE (catog_id=" & pcatogid & ") ORDER BY desig;"
        Try
            Using AdapterFillEmployee As New MySqlDataAdapter(mysql, mysqlconn)
                AdapterFillEmployee.Fill(dtbl_data)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetDesignations-PAYROLL : Construction 2")
        Finally
        End Try
        Return dtbl_data
    End Function

    ''' <summary>
    ''' Returns a DataSet with two tables, "Banks" and "Branches", each a sorted distinct list taken
    ''' from prol_others.
    ''' </summary>
    Public Function GetBanksAndBranches(mysqlconn As MySqlConnection) As DataSet
        Dim dtset_data As New DataSet
        Dim dtbl_data As New DataTable("Banks")
        Dim dtbl_branch As New DataTable("Branches")
        Dim mysql As String = "SELECT DISTINCT bank FROM prol_others ORDER BY bank;"
        Try
            Using AdapterFillEmployee As New MySqlDataAdapter(mysql, mysqlconn)
                AdapterFillEmployee.Fill(dtbl_data)
            End Using

            mysql = "SELECT DISTINCT branch FROM prol_others ORDER BY branch;"
            Using AdapterFillEmployee As New MySqlDataAdapter(mysql, mysqlconn)
                AdapterFillEmployee.Fill(dtbl_branch)
            End Using
            ' Tables are added only after both fills succeed, so if either query fails the DataSet
            ' comes back with no tables.
            dtset_data.Tables.Add(dtbl_data)
            dtset_data.Tables.Add(dtbl_branch)
        Catch ex As Exception
            Exceptions(ex.Message, "GetBanksAndBranches-PAYROLL")
        Finally
        End Try
        Return dtset_data
    End Function
#End Region

#Region "ERP FETCH"
#End Region

End Class
