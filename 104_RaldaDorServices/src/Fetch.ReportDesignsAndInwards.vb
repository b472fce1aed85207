' Reads report layouts, print designs, bills, vouchers, takatrans pieces and agency ledger entries
' from MySQL. Each method builds one query and returns a DataTable, a DataSet or a
' semicolon-separated string. Most methods take an optional MySqlConnection and use it as passed;
' otherwise they create a short-lived connection from dbConnBuildr.ConnectionString, which the
' Using block disposes before returning. GetSavedReportTemplates and GetAccountLedger need the
' caller's connection, and GetBalanceAndInwardEntries always creates its own. Every method passes
' any exception to Exceptions with its own name and then returns whatever it had built, so a
' failure shows up as an empty or partly filled result. The methods keep no state between calls
' and need no call order.
Imports System.Data.Common
Imports MySql.Data.MySqlClient

Partial Public Class Fetch
    Inherits ObjectDisposeClass
    ''' <summary>
    ''' Returns the layout rows of one saved report, ordered by col_position so they arrive in
    ''' column order. The master TrnasID is aliased as repid to keep it distinct from the child
    ''' columns. Null tag or name is sent as an empty string and matches only empty values.
    ''' </summary>
    Public Function GetReportDesign(ByVal sTag As String, ByVal sRepName As String, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        ' Created before the Try so the caller still gets a table when the query fails. In that
        ' case it has no columns, because Fill never read a schema.
        Dim dt As New DataTable
        ' Tables qualified with this prefix plus "defaultsas" live in the shared schema.
        ' Unqualified tables resolve against the connection's own database.
        Dim dbprefix As String = GetDBPrefix
        Dim myQuery As String = "SELECT " & dbprefix & "defaultsas.repdsg_master.TrnasID AS repid," & _
        "" & dbprefix & "defaultsas.repdsg_master.*," & dbprefix & "defaultsas.repdsg_child.* FROM " & _
        "" & dbprefix & "defaultsas.repdsg_master INNER JOIN " & dbprefix & "defaultsas.repdsg_child ON (" & _
        "" & dbprefix & "defaultsas.repdsg_master.TrnasID = " & dbprefix & "defaultsas.repdsg_child.rep_id)" & _
        " WHERE (" & dbprefix & "defaultsas.repdsg_master.rep_tag = @repTag)" & _
        " AND (" & dbprefix & "defaultsas.`repdsg_master`.rep_name = @repName)" & _
        " ORDER BY " & dbprefix & "defaultsas.repdsg_child.col_position;"
        Try
            If Not IsNothing(mysqlConn) Then
                ' A passed connection is used as it stands. If it is closed, Fill opens it and
                ' closes it again afterwards.
                Using adpt As New MySqlDataAdapter(myQuery, mysqlConn)
                    ' The values are bound as parameters rather than concatenated into the SQL, so
                    ' a quote inside a tag or a name reaches the server as data. AddWithValue
                    ' takes the parameter type from the .NET String.
                    adpt.SelectCommand.Parameters.AddWithValue("@repTag", If(sTag, ""))
                    adpt.SelectCommand.Parameters.AddWithValue("@repName", If(sRepName, ""))
                    ' When no design matches, Fill still adds the joined columns but no rows. The
                    ' adapter gives a numbered name to any child column whose name repeats a
                    ' master column.
                    adpt.Fill(dt)
                End Using
            Else
                ' There is no explicit Open here. Fill opens scn and closes it after reading, and
                ' the Using block disposes it.
                Using scn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    Using adpt As New MySqlDataAdapter(myQuery, scn)
                        adpt.SelectCommand.Parameters.AddWithValue("@repTag", If(sTag, ""))
                        adpt.SelectCommand.Parameters.AddWithValue("@repName", If(sRepName, ""))
                        adpt.Fill(dt)
                    End Using
                End Using
            End If
        Catch ex As Exception : Exceptions(ex.Message, "GetReportDesign")
        Finally
        End Try
        ' Callers can test Rows.Count = 0 to detect a missing design. A failed query gives the
        ' same empty result after Exceptions has been called.
        Return dt
    End Function
    ''' <summary>
    ''' Rows are matched on PrintName alone. A null name is sent as an empty string.
    ''' </summary>
    Public Function GetPrintDesign(ByVal sTag As String, ByVal sPrintName As String, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim dt As New DataTable
        ' PrintMaster is unqualified, so it is read from the connection's current database, not
        ' from the shared schema used for the repdsg tables. Every column is returned.
        Dim myQuery As String = "select * from PrintMaster where PrintName = @printName"
        Try
            If Not IsNothing(mysqlConn) Then
                Using adpt As New MySqlDataAdapter(myQuery, mysqlConn)
                    ' @printName is the only placeholder in the query, so nothing else is bound.
                    adpt.SelectCommand.Parameters.AddWithValue("@printName", If(sPrintName, ""))
                    adpt.Fill(dt)
                End Using
            Else
                ' As in GetReportDesign, Fill opens and closes this connection itself.
                Using scn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    Using adpt As New MySqlDataAdapter(myQuery, scn)
                        adpt.SelectCommand.Parameters.AddWithValue("@printName", If(sPrintName, ""))
                        adpt.Fill(dt)
                    End Using
                End Using
            End If
        Catch ex As Exception : Exceptions(ex.Message, "GetPrintDesign")
        Finally
        End Try
        ' An empty table means no print design has that name, or the query failed.
        Return dt
    End Function
    ''' <summary>
    ''' mysqlConn is required here. Templates come back sorted by rep_name.
    ''' </summary>
    Public Function GetSavedReportTemplates(ByVal sTag As String, ByVal mysqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim dbprefix As String = GetDBPrefix
        ' The rep_name in ORDER BY is left unqualified and resolves to the single repdsg_master
        ' table in the FROM clause.
        Dim myQuery As String = "SELECT * FROM " & dbprefix & "defaultsas.repdsg_master WHERE " & dbprefix & "defaultsas.repdsg_master.rep_tag = @repTag ORDER BY rep_name;"
        Try
            ' Fill opens a closed connection itself and leaves an already open one open, so the
            ' caller may pass mysqlConn in either state.
            Using adpt As New MySqlDataAdapter(myQuery, mysqlConn)
                adpt.SelectCommand.Parameters.AddWithValue("@repTag", If(sTag, ""))
                adpt.Fill(dt)
            End Using
        Catch ex As Exception : Exceptions(ex.Message, "GetSavedReportTemplates")
        Finally
        End Try
        ' If mysqlConn is Nothing or the query fails, the exception goes to Exceptions and an
        ' empty table is returned.
        Return dt
    End Function
    ''' <summary>
    ''' Lists billmaster vouchers for one account (millid matched to AcTrnasID), one company and one
    ''' reference account (RefAcid matched to mnuAcTransID), together with the menu description and
    ''' the account's name and code. The three Integer ids are written into the SQL text as digits,
    ''' so 0 matches only rows stored with 0.
    ''' </summary>
    Public Function GetOutwardVouchersForInward(ByVal millid As Integer, ByVal companyid As Integer, ByVal RefAcid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myDS As New DataSet
        Dim myQuery As String = ""
        ' The INNER JOINs drop vouchers whose MenuType has no menumaster row or whose AcTrnasID
        ' has no account. A NULL takacleared also drops the row, because NULL <> '1' is not true
        ' in SQL. accountmaster.TrnasID is read as actrnsid so it stays apart from billmaster's
        ' TrnasID.
        myQuery = "SELECT " & _
        "billmaster.*,menumaster.MenuDesc,accountmaster.AcName,accountmaster.accode,accountmaster.TrnasID as actrnsid " & _
        "FROM billmaster INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " & _
        "INNER JOIN `accountmaster` ON (billmaster.AcTrnasID = `accountmaster`.TrnasID) " & _
        "WHERE (billmaster.AcTrnasID =" & millid & ") " & _
        "AND (billmaster.CoID = " & companyid & ") " & _
        "AND (billmaster.mnuAcTransID =" & RefAcid & ") " & _
        "AND (billmaster.takacleared <> '1');"
        Try
            ' A passed connection may be open or closed, because Fill handles both.
            If Not IsNothing(mysqlConn) Then
                Using adpt As New MySqlDataAdapter(myQuery, mysqlConn)
                    ' The table is named "OutVouchers" so callers can look it up by name in
                    ' the returned DataSet.
                    adpt.Fill(myDS, "OutVouchers")
                End Using
            Else
                Using scn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    ' Opened explicitly, so the connection stays open through Fill and is closed
                    ' when the Using block disposes it.
                    scn.Open()
                    Using adpt As New MySqlDataAdapter(myQuery, scn)
                        adpt.Fill(myDS, "OutVouchers")
                    End Using
                End Using
            End If
        Catch ex As Exception : Exceptions(ex.Message, "GetOutwardVouchersForInward")
        Finally
        End Try
        ' If the query failed before Fill created OutVouchers, the DataSet has no such table, and
        ' looking it up by name gives Nothing.
        Return myDS
    End Function
    ''' <summary>
    ''' Returns either the pieces of one outward bill in one company or one chosen piece, with item
    ''' and btrans details.
    ''' </summary>
    Public Function GetOutwardTakaDataForInward(ByVal outbillid As Integer, ByVal companyid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing, Optional ByVal pTakaTransid As Integer = 0) As DataTable
        Dim myDT As New DataTable
        Dim myQuery As String = ""
        ' pTakaTransid = 0 lists every piece of the outward bill with ok = '0'. Any other
        ' value fetches that one piece with all btrans columns, with no ok filter and no
        ' grouping.
        If pTakaTransid = 0 Then
            ' Each correlated subquery sums conpcs or conqty over the takatrans rows whose
            ' out_taka_trans_id points at this piece. For example, two linked rows with conpcs 3
            ' and 5 give totconpcs 8; with no linked rows SUM gives NULL, not 0. GROUP BY takaid
            ' keeps one row per piece even when the LEFT JOIN finds several btrans rows. A piece
            ' with no btrans row still appears, with NULL jType, jRange and jrRemark.
            myQuery = "SELECT " & _
            "takatrans.TrnasID AS takaid," & _
            "takatrans.*," & _
            "itemmaster.ItemName, " & _
            "itemmaster.TrnasID AS itmid," & _
            "(SELECT " & _
            "sum(conpcs) AS FIELD_1 " & _
            "FROM takatrans WHERE takatrans.out_taka_trans_id = takaid) AS totconpcs, " & _
            "(SELECT " & _
            "sum(conqty) AS FIELD_2 " & _
            "FROM takatrans WHERE takatrans.out_taka_trans_id = takaid) AS totconqty, " & _
            "`btrans`.jType,`btrans`.jRange,`btrans`.jrRemark " & _
            "FROM takatrans INNER JOIN itemmaster ON (takatrans.itemcode = itemmaster.TrnasID) " & _
            "LEFT OUTER JOIN `btrans` ON (takatrans.TrnasID = `btrans`.takatransid) " & _
            "WHERE takatrans.out_billid =" & outbillid & " " & _
            " AND takatrans.companyid =" & companyid & " AND takatrans.ok = '0' GROUP BY takaid;"
        Else
            ' This branch has no GROUP BY, so a piece comes back once for each matching btrans
            ' row, or once with NULL btrans columns if there are none. outbillid and companyid
            ' must also match, or no row is returned.
            myQuery = "SELECT " & _
            "takatrans.TrnasID AS takaid," & _
            "takatrans.*,btrans.* " & _
            "FROM takatrans LEFT OUTER JOIN btrans ON (takatrans.TrnasID = btrans.takatransid)" & _
            " WHERE takatrans.out_billid =" & outbillid & " " & _
            "AND takatrans.companyid =" & companyid & " AND takatrans.TrnasID =" & pTakaTransid & ";"
        End If
        ' Neither query has parameters. outbillid, companyid and pTakaTransid are Integers and
        ' enter the SQL text as digits.
        Try
            If Not IsNothing(mysqlConn) Then
                Using adpt As New MySqlDataAdapter(myQuery, mysqlConn)
                    adpt.Fill(myDT)
                End Using
            Else
                Using scn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    scn.Open()
                    Using adpt As New MySqlDataAdapter(myQuery, scn)
                        adpt.Fill(myDT)
                    End Using
                End Using
            End If
        Catch ex As Exception : Exceptions(ex.Message, "GetOutwardTakaDataForInward")
        Finally
        End Try
        ' Without a matching piece the table has columns but no rows. After a failure it may have
        ' neither.
        Return myDT
    End Function
    ''' <summary>
    ''' Lists the vouchers linked to one inward bill through billsub, ordered by vhrbillid.
    ''' </summary>
    Public Function GetInwardedVouchers(ByVal inbillid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim myDT As New DataTable
        ' Only the link table billsub is read, giving one row per link. A voucher linked twice to
        ' the same bill appears twice, because there is no DISTINCT.
        Dim myQuery As String = "SELECT billsub.billid,billsub.vhrbillid FROM billsub WHERE (billsub.billid =" & inbillid & ") ORDER BY vhrbillid;"
        Try
            ' Fill opens a closed passed connection and closes it again afterwards.
            If Not IsNothing(mysqlConn) Then
                Using adpt As New MySqlDataAdapter(myQuery, mysqlConn)
                    adpt.Fill(myDT)
                End Using
            Else
                Using scn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    scn.Open()
                    Using adpt As New MySqlDataAdapter(myQuery, scn)
                        adpt.Fill(myDT)
                    End Using
                End Using
            End If
        Catch ex As Exception : Exceptions(ex.Message, "GetInwardedVouchers")
        Finally
        End Try
        Return myDT
    End Function
    ''' <summary>
    ''' Lists the pieces whose in_billid is this inward bill within the given company.
    ''' </summary>
    Public Function GetInwardedTaka(ByVal inbillid As Integer, ByVal comnpanyid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim myDT As New DataTable
        ' Pieces of this bill that belong to another company are not returned. All takatrans
        ' columns come back, including the in_recev_pcs and in_recev_mtrs that
        ' GetBalanceAndInwardEntries reads.
        Dim myQuery As String = "SELECT * FROM takatrans WHERE (takatrans.in_billid =" & inbillid & ") AND (takatrans.companyid =" & comnpanyid & ");"
        Try
            If Not IsNothing(mysqlConn) Then
                Using adpt As New MySqlDataAdapter(myQuery, mysqlConn)
                    adpt.Fill(myDT)
                End Using
            Else
                Using scn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    scn.Open()
                    Using adpt As New MySqlDataAdapter(myQuery, scn)
                        adpt.Fill(myDT)
                    End Using
                End Using
            End If
        Catch ex As Exception : Exceptions(ex.Message, "GetInwardedTaka")
        Finally
        End Try
        Return myDT
    End Function
    ''' <summary>
    ''' Returns "balPcs;balMtrs;recvPcs;recvMtrs", for example "10;250.5;4;100". A missing
    ''' balance row gives "0;0;" as the first half and missing received rows give "0;0" as the
    ''' second, so callers can split on ';' and read four fields. This method always opens its
    ''' own connection from dbConnBuildr.
    ''' </summary>
    Public Function GetBalanceAndInwardEntries(ByVal takatransid As Integer, ByVal companyid As Integer, ByVal inbillid As Integer) As String
        ' sVal is built across both queries: first the balance half, which ends in ';', then the
        ' received half, which has no trailing separator.
        Dim sVal As String = ""
        Dim rdr As MySqlDataReader = Nothing
        ' Reads the balance columns of the piece itself, chosen by its TrnasID and company.
        Dim sQuery As String = "SELECT takatrans.out_bal_pcs,takatrans.out_bal_mtrs FROM takatrans WHERE (takatrans.TrnasID =" & takatransid & ") AND (takatrans.companyid = " & companyid & ");"
        ' Reads the inward rows that point back at this piece through out_taka_trans_id within
        ' inbillid. This query has no company filter.
        Dim sQuery1 As String = "SELECT takatrans.in_recev_pcs,takatrans.in_recev_mtrs FROM takatrans WHERE (takatrans.out_taka_trans_id =" & takatransid & ") AND (takatrans.in_billid =" & inbillid & ");"
        Try
            Using scn As New MySqlConnection(dbConnBuildr.ConnectionString)
                ' Both commands share this one connection, which is why the first reader is closed
                ' before the second command runs.
                scn.Open()
                Using cmd As New MySqlCommand(sQuery, scn)
                    rdr = cmd.ExecuteReader
                    ' HasRows is true even when the only row has a NULL out_bal_pcs. Such a row
                    ' appends nothing, and the result then starts with the received half and holds
                    ' only two fields.
                    If rdr.HasRows Then
                        While rdr.Read
                            If Not rdr.IsDBNull(0) Then
                                sVal = sVal & rdr.Item("out_bal_pcs").ToString & ";"
                                sVal = sVal & rdr.Item("out_bal_mtrs").ToString & ";"
                            End If
                        End While
                    Else
                        sVal = "0" & ";" & "0" & ";"
                    End If
                End Using
                ' The first reader must be closed before the second command runs, because a
                ' MySQL connection allows only one open reader at a time.
                rdr.Close()
                Using cmd1 As New MySqlCommand(sQuery1, scn)
                    rdr = cmd1.ExecuteReader
                    If rdr.HasRows Then
                        While rdr.Read
                            If Not rdr.IsDBNull(0) Then
                                ' For example, a balance row of 10 and 250.5 gives "10;250.5;",
                                ' and one received row of 4 and 100 appends "4;100". Each further
                                ' received row is appended straight after the previous mtrs value
                                ' with no ';', so the four-field shape holds only when at most one
                                ' received row matches.
                                sVal = sVal & rdr.Item("in_recev_pcs").ToString & ";"
                                sVal = sVal & rdr.Item("in_recev_mtrs").ToString
                            End If
                        End While
                    Else
                        sVal = sVal & "0" & ";" & "0"
                    End If
                End Using
            End Using
        Catch ex As Exception : Exceptions(ex.Message, "GetBalanceAndInwardEntries")
        Finally
            ' Closing here covers the case where ExecuteReader or Read throws while rdr is still
            ' open.
            If Not IsNothing(rdr) Then rdr.Close()
        End Try
        ' After a failure the partial string is returned, for example only "10;250.5;" if the
        ' second query throws. Callers that split on ';' may then see fewer than four fields.
        Return sVal
    End Function
    ''' <summary>
    ''' Returns "pur_billid;out_billid;in_billid". A NULL id becomes an empty field through
    ''' DBNull.ToString, for example "12;34;". Returns "" when no row matches. If several rows
    ''' match, the last one read wins.
    ''' </summary>
    Public Function GetTakaBillMasterIDs(ByVal takatransid As Integer, ByVal companyid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As String
        Dim sVal As String = ""
        Dim rdr As MySqlDataReader = Nothing
        ' Both Integer ids are written into the SQL text as digits.
        Dim sQuery As String = "SELECT pur_billid,out_billid,in_billid FROM takatrans WHERE (takatrans.TrnasID =" & takatransid & ") AND (takatrans.companyid = " & companyid & ");"
        Try
            If Not IsNothing(mysqlConn) Then
                Using cmd As New MySqlCommand(sQuery, mysqlConn)
                    rdr = cmd.ExecuteReader
                    If rdr.HasRows Then
                        While rdr.Read
                            ' IsDBNull(0) tests pur_billid, so a row with a NULL pur_billid is
                            ' skipped even if out_billid or in_billid are set. Empty fields can
                            ' therefore appear only in the second and third positions.
                            If Not rdr.IsDBNull(0) Then
                                ' sVal is replaced on each row, not appended to. For example,
                                ' pur_billid 7, out_billid 12 and a NULL in_billid give "7;12;".
                                sVal = rdr.Item("pur_billid").ToString & ";" & rdr.Item("out_billid").ToString & ";" & rdr.Item("in_billid").ToString
                            End If
                        End While
                    End If
                End Using
            Else
                Using scn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    scn.Open()
                    Using cmd As New MySqlCommand(sQuery, scn)
                        rdr = cmd.ExecuteReader
                        If rdr.HasRows Then
                            While rdr.Read
                                If Not rdr.IsDBNull(0) Then
                                    sVal = rdr.Item("pur_billid").ToString & ";" & rdr.Item("out_billid").ToString & ";" & rdr.Item("in_billid").ToString
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception : Exceptions(ex.Message, "GetTakaBillMasterIDs")
        Finally
            ' rdr is still set when ExecuteReader succeeded, so the reader is closed on both
            ' paths.
            If Not IsNothing(rdr) Then rdr.Close()
        End Try
        ' Callers should treat "" as no usable row: nothing matched, pur_billid was NULL, or the
        ' query failed.
        Return sVal
    End Function
    ''' <summary>
    ''' The INNER JOIN to btrans returns one row per bill line, so a bill with three lines
    ''' appears three times and a bill with no lines is not listed. qty and amount are per line.
    ''' </summary>
    Public Function GetShortPurchaseBills(ByVal entrydate As Date, ByVal mnuType As Integer, ByVal pCompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim myDT As New DataTable
        ' Customer and supplier are two aliases of accountmaster, joined on AcTrnasID and on
        ' mnuAcTransID. Both are INNER JOINs, so a bill missing either account is dropped. Broker
        ' and transporter are LEFT JOINs and come back NULL when unset. CreatedOn is compared with
        ' entrydate written as yyyy-MM-dd text.
        Dim myQuery As String = "SELECT companymaster.CoName,companymaster.TrnasID AS coid,customer.AcName AS customer, " & _
        "customer.TrnasID AS cust_id,customer.AcGrpID AS cust_gpid,suppliers.AcName AS supplier, " & _
        "suppliers.TrnasID AS supp_id,suppliers.AcGrpID AS supp_gpid,billmaster.TrnasID AS billid,billmaster.VoucherNo AS vhno, " & _
        "billmaster.Bill AS bill,billmaster.BillDate AS billdate,brokers.AcName AS broker, " & _
        "transportermaster.TrnsName AS transpprtr,billmaster.LRNumber,billmaster.LRDate, " & _
        "billmaster.NoOfCases,billmaster.Dhara,billmaster.PayDays,billmaster.Destination, " & _
        "billmaster.terms,billmaster.Remarks,billmaster.lotno as dressSaree,btrans.PQty as qty,btrans.Amount as amount " & _
        "FROM billmaster INNER JOIN companymaster ON (billmaster.CoID = companymaster.TrnasID) " & _
        "INNER JOIN accountmaster customer ON (billmaster.AcTrnasID = customer.TrnasID) " & _
        "INNER JOIN accountmaster suppliers ON (billmaster.mnuAcTransID = suppliers.TrnasID) " & _
        "LEFT OUTER JOIN accountmaster brokers ON (billmaster.BrokerCode = brokers.TrnasID) " & _
        "LEFT OUTER JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " & _
        "INNER JOIN btrans ON (billmaster.TrnasID = btrans.BillTransID) " & _
        "WHERE (billmaster.MenuType =" & mnuType & ") " & _
        "AND (billmaster.CreatedOn = '" & Format(entrydate, "yyyy-MM-dd") & "') AND (billmaster.CoID=" & pCompanyID & ") ORDER BY billmaster.VoucherNo;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using adpt As New MySqlDataAdapter(myQuery, mysqlConn)
                    adpt.Fill(myDT)
                End Using
            Else
                ' This connection is opened explicitly and closed when the Using block disposes
                ' it.
                Using scn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    scn.Open()
                    Using adpt As New MySqlDataAdapter(myQuery, scn)
                        adpt.Fill(myDT)
                    End Using
                End Using
            End If
        Catch ex As Exception : Exceptions(ex.Message, "GetShortPurchaseBills")
        Finally
        End Try
        ' The rows come back sorted by VoucherNo, so the lines of one bill are next to each other.
        Return myDT
    End Function
    ''' <summary>
    ''' BillId = 0 selects the bills created on entrydate. Any other BillId selects that bill by
    ''' TrnasID alone, and entrydate is then ignored. Neither branch filters by company.
    ''' </summary>
    Public Function GetAgencyPurchaseBills(ByVal entrydate As Date, ByVal mnuType As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing, Optional ByVal BillId As Integer = 0) As DataTable
        Dim dt As New DataTable
        ' In MySQL, CONCAT returns NULL if any argument is NULL, so a missing accode blanks
        ' the whole customer or supplier name. Totals come from billmaster, giving one row per
        ' bill.
        Dim myQuery As String = "SELECT companymaster.CoName,companymaster.TrnasID AS coid,CONCAT(customer.AcName,' [',customer.accode ,']') AS customer, customer.TrnasID AS cust_id,customer.AcGrpID AS cust_gpid,CONCAT(suppliers.AcName,' [',suppliers.accode,']') AS supplier, suppliers.TrnasID AS supp_id,suppliers.AcGrpID AS supp_gpid,billmaster.TrnasID AS billid,billmaster.VoucherNo AS vhno, billmaster.Bill AS bill,billmaster.BillDate AS billdate,brokers.AcName AS broker, transportermaster.TrnsName AS transpprtr,billmaster.LRNumber,billmaster.LRDate, billmaster.NoOfCases,billmaster.Dhara,billmaster.PayDays,billmaster.Destination, billmaster.terms,billmaster.Remarks,billmaster.lotno as dressSaree, billmaster.tot_pcs as pcs, billmaster.tot_qty as qty,billmaster.NetAmount as amount, billmaster.createdon FROM billmaster INNER JOIN companymaster ON (billmaster.CoID = companymaster.TrnasID) INNER JOIN accountmaster customer ON (billmaster.AcTrnasID = customer.TrnasID) INNER JOIN accountmaster suppliers ON (billmaster.mnuAcTransID = suppliers.TrnasID) LEFT OUTER JOIN accountmaster brokers ON (billmaster.BrokerCode = brokers.TrnasID) LEFT OUTER JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) WHERE (billmaster.MenuType =" & mnuType & ") AND " & IIf(BillId = 0, " (billmaster.CreatedOn = '" & Format(entrydate, "yyyy-MM-dd") & "') ", " billmaster.`TrnasID` = '" & BillId & "'") & "ORDER BY billmaster.VoucherNo;"
        ' IIf evaluates both branches before choosing one, and each branch only builds a string.
        ' With BillId 25 the condition becomes TrnasID = '25', with the id quoted. mnuType still
        ' applies, so an id that belongs to another menu type returns no rows.
        Try
            If Not IsNothing(mysqlConn) Then
                Using adpt As New MySqlDataAdapter(myQuery, mysqlConn)
                    adpt.Fill(dt)
                End Using
            Else
                Using scn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    scn.Open()
                    Using adpt As New MySqlDataAdapter(myQuery, scn)
                        adpt.Fill(dt)
                    End Using
                End Using
            End If
        Catch ex As Exception : Exceptions(ex.Message, "GetAgencyPurchaseBills")
        Finally
        End Try
        ' An empty table means no bill matched, or the query failed and was passed to Exceptions.
        Return dt
    End Function
    ''' <summary>
    ''' mysqlConn is required here, because no connection is created from dbConnBuildr.
    ''' </summary>
    Public Function GetAccountLedger(ByVal mMainAcid As Integer, ByVal mRefAcid As Integer, ByVal mCompanyids As String, ByVal mfrmDate As Date, ByVal mtoDate As Date, ByVal LegrEnum As LedgerAGEnum, ByVal LedgerUniqCode As String, ByVal mTypes As String, ByVal mstartYear As Integer, ByVal mysqlConn As MySqlConnection) As DataTable
        ' Slips is padded on the left with zeros to five characters in SQL, so 42 becomes "00042".
        ' A value longer than five characters gives REPEAT a negative count, which yields an empty
        ' string, so that value is returned unchanged.
        Dim myDT As New DataTable
        ' The prefix qualifies only usermster, which is read from the shared schema.
        ' garretra_agency, accountmaster and companymaster come from the connection's own
        ' database.
        Dim dbprefix As String = GetDBPrefix
        Dim myQuery As String = ""
        ' mCompanyids is a comma list, and each id is trimmed and bound as @coid0, @coid1 and
        ' so on. For example, "1, 3" becomes IN (@coid0,@coid1) with "1" and "3". Null or ""
        ' still yields one parameter holding "".
        Dim coIds As String() = If(mCompanyids, "").Split(","c)
        ' coParams matches coIds index for index, so the binding loop inside the Try pairs
        ' placeholder i with id i.
        Dim coParams(coIds.Length - 1) As String
        For i As Integer = 0 To coIds.Length - 1
            coParams(i) = "@coid" & i
        Next
        ' mMainAcid = 0 drops the AcTrnasID filter and sorts by company, reference account, then
        ' date. Any other value filters to that account and sorts by company, date, then reference
        ' account. mRefAcid = 0 likewise drops its filter, and an empty mTypes drops the Tallied
        ' test. BETWEEN includes entries dated mfrmDate and mtoDate.
        myQuery = "SELECT accountmaster.AcName AS RefAcName,companymaster.CoName,companymaster.CoShtName, " & _
                  "companymaster.TrnasID AS ComID,companymaster.CoAYear AS CoAcYear,GroupAcMatr.AcName AS GrpAcName, " & _
                  "BrokerAcMastr.AcName AS BrokerName,garretra_agency.AcTrnasID," & dbprefix & "defaultsas.usermster.uname AS UnserName, " & _
                  "garretra_agency.TrnasID,garretra_agency.VoucherNo,garretra_agency.Bill,garretra_agency.Tallied,garretra_agency.PartyStatus, " & _
                  "garretra_agency.RefAcTrnasID,garretra_agency.DrAmount,garretra_agency.CrAmount,garretra_agency.MenuType,garretra_agency.AcDate, " & _
                  "garretra_agency.PayDays,garretra_agency.ChequeNo,garretra_agency.ChequeDate,garretra_agency.RecType,garretra_agency.TotalPcs, " & _
                  "garretra_agency.TotalQty,garretra_agency.LessQty,garretra_agency.Remarks,CONCAT(REPEAT('0',5-LENGTH(cast(garretra_agency.Slips as char))),cast(garretra_agency.Slips as char)) Slips,garretra_agency.PostingDate, " & _
                  "garretra_agency.ClearingDate,garretra_agency.EPTID,garretra_agency.AcYear, garretra_agency.BillId,garretra_agency.slipid " & _
                  " FROM garretra_agency INNER JOIN accountmaster ON (garretra_agency.RefAcTrnasID = accountmaster.TrnasID) " & _
                  "INNER JOIN companymaster ON (garretra_agency.CompanyID = companymaster.TrnasID) LEFT OUTER JOIN accountmaster BrokerAcMastr " & _
                  "ON (garretra_agency.bcd = BrokerAcMastr.TrnasID) LEFT OUTER JOIN " & dbprefix & "defaultsas.usermster ON (garretra_agency.UserID = " & dbprefix & "defaultsas.usermster.uid) " & _
                  "LEFT OUTER JOIN accountmaster GroupAcMatr ON (garretra_agency.RefGCODE = GroupAcMatr.TrnasID) " & _
                  "WHERE " & IIf(mMainAcid = 0, "", "(garretra_agency.AcTrnasID =" & mMainAcid & ") AND ") & "(garretra_agency.AcDate BETWEEN '" & Format(mfrmDate, "yyyy-MM-dd") & "' AND '" & Format(mtoDate, "yyyy-MM-dd") & "') " & _
                  "AND (garretra_agency.CompanyID IN (" & String.Join(",", coParams) & ")) " & _
                  "" & IIf(mRefAcid = 0, "", "AND (garretra_agency.RefAcTrnasID =" & mRefAcid & ") ") & "" & _
                  "" & IIf(mTypes = "", "", "AND (garretra_agency.Tallied = @tallied)") & "" & _
                  "" & IIf(mMainAcid = 0, " ORDER BY CoName,RefAcName,AcDate;", " ORDER BY CoName,AcDate,RefAcName;")
        Try
            Using adpt As New MySqlDataAdapter(myQuery, mysqlConn)
                For i As Integer = 0 To coIds.Length - 1
                    ' Trim removes the spaces after the commas. The ids are bound as strings, and
                    ' MySQL converts them when comparing with the numeric CompanyID.
                    adpt.SelectCommand.Parameters.AddWithValue(coParams(i), coIds(i).Trim())
                Next
                ' In Visual Basic, both = "" and <> "" treat Nothing as an empty string, so
                ' @tallied is added exactly when the query text contains it.
                If mTypes <> "" Then adpt.SelectCommand.Parameters.AddWithValue("@tallied", mTypes)
                adpt.Fill(myDT)
            End Using
        Catch ex As Exception : Exceptions(ex.Message, "GetAccountLedger")
        Finally
        End Try
        ' If the query fails before Fill reads a schema, for example when mysqlConn is Nothing,
        ' the table has no columns.
        Return myDT
    End Function

End Class
