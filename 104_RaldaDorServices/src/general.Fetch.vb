' Builds and runs SQL that lists billmaster bills still pending against a reference account or
' sale bill, and returns them as a DataTable. GetPendingVouchers picks one of four queries using
' the entry table name, the first three letters of the nature, and, for non-AGE ctrans entries,
' the menu type that GetMenuTypeFromMenuRefAccount finds for the reference account. Each query
' joins the same party, menu, transporter, broker, delivery and haste tables. Most of them union
' open bills with bills already linked to the sale bill through ctrans.PUR_BILL_ID. Both methods
' use the caller's MySqlConnection and report errors through Exceptions instead of rethrowing.
Imports MySql.Data.MySqlClient
Partial Public Class Fetch
    Inherits ObjectDisposeClass


    ''' <summary>
    ''' Gets all the pending vouchers list for Sale.
    ''' </summary>
    ''' <param name="prefacid">Is sale Ac id  including celaring)</param>
    ''' <param name="pcompanyid">check current coid</param>

    Public Function GetPendingVouchers(ByVal prefacid As Integer, ByVal pcompanyid As Integer, ByVal pNature As String, ByVal psalebillid As Integer, ByVal mysqlconn As MySqlConnection, ByVal ENRTY_TAKING_TBLE As String, ByVal paramter As String, Optional ByVal PartyID As Integer = 0, Optional ByVal subbrokerid As Integer = 0) As DataTable
        ' Starts empty and is returned even when building or filling the query fails, so callers
        ' get an empty or partly filled table rather than Nothing.
        Dim dt As New DataTable
        Dim pQuery As String = ""
        ' Set only in the AGE branch. It decides whether prefacid is matched against the party
        ' column AcTrnasID or against mnuAcTransID.
        Dim pcr_dr_nature As ACCOUNTTRTYPES
        ' Stays 0 outside the non-AGE ctrans branch. A lookup that finds no row also yields 0,
        ' which falls to Case Else.
        Dim refrence_acid_menutype As Integer = 0
        Try
            ' Matched case-insensitively, so "ctrans" and "CTrans" both take this branch. Any
            ' other table name takes the single query at the end, which has no UNION.
            If ENRTY_TAKING_TBLE.ToUpper = "CTRANS" Then
                ' Only the first three characters count, case-insensitively. For example "Agent"
                ' and "AGE-X" both match, while a nature of "AG" does not.
                If Mid(pNature, 1, 3).ToUpper = "AGE" Then
                    'Get refrence newaccount(creditor/debitor) account transaction type

                    If prefacid > 0 Then
                        ' Asked only for a positive account id. Zero or negative ids skip the
                        ' lookup and drop the account filter entirely.
                        pcr_dr_nature = GetAccountTransactionType(prefacid, mysqlconn)
                    Else
                        ' NONE is never CREDITORS. If prefacid were positive it would go to
                        ' mnuAcTransID, but here prefacid is not positive, so no account clause is
                        ' added at all.
                        pcr_dr_nature = ACCOUNTTRTYPES.NONE
                    End If

                    ' The first half takes open MenuType 2201 bills (takacleared = '0') for the
                    ' company. When subbrokerid > 0 no account clause is added. Otherwise, a
                    ' positive prefacid adds AcTrnasID = prefacid for CREDITORS and mnuAcTransID =
                    ' prefacid for any other type. Example: prefacid 57, CREDITORS, subbrokerid 0
                    ' gives " AND (billmaster.AcTrnasID = 57)". The second half adds bills linked
                    ' to psalebillid through ctrans, whatever their cleared flag. GROUP BY
                    ' collapses multiple ctrans rows per bill, and UNION drops rows repeated
                    ' across halves. paramter is spliced raw into both WHERE clauses. PartyID is
                    ' not used here. The result has no party_ch column.
                    pQuery = "SELECT billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,billmaster.godown,billmaster.CaseNo," &
                "billmaster.NoOfCases,billmaster.OrderNo,billmaster.Challn,accountmaster.AcName AS Party,billmaster.packrate,billmaster.Dhara, " &
                 "accountmaster.TrnasID AS accode,billmaster.GAmt,menumaster.MenuDesc AS Menu,billmaster.TrnasID AS billid, " &
                 "billmaster.Destination,billmaster.Remarks,IFNULL(hastemaster.`HasteDesc`,SPACE(1)) AS HASTE, IFNULL(transportermaster.TrnsName, SPACE(1)) AS TrnsName," &
                  "IFNULL(BROKER.AcName, SPACE(1)) AS BROKER, IFNULL(billmaster.BrokerCode, 0) AS BRID,billmaster.LRNumber as LRNO, IFNULL(DELVAC.AcName,accountmaster.AcName) AS DELV_AC," &
                  "IFNULL(DELVAC.TrnasID,accountmaster.TrnasID) AS DELV_AC_ID,space(1) as desg_type,billmaster.TranportrCode " &
                 "FROM billmaster " &
                 "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                 "INNER JOIN accountmaster supp ON (billmaster.AcTrnasID = supp.TrnasID) " &
                 "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
                 "LEFT OUTER JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " &
                 "LEFT OUTER JOIN accountmaster BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " &
                 "LEFT OUTER JOIN accountmaster DELVAC ON (DELVAC.TrnasID = billmaster.Delivery) " &
                 "LEFT OUTER JOIN hastemaster ON (billmaster.`HasteCode` = hastemaster.TrnasID) " &
                 "WHERE (billmaster.MenuType=2201) AND (billmaster.CoID = " & pcompanyid & ") " & IIf(subbrokerid > 0, "", (IIf(prefacid > 0, IIf(pcr_dr_nature = ACCOUNTTRTYPES.CREDITORS, " AND (billmaster.AcTrnasID = " & prefacid & ")", " AND (billmaster.mnuAcTransID= " & prefacid & ")"), " "))) & " AND (billmaster.takacleared='0') " &
                 paramter & " " &
                "UNION " &
                 "SELECT billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,billmaster.godown,billmaster.CaseNo," &
                "billmaster.NoOfCases,billmaster.OrderNo,billmaster.Challn,accountmaster.AcName AS Party,billmaster.packrate,billmaster.Dhara, " &
                "accountmaster.TrnasID AS accode,billmaster.GAmt,menumaster.MenuDesc AS Menu,billmaster.TrnasID AS billid, " &
                "billmaster.Destination,billmaster.`Remarks`,IFNULL(hastemaster.`HasteDesc`,SPACE(1)) AS HASTE, " &
                "IFNULL(transportermaster.TrnsName, SPACE(1)) AS TrnsName,IFNULL(BROKER.AcName, SPACE(1)) AS BROKER, " &
                "IFNULL(billmaster.BrokerCode, 0) AS BRID,billmaster.LRNumber as LRNO," &
                "IFNULL(DELVAC.AcName,accountmaster.AcName) AS DELV_AC," &
                "IFNULL(DELVAC.TrnasID,accountmaster.TrnasID) as DELV_AC_ID,space(1) as desg_type,billmaster.TranportrCode " &
                "FROM billmaster " &
                "LEFT JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                "INNER JOIN accountmaster supp ON (billmaster.AcTrnasID = supp.TrnasID) " &
                "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
                "INNER JOIN ctrans ON (billmaster.TrnasID = ctrans.PUR_BILL_ID) " &
                "LEFT JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " &
                "LEFT OUTER JOIN accountmaster BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " &
                "LEFT OUTER JOIN accountmaster DELVAC ON (DELVAC.TrnasID = billmaster.Delivery) " &
                "LEFT OUTER JOIN hastemaster ON (billmaster.HasteCode = hastemaster.TrnasID) " &
                "WHERE (billmaster.MenuType NOT IN (100,200,1100)) AND  (ctrans.BILLTRANSID =" & psalebillid & ") AND (billmaster.CoID =" & pcompanyid & ") " & paramter & " " &
                "GROUP BY billmaster.TrnasID " &
                     "ORDER BY Party,BillDate,VoucherNo;"

                Else
                    ' Called without checking prefacid. A failed or empty lookup returns 0, which
                    ' routes the query to Case Else.
                    refrence_acid_menutype = GetMenuTypeFromMenuRefAccount(prefacid, mysqlconn)
                    ' The menu type of the menumaster row whose actrnasid is prefacid chooses
                    ' between the two non-AGE query shapes.
                    Select Case refrence_acid_menutype
                        Case 200001 To 200099 'For Direct Retail ref Ac And Also 1=20000)
                            ' Neither half filters by company. The first half selects bills with
                            ' mnuAcTransID = prefacid that are not marked takacleared '1', and
                            ' reports the party itself as the delivery account. The second half
                            ' adds bills linked to psalebillid through ctrans.PUR_BILL_ID and uses
                            ' the Delivery account when present. A non-zero PartyID narrows both
                            ' halves to that party. UNION removes duplicate rows, and the whole
                            ' result is ordered by BillDate and VoucherNo.
                            pQuery = "SELECT billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,billmaster.godown,billmaster.CaseNo," &
                            "billmaster.NoOfCases,billmaster.OrderNo,billmaster.Challn,accountmaster.AcName AS Party,billmaster.packrate,billmaster.Dhara, " &
                            "accountmaster.TrnasID AS accode,billmaster.GAmt,menumaster.MenuDesc AS Menu,billmaster.TrnasID AS billid, " &
                            "billmaster.Destination,billmaster.`Remarks`,IFNULL(hastemaster.`HasteDesc`,SPACE(1)) AS HASTE, " &
                            "IFNULL(transportermaster.TrnsName, SPACE(1)) AS TrnsName,IFNULL(BROKER.AcName, SPACE(1)) AS BROKER, " &
                            "IFNULL(billmaster.BrokerCode, 0) AS BRID,billmaster.LRNumber as LRNO, " &
                            "IFNULL(accountmaster.AcName,accountmaster.AcName) AS DELV_AC," &
                            "IFNULL(accountmaster.TrnasID,accountmaster.TrnasID) AS DELV_AC_ID,space(1) as desg_type,space(1) as party_ch,billmaster.TranportrCode " &
                            "FROM billmaster " &
                            "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                            "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
                            "LEFT OUTER JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " &
                            "LEFT OUTER JOIN accountmaster BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " &
                            "LEFT OUTER JOIN accountmaster DELVAC ON (DELVAC.TrnasID = billmaster.Delivery) " &
                            "LEFT OUTER JOIN hastemaster ON (billmaster.HasteCode = hastemaster.TrnasID) " &
                            "WHERE (billmaster.MenuType NOT IN (100,200,1100)) AND (billmaster.mnuAcTransID = " & prefacid & ") AND (billmaster.takacleared <> '1')  " & IIf(PartyID = 0, "", " and (billmaster.AcTrnasID=" & PartyID & ") ") & " " &
                            "UNION " &
                            "SELECT billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,billmaster.godown,billmaster.CaseNo," &
                            "billmaster.NoOfCases,billmaster.OrderNo,billmaster.Challn,accountmaster.AcName AS Party,billmaster.packrate,billmaster.Dhara, " &
                            "accountmaster.TrnasID AS accode,billmaster.GAmt,menumaster.MenuDesc AS Menu,billmaster.TrnasID AS billid, " &
                            "billmaster.Destination,billmaster.`Remarks`,IFNULL(hastemaster.`HasteDesc`,SPACE(1)) AS HASTE, " &
                            "IFNULL(transportermaster.TrnsName, SPACE(1)) AS TrnsName,IFNULL(BROKER.AcName, SPACE(1)) AS BROKER, " &
                            "IFNULL(billmaster.BrokerCode, 0) AS BRID,billmaster.LRNumber as LRNO," &
                            "IFNULL(DELVAC.AcName,accountmaster.AcName) AS DELV_AC," &
                            "IFNULL(DELVAC.TrnasID,accountmaster.TrnasID) as DELV_AC_ID,space(1) as desg_type,space(1) as party_ch,billmaster.TranportrCode " &
                            "FROM billmaster " &
                            "LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                            "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
                            "INNER JOIN ctrans ON (billmaster.TrnasID = ctrans.PUR_BILL_ID) " &
                            "LEFT JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " &
                            "LEFT OUTER JOIN accountmaster BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " &
                            "LEFT OUTER JOIN accountmaster DELVAC ON (DELVAC.TrnasID = billmaster.Delivery) " &
                            "LEFT OUTER JOIN `hastemaster` ON (billmaster.`HasteCode` = hastemaster.TrnasID) " &
                            "WHERE (billmaster.MenuType NOT IN (100,200,1100)) AND  (ctrans.BILLTRANSID =" & psalebillid & ") " & " " &
                             IIf(PartyID = 0, "", " and (billmaster.AcTrnasID=" & PartyID & ") ") &
                            " " & " GROUP BY billmaster.TrnasID " &
                            "ORDER BY BillDate,VoucherNo;"

                        ' Covers every other menu type, including 0 from a failed lookup.
                        Case Else
                            ' Both halves inner-join ctrans ct on BILLTRANSID with srno = 1 to
                            ' read desg_type and party_ch, so a bill lacking a srno 1 ctrans row
                            ' is left out. Both halves are limited to pcompanyid. The first half
                            ' takes bills on mnuAcTransID = prefacid not marked takacleared '1'.
                            ' The second takes bills linked to psalebillid. UNION ALL keeps
                            ' duplicates, so a bill that meets both conditions can be listed
                            ' twice.
                            pQuery = "SELECT billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,billmaster.godown,billmaster.CaseNo," &
                         "billmaster.NoOfCases,billmaster.OrderNo,billmaster.Challn,accountmaster.AcName AS Party,billmaster.packrate,billmaster.Dhara, " &
                         "accountmaster.TrnasID AS accode,billmaster.GAmt,menumaster.MenuDesc AS Menu,billmaster.TrnasID AS billid, " &
                         "billmaster.Destination,billmaster.`Remarks`,IFNULL(hastemaster.`HasteDesc`,SPACE(1)) AS HASTE, " &
                         "IFNULL(transportermaster.TrnsName, SPACE(1)) AS TrnsName,IFNULL(BROKER.AcName, SPACE(1)) AS BROKER, " &
                         "IFNULL(billmaster.BrokerCode, 0) AS BRID,billmaster.LRNumber as LRNO, " &
                         "IFNULL(DELVAC.AcName,accountmaster.AcName) AS DELV_AC," &
                         "IFNULL(DELVAC.TrnasID,accountmaster.TrnasID) AS DELV_AC_ID,ct.desg_type,ct.party_ch,billmaster.TranportrCode " &
                         "FROM billmaster " &
                         "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                         "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
                          "INNER JOIN ctrans ct ON (billmaster.TrnasID = ct.BILLTRANSID and ct.srno=1) " &
                         "LEFT OUTER JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " &
                         "LEFT OUTER JOIN accountmaster BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " &
                         "LEFT OUTER JOIN accountmaster DELVAC ON (DELVAC.TrnasID = billmaster.Delivery) " &
                         "LEFT OUTER JOIN hastemaster ON (billmaster.HasteCode = hastemaster.TrnasID) " &
                         "WHERE (billmaster.CoID = " & pcompanyid & ") AND (billmaster.MenuType NOT IN (100,200,1100)) AND (billmaster.mnuAcTransID = " & prefacid & ") AND (billmaster.takacleared <> '1')  " & IIf(PartyID = 0, "", " and (billmaster.AcTrnasID=" & PartyID & ") ") & " " &
                         "UNION ALL " &
                         "SELECT billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,billmaster.godown,billmaster.CaseNo," &
                         "billmaster.NoOfCases,billmaster.OrderNo,billmaster.Challn,accountmaster.AcName AS Party,billmaster.packrate,billmaster.Dhara, " &
                         "accountmaster.TrnasID AS accode,billmaster.GAmt,menumaster.MenuDesc AS Menu,billmaster.TrnasID AS billid, " &
                         "billmaster.Destination,billmaster.`Remarks`,IFNULL(hastemaster.`HasteDesc`,SPACE(1)) AS HASTE, " &
                         "IFNULL(transportermaster.TrnsName, SPACE(1)) AS TrnsName,IFNULL(BROKER.AcName, SPACE(1)) AS BROKER, " &
                         "IFNULL(billmaster.BrokerCode, 0) AS BRID,billmaster.LRNumber as LRNO," &
                         "IFNULL(DELVAC.AcName,accountmaster.AcName) AS DELV_AC," &
                         "IFNULL(DELVAC.TrnasID,accountmaster.TrnasID) as DELV_AC_ID,ct.desg_type,ct.party_ch,billmaster.TranportrCode " &
                         "FROM billmaster " &
                         "LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                         "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
                         "INNER JOIN ctrans ON (billmaster.TrnasID = ctrans.PUR_BILL_ID) " &
                         "INNER JOIN ctrans ct ON (billmaster.TrnasID = ct.BILLTRANSID and ct.srno=1) " &
                         "LEFT JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " &
                         "LEFT OUTER JOIN accountmaster BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " &
                         "LEFT OUTER JOIN accountmaster DELVAC ON (DELVAC.TrnasID = billmaster.Delivery) " &
                         "LEFT OUTER JOIN hastemaster ON (billmaster.HasteCode = hastemaster.TrnasID) " &
                         "WHERE (billmaster.CoID = " & pcompanyid & ") AND (billmaster.MenuType NOT IN (100,200,1100)) AND  (ctrans.BILLTRANSID =" & psalebillid & ") " &
                         " " & IIf(PartyID = 0, "", " and (billmaster.AcTrnasID=" & PartyID & ") ") &
                         "GROUP BY billmaster.TrnasID " &
                         " " & "ORDER BY BillDate,VoucherNo;"
                    End Select
                End If
            Else
                ' Returns only open bills (takacleared = '0') of the company posted to
                ' mnuAcTransID = prefacid, optionally narrowed to PartyID. Unlike the other
                ' queries, it also returns the takacleared column.
                pQuery = "SELECT billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,billmaster.godown,billmaster.CaseNo," &
          "billmaster.NoOfCases,billmaster.OrderNo,billmaster.Challn,accountmaster.AcName AS Party,billmaster.packrate,billmaster.Dhara, " &
           "accountmaster.TrnasID AS accode,billmaster.GAmt,menumaster.MenuDesc AS Menu,billmaster.TrnasID AS billid, " &
           "billmaster.Destination,billmaster.`Remarks`,IFNULL(hastemaster.`HasteDesc`,SPACE(1)) AS HASTE, " &
          "IFNULL(transportermaster.TrnsName, SPACE(1)) AS TrnsName,IFNULL(BROKER.AcName, SPACE(1)) AS BROKER, " &
           "IFNULL(billmaster.BrokerCode, 0) AS BRID,billmaster.LRNumber as LRNO, " &
         "IFNULL(DELVAC.AcName,accountmaster.AcName) AS DELV_AC," &
                 "IFNULL(DELVAC.TrnasID,accountmaster.TrnasID) AS DELV_AC_ID,billmaster.takacleared,space(1) as desg_type,space(1) as party_ch   ,billmaster.TranportrCode " &
           "FROM billmaster " &
           "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
           "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
           "LEFT OUTER JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " &
           "LEFT OUTER JOIN accountmaster BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " &
           "LEFT OUTER JOIN accountmaster DELVAC ON (DELVAC.TrnasID = billmaster.Delivery) " &
           "LEFT OUTER JOIN hastemaster ON (billmaster.HasteCode = hastemaster.TrnasID) " &
           "WHERE (billmaster.MenuType NOT IN (100,200,1100)) AND (billmaster.CoID = " & pcompanyid & ") AND (billmaster.mnuAcTransID = " & prefacid & ") AND (billmaster.takacleared = '0')  " & IIf(PartyID = 0, "", " and (billmaster.AcTrnasID=" & PartyID & ") ") & " " &
           "ORDER BY BillDate,VoucherNo;"
            End If
            ' The adapter is disposed on exit, while the connection stays owned by the caller.
            ' Fill opens a closed connection and closes it again afterwards, and it leaves an
            ' already open one open.
            Using da As New MySqlDataAdapter(pQuery, mysqlconn)
                ' Rows are appended to dt. If Fill throws partway, the rows added so far stay in
                ' the returned table.
                da.Fill(dt)
            End Using
        Catch ex As Exception
            ' Any error in lookup, query building or filling is logged with this method's name and
            ' is not rethrown.
            Exceptions(ex.Message, Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
        ' Callers must allow for differing column sets: the AGE query lacks party_ch, and only the
        ' non-ctrans query carries takacleared.
        Return dt
    End Function

    ''' <summary>
    ''' Returns the MenuType of the first menumaster row whose actrnasid equals refacid. It returns
    ''' 0 when no row matches or any step fails, and GetPendingVouchers relies on that 0 to reach
    ''' its Case Else branch.
    ''' </summary>
    Public Function GetMenuTypeFromMenuRefAccount(refacid As Integer, mysqlConn As MySqlConnection) As Integer
        ' Default result for the no-row path. The Catch resets it to 0 as well.
        GetMenuTypeFromMenuRefAccount = 0
        Dim pQuery As String = ""
        Dim dt As New DataTable
        Try
            ' No ORDER BY, so when several menus share the account, which row counts as first is
            ' not fixed by the query.
            pQuery = "select menutype from menumaster where (actrnasid=" & refacid & ");"
            ' This replaces the empty table created above with the first table of the returned
            ' DataSet. A DataSet with no tables throws here and the method yields 0.
            dt = ExecuteQuery(pQuery, mysqlConn).Tables(0)
            If dt.Rows.Count > 0 Then
                ' CInt throws on a NULL MenuType, which the Catch turns into 0.
                GetMenuTypeFromMenuRefAccount = CInt(dt.Rows(0)("MenuType"))
            End If
        Catch ex As Exception
            ' Ensures failure always reads as "no menu type" to the caller.
            GetMenuTypeFromMenuRefAccount = 0
            ' Logged with the method name, the same way GetPendingVouchers reports errors.
            Exceptions(ex.Message, Reflection.MethodBase.GetCurrentMethod.Name)
        Finally
            ' Disposes whichever table dt holds by then: the fetched one, or the initial empty one
            ' if the query threw before assignment.
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

End Class
