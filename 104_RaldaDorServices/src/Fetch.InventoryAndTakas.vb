' Reads inventory, order and taka records from MySQL into DataTables. Each public function builds
' one SELECT, runs it through a MySqlDataAdapter on the caller's connection and returns the table.
' Any exception is handed to Exceptions with a label, and the table is still returned, so callers
' receive rows or an empty table rather than an exception. In the takas table, rows of one stage
' point back to a parent row's takarow, mostly through contakarow. The pending and lot queries
' subtract the sums of those child rows from the parent's quantities to show what is still open.
' String filters are bound as parameters, while integer ids are joined into the SQL text.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core

Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "Inventory"
    ''' <summary>
    ''' Returns one row per line of a slip by joining the recdtrn header to its recdtrn_trans lines.
    ''' accountmaster is joined twice: once for the menu account (MainAc) and once, aliased party,
    ''' for the party account. The INNER JOINs drop a slip that has no lines or whose accounts are
    ''' missing. Rows come back in SrNo order, so the lines keep their entry sequence.
    ''' </summary>
    Public Function GetShrtSlipEntries(ByVal slipno As String, ByVal menuType As Integer, ByVal coid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = "" & _
                            "SELECT recdtrn.TrnasID AS trid,recdtrn.TransDate,recdtrn.VoucherNo,recdtrn.SlipNo," & _
                            "accountmaster.AcName AS MainAc, accountmaster.TrnasID AS MainAcid,party.TrnasID AS partyid," & _
                            "party.AcName AS party,recdtrn.Amount, recdtrn_trans.Remarks,recdtrn_trans.CrAmount,recdtrn_trans.DrAmount," & _
                            "recdtrn_trans.BillNo, recdtrn_trans.bankname,recdtrn_trans.SrNo, " & _
                            " recdtrn_trans.BillID as billid,recdtrn_trans.BillOrChqDate as chqdate,recdtrn_trans.BillOrCheqNo as chqno" & _
                            " FROM recdtrn INNER JOIN recdtrn_trans ON (recdtrn.TrnasID = recdtrn_trans.SlipID)" & _
                            " INNER JOIN accountmaster ON (recdtrn.mnuAcTransID = accountmaster.TrnasID) " & _
                            "INNER JOIN accountmaster party ON (recdtrn.AcTransID = party.TrnasID)" & _
                            " WHERE (recdtrn.SlipNo = @slipno) AND (recdtrn.mnuType = " & menuType & ") AND (recdtrn.CompanyID = " & coid & ") ORDER BY recdtrn_trans.SrNo;"
        Try
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                ' A Nothing slip number is bound as an empty string, so the parameter is always
                ' present; such a call matches only slips whose SlipNo is empty.
                GetRecords.SelectCommand.Parameters.AddWithValue("@slipno", If(slipno, ""))
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            ' Fill runs inside the Try, so after a failure the returned table holds whatever rows
            ' it had at that point, which may be none.
            Exceptions(ex.Message, "GetShrtSlipEntries")
        Finally

        End Try
        Return tTable
    End Function
    ''' <summary>
    ''' Returns the remark column of the accountmaster row whose TrnasID is bankid. The result is an
    ''' empty string when no row matches, when remark is NULL or when the query fails. If several
    ''' rows were read, the last non-NULL value would be the one returned.
    ''' </summary>
    Public Function GetBankAccountNo(ByVal bankid As Integer, ByVal mysqlconn As MySqlConnection) As String
        Dim bACno As String = ""
        ' Declared before the Try so that the Finally block can still reach it after a failure.
        Dim GetValues As MySqlDataReader = Nothing
        Try
            Using CmdToGetValue As New MySqlCommand("SELECT remark FROM accountmaster WHERE TrnasID=" & bankid & ";", mysqlconn)
                GetValues = CmdToGetValue.ExecuteReader()
            End Using
            While GetValues.Read()
                If Not GetValues.IsDBNull(0) Then
                    bACno = CStr(GetValues.Item(0))
                End If
            End While
        Catch ex As Exception
            Exceptions(ex.Message, "GetBankAccountNo")
        Finally
            ' The reader is closed whether reading succeeded or not. The Nothing check covers the
            ' case where ExecuteReader threw before a reader existed.
            If (Not IsNothing(GetValues)) Then
                Call GetValues.Close()
            End If
        End Try
        Return bACno
    End Function
    ''' <summary>
    ''' Lists the bills for the company under the reference account whose takacleared flag is '0',
    ''' together with party name, party code and menu description, ordered by bill date and then
    ''' voucher number. When pREFERENCE_ACCOUNT is left at its default of 0, only bills whose
    ''' mnuAcTransID is 0 match.
    ''' </summary>
    Public Function GetSaleOrderVouchers(ByVal pcompanyid As Integer, ByVal mysqlconn As MySqlConnection, ByVal DesignWise As Boolean, ByVal partyid As Integer, Optional pREFERENCE_ACCOUNT As Integer = 0) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        tQuery = "" & _
               "SELECT billmaster.Bill AS Challan,billmaster.BillDate AS Ch_Date,accountmaster.AcName AS Party, " & _
               "accountmaster.accode AS Party_Code,menumaster.MenuDesc AS Menu,billmaster.TrnasID, " & _
               "billmaster.takacleared AS cleared " & _
               "FROM billmaster INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID)" & _
               "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " & _
               "WHERE (billmaster.mnuAcTransID=" & pREFERENCE_ACCOUNT.ToString() & ") " & _
               "AND (billmaster.CoID =" & pcompanyid & ")  AND (billmaster.takacleared='0') ORDER BY billmaster.BillDate,billmaster.VoucherNo;"
        Try
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetSaleOrderVouchers")
        Finally

        End Try
        Return tTable
    End Function
    Public Function GetSaleOrderItems(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection, ByVal pDesignWise As Boolean) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        Try
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetSaleOrderItems")
        Finally

        End Try
        Return tTable
    End Function
    ''' <summary>
    ''' Fetches a bill header by bill number and reference account, with every billmaster column
    ''' plus the party name. The broker, transporter and haste descriptions come through LEFT JOINs
    ''' wrapped in IFNULL. A missing broker therefore gives a single-space name and BROKER_ID 0
    ''' instead of DBNull, and the same single-space default applies to TRANSP and HASTE.
    ''' </summary>
    Public Function GetPackingSlipMaster(ByVal porderno As String, ByVal pcompanyid As Integer, ByVal mysqlconn As MySqlConnection, ByVal refacc As Integer) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = "SELECT accountmaster.AcName,billmaster.*,IFNULL(BROKER.AcName, SPACE(1)) AS BROKER," & _
               "IFNULL(BROKER.TrnasID, 0) AS BROKER_ID, IFNULL(`transportermaster`.TrnsName, SPACE(1)) AS TRANSP," & _
               "IFNULL(`hastemaster`.HasteDesc, SPACE(1)) AS HASTE FROM billmaster INNER JOIN accountmaster " & _
               "ON (billmaster.AcTrnasID = accountmaster.TrnasID) LEFT JOIN accountmaster BROKER " & _
               "ON (billmaster.BrokerCode = BROKER.TrnasID) LEFT JOIN `transportermaster` ON (billmaster.TranportrCode = `transportermaster`.TrnasID) " & _
               "LEFT JOIN `hastemaster` ON (billmaster.HasteCode = `hastemaster`.TrnasID) WHERE (billmaster.Bill =@orderno) AND (billmaster.mnuAcTransID = " & refacc & ");"
        Try
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                ' A Nothing order number is bound as an empty string, so the parameter is always
                ' present.
                GetRecords.SelectCommand.Parameters.AddWithValue("@orderno", If(porderno, ""))
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetPackingSlipMaster")
        End Try
        Return tTable
    End Function
    ''' <summary>
    ''' For each ctrans line of the given order (BILLTRANSID = ptransid), returns the remaining PCS
    ''' and QTY: the order amount minus the amounts of challan rows whose UID points at that line.
    ''' GROUP BY on the order's TRNASID gives one row per order line. With no challan row, IFNULL
    ''' turns the missing sum into 0, so an order line of 100 reports 100. With one challan row of
    ''' 30, it reports 70.
    ''' </summary>
    Public Function GetPackingSlipTrans(ByVal ptransid As Integer, ByVal mysqlconn As MySqlConnection, ByVal MegeItemCode As Boolean) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        tQuery = "SELECT " & _
                    " IFNULL(SUM(ORDERS.`PCS`),0)-IFNULL(SUM(CHALLAN.`PCS`),0) AS PCS," & _
                    " IFNULL(SUM(ORDERS.`QTY`),0)-IFNULL(SUM(CHALLAN.`QTY`),0) AS QTY," & _
                    " ORDERS.`BILLTRANSID` AS PUR_BILL_ID,ORDERS.TRNASID AS UID, " & _
                        IIf(MegeItemCode, " CONCAT(ORDERS.DESC1,'#',ORDERS.ITCODE) AS DESC1, ", "") & _
                    "ORDERS.RATE as ACITEMRATE,ORDERS.* FROM `ctrans` ORDERS " & _
                    "LEFT OUTER JOIN `ctrans` CHALLAN ON (ORDERS.TRNASID = CHALLAN.UID) " & _
                    "WHERE (ORDERS.BILLTRANSID = " & ptransid.ToString() & ") GROUP BY ORDERS.`TRNASID`  " & _
                    "ORDER BY ORDERS.`TRNASID`;"
        Try
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetPackingSlipTrans")
        End Try
        Return tTable
    End Function
#End Region

#Region "Taka Item"
    ''' <summary>
    ''' Lists the purchase taka rows (trtype GPUR) of one bill and labels each row in CTYPE by where
    ''' it went next. The label is INWARD if a GINW row has a UID equal to its takarow, otherwise
    ''' OUTWARD if a GOUT row does, otherwise PURCHASE. The CASE tests the GINW join first, so
    ''' INWARD wins when both kinds exist. DISTINCT removes the repeated rows that arise when
    ''' several child rows match the same takarow.
    ''' </summary>
    Public Function GetPurchasedTakas(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        Try
            tQuery = "SELECT DISTINCT A.* ,CASE WHEN IFNULL(C.`takarow`,0) <> 0 " &
                     "THEN 'INWARD' WHEN IFNULL(B.`takarow`,0) <> 0 THEN 'OUTWARD' " &
                     "ELSE 'PURCHASE' END CTYPE FROM `takas` A LEFT JOIN `takas` B ON A.`takarow` = IFNULL(B.UID,0) " &
                     "AND B.`trtype` = 'GOUT' LEFT JOIN `takas` C ON A.`takarow` = IFNULL(C.UID,0) AND C.`trtype` = 'GINW' WHERE (A.`billid`=" & pbillid & ") AND (A.`trtype` = 'GPUR');"
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetPurchasedTakas")
        End Try
        Return tTable
    End Function
    ''' <summary>
    ''' Returns every taka row of the bill, whatever its trtype, in takarow order. ubillid is
    ''' aliased as PUR_BILL_ID and contakarow as uid, so the link columns are exposed under those
    ''' names.
    ''' </summary>
    Public Function GetOutwardTakas(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        Try
            tQuery = "SELECT out_taka.trnasid,out_taka.trtype,out_taka.takarow,out_taka.ubillid AS PUR_BILL_ID," & _
                      " out_taka.contakarow AS uid,out_taka.taka,out_taka.itemcode,out_taka.billid," & _
                      " out_taka.lotno,out_taka.dpcs,out_taka.dqty,out_taka.cpcs,out_taka.cqty,out_taka.ppcs," & _
                      " out_taka.pqty,out_taka.spcs,out_taka.sqty,out_taka.pcs,out_taka.qty,out_taka.SHORT," & _
                      " out_taka.SHRT_PER,out_taka.rate,out_taka.amount,out_taka.tp,out_taka.WEIGHT,out_taka.CHKMTRS," & _
                      " out_taka.CHKKG,out_taka.MTRSDIFF,out_taka.KGDIFF,out_taka.WASTE " & _
                      "FROM takas out_taka " & _
                      "WHERE (out_taka.billid = " & pbillid & ") ORDER BY takarow;"
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetPurchasedTakas")
        End Try
        Return tTable
    End Function
    ''' <summary>
    ''' Returns the same taka rows of a bill as the outward query, with cpcs and cqty aliased as
    ''' conpcs and conqty. It adds tp_desc, pchaln and bsrno, and all column names come back in
    ''' lower case.
    ''' </summary>
    Public Function GetInwardTakas(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        Try
            tQuery = "select out_taka.trnasid,out_taka.trtype,out_taka.takarow,out_taka.ubillid as pur_bill_id," & _
                    " out_taka.contakarow as uid,out_taka.taka,out_taka.itemcode,out_taka.billid," & _
                    " out_taka.lotno,out_taka.dpcs,out_taka.dqty,out_taka.ppcs," & _
                    " out_taka.`cpcs` as conpcs, out_taka.`cqty` as conqty, out_taka.pqty,out_taka.spcs,out_taka.sqty,out_taka.pcs,out_taka.qty,out_taka.short," & _
                    " out_taka.shrt_per,out_taka.rate,out_taka.amount,out_taka.tp,out_taka.weight,out_taka.chkmtrs," & _
                    " out_taka.chkkg,out_taka.mtrsdiff,out_taka.kgdiff,out_taka.waste,out_taka.tp_desc,out_taka.pchaln,out_taka.bsrno" & _
                    " from takas out_taka " & _
                    "where (out_taka.billid = " & pbillid & ") order by takarow;"
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetInwardTakas")
        End Try
        Return tTable
    End Function
    ''' <summary>
    ''' Returns the btrans lines of bills that match the given mill account (AcTrnasID), reference
    ''' account and company and whose LOTNO equals the lot. A Nothing lot is bound as an empty
    ''' string and so matches only lines with an empty lot number.
    ''' </summary>
    Public Function GetLOTEntriesFromBTRANS(ByVal pLOT As String, ByVal pCompanyid As Integer, ByVal prefacid As Integer, ByVal pmillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        Try
            tQuery = "SELECT btrans.* FROM `billmaster` INNER JOIN `btrans` ON (`billmaster`.TrnasID = `btrans`.BILLTRANSID)" & _
                     " WHERE (`billmaster`.AcTrnasID =" & pmillid & ") AND (`billmaster`.`mnuAcTransID` =" & prefacid & ")" & _
                     " AND (`billmaster`.`CoID`=" & pCompanyid & ") and (`btrans`.LOTNO = @lotno);"
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                GetRecords.SelectCommand.Parameters.AddWithValue("@lotno", If(pLOT, ""))
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetLOTEntriesFromBTRANS")
        Finally

        End Try
        Return tTable
    End Function
    ''' <summary>
    ''' For the purchase bill with the given voucher number, lists each purchase taka with what
    ''' remains after outward takas on other bills. pcs and qty are the purchase amounts minus the
    ''' sums of rows whose contakarow is the purchase takarow. Rows on poutbillid are excluded, so
    ''' the bill being edited does not count against itself. EX carries poutbillid when that bill
    ''' already uses the taka, and 0 otherwise. Example: a taka of 5 pcs and 50 qty with 2 pcs and
    ''' 20 qty out elsewhere gives 3 and 30. If 5 and 50 have gone out, the HAVING clause drops the
    ''' row.
    ''' </summary>
    Public Function GetPendingTakaItems(ByVal pVoucher As Integer, ByVal pCompanyid As Integer, ByVal prefacid As Integer, ByVal poutbillid As Integer, ByVal mysqlconn As MySqlConnection, ByVal pLotNo As String) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        Dim tQueryTakas As String = ""
        Try
            pLotNo = ""
            tQuery = "SELECT accountmaster.AcName AS Party,btrans.DESC1 itemname,itemmaster.ITEMNAME desc1,billmaster.VoucherNo AS PUR_VOUCHER," & _
                    " billmaster.TrnasID AS PUR_BILL_ID,billmaster.Bill AS PBILL,billmaster.checker,billmaster.godown," & _
                    " IFNULL(PURCHASE.pcs, 0) - IFNULL(SUM(OUTWARD.pcs), 0) AS pcs," & _
                    " IFNULL(PURCHASE.qty, 0) - IFNULL(SUM(OUTWARD.qty), 0) AS qty, PURCHASE.RATE,PURCHASE.RATE AS ACITEMRATE," & _
                    "PURCHASE.itemcode AS ITEMCODE,PURCHASE.uid,PURCHASE.takarow,PURCHASE.WTSHRT, IFNULL(EXISTED.`billid`,0) AS EX FROM " & _
                    "billmaster INNER JOIN takas PURCHASE ON (billmaster.TrnasID = PURCHASE.billid) " & _
                    "LEFT JOIN takas OUTWARD ON (OUTWARD.contakarow = PURCHASE.takarow) " & _
                    "AND (OUTWARD.`billid`<>" & poutbillid & ") LEFT JOIN takas EXISTED " & _
                    "ON (EXISTED.contakarow = PURCHASE.takarow) AND (EXISTED.`billid`=" & poutbillid & ") " & _
                    "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID)" & _
                    " INNER JOIN itemmaster ON (PURCHASE.itemcode = itemmaster.TRNASID) " & _
                    "INNER JOIN `btrans` ON (billmaster.TrnasID = `btrans`.BILLTRANSID)" & _
                    "WHERE " & IIf(pLotNo.Trim.Length = 0, "", "(btrans.lotno='" & pLotNo & "') and ") & " (billmaster.VoucherNo =" & pVoucher & ") AND (billmaster.CoID = " & pCompanyid & ") " & _
                    "AND (billmaster.mnuAcTransID =" & prefacid & ") " & _
                    "GROUP BY PURCHASE.takarow HAVING (pcs+qty) <> 0;"
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            ' Any query error is handed to Exceptions under this label, and the table is still
            ' returned.
            Exceptions(ex.Message, "GetPeningTakaItems")
        Finally

        End Try
        Return tTable
    End Function
    ''' <summary>
    ''' Works like the pending query above, but selects the purchase bill by its TrnasID and
    ''' compares the purchase row's ppcs and pqty with the summed spcs and sqty of rows pointing to
    ''' it from bills other than poutbillid. Rows on poutbillid are left out so the bill being
    ''' edited is not counted. There is no EX column. Example: ppcs 8 with 3 spcs on other bills
    ''' gives pcs 5. A row whose remaining pcs and qty add to zero is dropped.
    ''' </summary>
    Public Function CheckPendingOutTakas(ByVal pbillid As Integer, ByVal pCompanyid As Integer, ByVal prefacid As Integer, ByVal poutbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        Dim tQueryTakas As String = ""
        Try
            tQuery = "SELECT accountmaster.AcName AS Party,btrans.DESC1,itemmaster.ITEMNAME,billmaster.VoucherNo AS PUR_VOUCHER," & _
                    " billmaster.TrnasID AS PUR_BILL_ID,billmaster.Bill AS PBILL,billmaster.checker,billmaster.godown," & _
                    " IFNULL(PURCHASE.ppcs, 0) - IFNULL(SUM(OUTWARD.spcs), 0) AS pcs," & _
                    " IFNULL(PURCHASE.pqty, 0) - IFNULL(SUM(OUTWARD.sqty), 0) AS qty, PURCHASE.RATE,PURCHASE.RATE AS ACITEMRATE," & _
                    "PURCHASE.itemcode AS ITEMCODE,PURCHASE.uid,PURCHASE.takarow FROM " & _
                    "billmaster INNER JOIN takas PURCHASE ON (billmaster.TrnasID = PURCHASE.billid) " & _
                    "LEFT JOIN takas OUTWARD ON (OUTWARD.contakarow = PURCHASE.takarow) " & _
                    "AND (OUTWARD.`billid`<>" & poutbillid & ") INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID)" & _
                    " INNER JOIN itemmaster ON (PURCHASE.itemcode = itemmaster.TRNASID) " & _
                    "INNER JOIN `btrans` ON (billmaster.TrnasID = `btrans`.BILLTRANSID)" & _
                    "WHERE (billmaster.TRNASID =" & pbillid & ") AND (billmaster.CoID = " & pCompanyid & ") " & _
                    "AND (billmaster.mnuAcTransID =" & prefacid & ") GROUP BY PURCHASE.takarow HAVING (pcs+qty) <> 0;"
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetPeningTakaItems")
        Finally

        End Try
        Return tTable
    End Function
    ''' <summary>
    ''' Returns one row per bill (grouped on billmaster.trnasid) for the given mill, reference
    ''' account and company, but only for bills with at least one btrans line whose trimmed lot
    ''' number is non-empty. The desc1, lotno and taka values shown come from one of that bill's
    ''' btrans lines.
    ''' </summary>
    Public Function GetLOTs(ByVal pmillid As Integer, ByVal prefac As Integer, ByVal pcoid As Integer, ByVal poutbillid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal CheckClear As Boolean = True) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        Try
            tQuery = "select btrans.party as acname,billmaster.trnasid as outbillid,billmaster.voucherno," & _
                            " billmaster.bill,billmaster.billdate,btrans.desc1,btrans.lotno,btrans.taka" & _
                            " from billmaster inner join btrans on (billmaster.trnasid=btrans.billtransid)" & _
                            " left join accountmaster on (billmaster.actrnasid = accountmaster.trnasid) where" & _
                            " (billmaster.actrnasid =" & pmillid & _
                            ") And (billmaster.mnuactransid =" & prefac & ") And " & _
                            " (billmaster.coid = " & pcoid & ") And (length(trim(btrans.lotno)) >= 1) " & IIf(CheckClear, "and (billmaster.takacleared='0') ", "") & " group by billmaster.trnasid;"
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetLOTs")
        Finally

        End Try
        Return tTable
    End Function
    ''' <summary>
    ''' For a lot, mill and company, lists the taka rows of the chosen trtype with dpcs and dqty
    ''' reduced by the cpcs and cqty already received against them on bills other than inwardid. The
    ''' INWARDTAKA subquery brings in the row already saved on inwardid, so its values fill the
    ''' remaining columns. When no saved row exists, CPCS, CQTY and PCS fall back to the remaining
    ''' amount, and the other columns fall back to 0 or an empty string. Example: dpcs 10 with 4
    ''' received elsewhere gives dpcs 6, and CPCS and PCS are also 6 when no saved row exists.
    ''' </summary>
    Public Function GetLOTTAKAs(ByVal pLOTNO As String, ByVal pmillid As Integer, ByVal pcoid As Integer, ByVal inwardid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal GreyPurchase As Boolean = False) As DataTable
        Dim tTable As DataTable = New DataTable
        Dim tQuery As String = ""
        Try
            tQuery = "SELECT IFNULL(OUTWARD.dpcs, 0) - IFNULL(SUM(INWARD.cpcs), 0) " &
                    "AS dpcs,IFNULL(OUTWARD.dqty, 0) - IFNULL(SUM(INWARD.cqty), 0) AS dqty," &
                    " OUTWARD.trnasid,OUTWARD.trtype,OUTWARD.takarow,OUTWARD.ubillid,OUTWARD.uid" &
                    ",OUTWARD.contakarow,OUTWARD.taka, OUTWARD.itemcode,OUTWARD.billid," &
                    "OUTWARD.lotno,OUTWARD.spcs,OUTWARD.sqty,OUTWARD.tp,OUTWARD.WASTE,OUTWARD.WEIGHT," &
                    "IFNULL(INWARDTAKA.cpcs,(IFNULL(OUTWARD.dpcs, 0) - " &
                    "IFNULL(SUM(INWARD.cpcs), 0))) AS CPCS," &
                    "IFNULL(INWARDTAKA.cqty,(IFNULL(OUTWARD.dqty, 0) - " &
                    "IFNULL(SUM(INWARD.cqty), 0))) AS CQTY,IFNULL(INWARDTAKA.pPCS,0) AS PPCS," &
                    "IFNULL(INWARDTAKA.pQTY,0) AS PQTY," &
                    "IFNULL(INWARDTAKA.PCS,IFNULL(INWARDTAKA.cpcs,(IFNULL(OUTWARD.dpcs, 0) - " &
                    "IFNULL(SUM(INWARD.cpcs), 0)))) AS PCS," &
                    "IFNULL(INWARDTAKA.QTY,0) AS QTY,IFNULL(INWARDTAKA.SHORT,0) AS SHORT," &
                    "IFNULL(INWARDTAKA.SHRT_PER,0) AS SHRT_PER,IFNULL(INWARDTAKA.RATE,0) AS RATE," &
                    "IFNULL(INWARDTAKA.AMOUNT,0) AS AMOUNT,IFNULL(INWARDTAKA.WEIGHT,0) AS WEIGHT,IFNULL(INWARDTAKA.CHKMTRS,0) AS CHKMTRS," &
                    "IFNULL(INWARDTAKA.CHKKG,0) AS CHKKG,IFNULL(INWARDTAKA.MTRSDIFF,0) AS MTRSDIFF,IFNULL(INWARDTAKA.KGDIFF,0) AS KGDIFF," &
                    "IFNULL(INWARDTAKA.WASTE,0) AS WASTE,IFNULL(INWARDTAKA.TP_DESC,'') as TP_DESC,IFNULL(INWARDTAKA.PCHALN,'') as PCHALN,IFNULL(INWARDTAKA.BSRNO,0) as BSRNO, billmaster.Challn as jchallan,btrans.desg_type,btrans.party_ch FROM " &
                    "billmaster inner join btrans on (billmaster.trnasid = btrans.billtransid and btrans.srno=1) INNER JOIN " &
                    "takas OUTWARD ON (billmaster.TrnasID = OUTWARD.billid) " &
                    "LEFT  JOIN takas INWARD ON (INWARD.contakarow = OUTWARD.takarow)" &
                    " And (INWARD.billid <>" & inwardid & ") LEFT JOIN (select * from takas where takas.`billid`=" & inwardid & ") INWARDTAKA ON " &
                    "(INWARDTAKA.contakarow=OUTWARD.takarow) WHERE" &
                    " (billmaster.CoID =" & pcoid & ") And  (billmaster.AcTrnasID =" & pmillid & ") And" &
                    "  (OUTWARD.lotno = @lotno) AND  " & IIf(GreyPurchase, "(OUTWARD.trtype = 'GPUR')", "(OUTWARD.trtype = 'GOUT')") &
                    " GROUP BY OUTWARD.takarow HAVING (dpcs + dqty) <>0 ORDER BY takarow;"
            Using GetRecords As New MySqlDataAdapter(tQuery, mysqlconn)
                ' A Nothing lot number is bound as an empty string, so the parameter is always
                ' present.
                GetRecords.SelectCommand.Parameters.AddWithValue("@lotno", If(pLOTNO, ""))
                GetRecords.Fill(tTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetLOTTAKAs")
        End Try
        Return tTable
    End Function
#End Region
End Class
