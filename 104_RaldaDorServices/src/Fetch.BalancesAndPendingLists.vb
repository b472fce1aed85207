' Runs MySQL queries for billing and accounting screens and returns the rows as a DataSet or
' DataTable, plus one write, SaveAppValues, which replaces a sysparam row. Each query method
' builds its SQL text from its arguments and fills the result through a MySqlDataAdapter. Some
' methods take an optional connection. When the caller passes none, they open their own connection
' from dbConnBuildr.ConnectionString and dispose it before returning. Every method catches its own
' errors and passes the message and a method name to Exceptions. It then returns the object it
' created, so callers get no exception and must read an empty result as either no rows or a
' failure.
Imports System.Data.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core

Partial Public Class Fetch
    Inherits ObjectDisposeClass



    ''' <summary>
    ''' Get the list of challn for Pending Ourward list used in OutWardGARRETRA window
    ''' </summary>
    ''' <param name="AccountTransID">Account Trans ID </param>
    ''' <param name="CompanyID">Company ID</param>
    ''' <param name="mysqlConn">MySQL Connection</param>
    ''' <returns>List of Challn</returns>
    ''' <date>2019/10/14 22:04:39</date> 
    Public Function GetPendingOurwardChallans(ByVal AccountTransID As Integer, ByVal CompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        ' Returns one row per btrans line of each matching bill, so a bill with three lines
        ' appears three times, each with the same Challn and BillDate. Bills are kept when
        ' MenuType is in 2000 to 2099 inclusive, CoID and AcTrnasID match, and Upd is not '1'. A
        ' NULL Upd also fails the <> test and is dropped.
        Dim dsPendingOurwardChallans As New DataSet
        Dim query As String = "SELECT `billmaster`.Challn," & _
            "`billmaster`.BillDate," & _
            "`btrans`.Desc1," & _
            "`btrans`.SPcs," & _
            "`btrans`.SQty,`btrans`.lotno, btrans.ItemCode FROM `billmaster` " & _
            "INNER JOIN `btrans` ON (`billmaster`.TrnasID = `btrans`.BillTransID) " & _
            "WHERE `billmaster`.MenuType BETWEEN 2000 AND 2099 AND `billmaster`.CoID =" & CompanyID & _
            " AND `billmaster`.AcTrnasID =" & AccountTransID & " AND `billmaster`.Upd <> '1'"
        Try
            ' A caller's connection is used as passed; MySqlDataAdapter.Fill opens a closed
            ' connection and closes it again afterwards, so either state works. Without one, a
            ' fresh connection is opened here and closed when its Using block ends.
            If Not IsNothing(mysqlConn) Then
                Using sqlAdapter As New MySqlDataAdapter(query, mysqlConn)
                    sqlAdapter.Fill(dsPendingOurwardChallans)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using sqlAdapter As New MySqlDataAdapter(query, newConn)
                        sqlAdapter.Fill(dsPendingOurwardChallans)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The error is not rethrown, so the DataSet created at the top is still returned,
            ' whatever state Fill left it in.
            Exceptions(ex.Message, "GetPendingOurwardChallans")
        Finally

        End Try
        Return dsPendingOurwardChallans
    End Function

    ''' <summary>
    ''' Save a record in SysParam File
    ''' </summary>
    ''' <param name="sparName">Parameter Name</param>
    ''' <param name="spval">Parameter Value (ie, For Boolean "1" means True and "0" means False)</param>
    ''' <param name="spDesc">Parameter Description (ie, Like Heading in Combo box, different value should belong to one description.</param>
    ''' <returns>Boolean value if the operation is successfull is true or else false</returns>
    ''' <remarks> </remarks>
    ''' <date>2019/10/22 19:57:17</date>
    Public Function SaveAppValues(ByVal sparName As String, ByVal spval As String, ByVal spDesc As String) As Boolean
        ' Stays False unless every step below completes without an exception.
        Dim RetVal As Boolean = False
        Try

            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                ' Deletes all rows with this name before inserting, so saving a name again
                ' replaces its value rather than adding a row beside it. The name is escaped
                ' because it is placed inside quotes in the SQL text; the insert below passes it
                ' as a parameter instead.
                ExecuteQuery("DELETE FROM SYSPARAM WHERE PARNAME = '" & MySqlHelper.EscapeString(sparName) & "'", True, mysqlconn)
                ' The delete and the procedure call run as separate statements with no
                ' transaction. If the call fails, the old row is already gone, RetVal stays False,
                ' and the name has no row until it is saved again.
                Using msqlCmd As New MySqlCommand("Insert_sysparam", mysqlconn)
                    msqlCmd.CommandType = CommandType.StoredProcedure
                    msqlCmd.Parameters.AddWithValue("pparname", sparName)
                    msqlCmd.Parameters.AddWithValue("pparvalue", spval)
                    msqlCmd.Parameters.AddWithValue("ppardesc", spDesc)
                    msqlCmd.ExecuteNonQuery()
                    ' Set only after ExecuteNonQuery returns; the count of affected rows is not
                    ' checked.
                    RetVal = True
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SaveAppValues")
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Fetch Business Nature
    ''' </summary>
    ''' <param name="mysqlConn">MySQL Connection </param>
    ''' <returns>Dataset </returns>
    ''' <remarks> </remarks>
    ''' <date>2019/10/22 20:02:57</date>
    Public Function GetBusinessNature(ByVal mysqlConn As MySqlConnection) As DataSet
        ' The connection is required here and there is no fallback to a new one, unlike the
        ' methods with an optional connection.
        Dim dsBusinessTypes As New DataSet
        ' Lists every conature row, left-joined to sysparam rows whose pardesc equals the nature.
        ' A nature with no matching parameter still appears, with a single space in pardesc and
        ' parvalue. A nature that matches several parameters appears once per parameter. Both
        ' tables carry the defaultsas schema, so the connection's default database does not affect
        ' them.
        Dim strQuery As String = "select conature.nature, ifnull(sysparam.pardesc,space(1)) as pardesc, ifnull(sysparam.parvalue,space(1)) as parvalue from defaultsas.conature left join defaultsas.sysparam on (conature.nature = sysparam.pardesc);"
        Try
            Using sqlAdapter As New MySqlDataAdapter(strQuery, mysqlConn)
                sqlAdapter.Fill(dsBusinessTypes)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetBusinessNature")
        Finally

        End Try
        Return dsBusinessTypes
    End Function

    ''' <summary>
    ''' Sums debits and credits per account for one company over an inclusive date range, and orders
    ''' the rows by account group name, then account name.
    ''' </summary>
    Public Function GetAccountDebitCreditTotals(FromDate As Date, ToDate As Date, CompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        ' The GROUP BY includes sub_transactions.OpeningBalance because the CASE expressions use
        ' it outside an aggregate. An account whose sub_transactions rows for the company hold two
        ' different opening balances therefore yields two rows.
        Dim dsDayBook As New DataSet
        ' Format keeps only the date part, so any time of day on FromDate or ToDate plays no part
        ' in the BETWEEN test.
        Dim dayFrom As String = Format(FromDate, "yyyy-MM-dd")
        Dim dayTo As String = Format(ToDate, "yyyy-MM-dd")

        ' TotalDebit takes a positive opening balance off the debit sum. TotCredit takes a
        ' negative one off the credit sum, so both totals show movement only. Example: debits of
        ' 5000 with an opening of 1200 give 3800, and credits of 3000 with an opening of -500 give
        ' 2500. A NULL opening balance, as for an account with no sub_transactions row for the
        ' company, fails both tests and leaves the plain sums. The garretra conditions in WHERE drop
        ' every account that has no garretra row for the company in the date range, even though the
        ' joins are LEFT joins.
        Dim strQuery As String = "SELECT" &
            " CASE WHEN sub_transactions.OpeningBalance > 0 THEN SUM(garretra.DrAmount) - sub_transactions.OpeningBalance ELSE SUM(garretra.DrAmount) END  AS TotalDebit," &
            "       CASE WHEN sub_transactions.OpeningBalance < 0 THEN SUM(garretra.CrAmount) + sub_transactions.OpeningBalance ELSE SUM(garretra.CrAmount) END AS TotCredit, " &
            "        acgroupmaster.AcGpName, accountmaster.AcName," &
            "garretra.AcYear," &
            "garretra.UserID," &
            "garretra.CompanyID," &
            "garretra.AcTrnasID," &
            "garretra.RefAcTrnasID, " &
            "garretra.GCODE," &
            "garretra.RefGCODE," &
            "sub_transactions.OpeningBalance " &
            "FROM accountmaster LEFT JOIN garretra ON (accountmaster.TrnasID = garretra.AcTrnasID) " &
            " LEFT JOIN sub_transactions ON (accountmaster.TrnasID = sub_transactions.AcTrnasID) AND garretra.CompanyID = sub_transactions.`CompanyID`" &
            "LEFT JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) " &
            "WHERE (garretra.CompanyID = '" & CompanyID & "') AND (garretra.AcDate BETWEEN '" & dayFrom & "' AND '" & dayTo & "') " &
            "GROUP BY accountmaster.`TrnasID`,sub_transactions.OpeningBalance ORDER BY acgroupmaster.AcGpName,accountmaster.AcName" & " ;"

        ' Same connection choice as the other methods with an optional connection; on failure the
        ' DataSet comes back as Fill left it.
        Try
            If Not IsNothing(mysqlConn) Then
                Using sqlAdapter As New MySqlDataAdapter(strQuery, mysqlConn)
                    sqlAdapter.Fill(dsDayBook)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using sqlAdapter As New MySqlDataAdapter(strQuery, newConn)
                        sqlAdapter.Fill(dsDayBook)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountDebitCreditTotals")
        Finally

        End Try

        Return dsDayBook
    End Function

    ''' <summary>
    ''' Builds a per-account balance from garretra rows for one company and date range. Only
    ''' accounts with at least one such row appear. The result is a DataTable ordered by account id,
    ''' and the caller must supply an open or closed connection.
    ''' </summary>
    Public Function GetAccountBalance(companyid As Integer, fromdt As Date, todt As Date, mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        ' IFNULL around each SUM turns a group with no amounts into 0, so BAL stays numeric.
        ' Example: debits 5000 and credits all NULL give DRBAL 5000, CRBAL 0, BAL 5000. A row with
        ' no accountmaster match gets an ACCOUNT of four spaces (a space, two spaces, a space).
        ' Rows with BillID -100, or a NULL BillID, are left out. In a .NET custom format, "/"
        ' becomes the current culture's date separator, so the date text may use another mark;
        ' MySQL's relaxed date parsing accepts any punctuation as a delimiter.
        Dim query As String = "SELECT garretra.AcTrnasID AS ACID,IFNULL(SUM(GARRETRA.DrAmount), 0) - IFNULL(SUM(GARRETRA.CrAmount), 0) AS BAL, " & _
                                                      "IFNULL(SUM(GARRETRA.DrAmount), 0) AS DRBAL," & _
                                                      "IFNULL(SUM(GARRETRA.CrAmount), 0) AS CRBAL, " & _
                                                      "CONCAT(IFNULL(accountmaster.AcName, SPACE(1))," & _
                                                        "'  ', IFNULL(accountmaster.accode, SPACE(1))) AS ACCOUNT " & _
                                                        "FROM garretra " & _
                                                        "LEFT OUTER JOIN accountmaster ON (garretra.AcTrnasID = accountmaster.TrnasID) " & _
                                                        "WHERE (garretra.CompanyID =" & companyid & ") AND (GARRETRA.BillID <> -100) AND " & _
                                                        " (GARRETRA.AcDate BETWEEN '" & Format(fromdt, "yyyy/MM/dd") & "' AND '" & Format(todt, "yyyy/MM/dd") & "') " & _
                                                        "GROUP BY GARRETRA.AcTrnasID " & _
                                                        "ORDER BY garretra.AcTrnasID;"
        ' Errors are passed to Exceptions and the table is returned anyway.
        Try
            Using sqlAdapter As New MySqlDataAdapter(query, mysqlconn)
                sqlAdapter.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountBalance")
        End Try
        Return dtbl
    End Function

    ''' <summary>
    ''' Reads the stored opening, current, debit and credit balances from sub_transactions for one
    ''' company, with no date range and no summing of garretra rows.
    ''' </summary>
    Public Function GetTrialBalance(companyid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        ' CONCAT gives NULL if AcName or accode is NULL, so an account missing either shows
        ' 'ACCOUNT NOT FOUND', as does one with no accountmaster row. A name CASH with code C01
        ' shows as "CASH [C01]". Rows are sorted by group type, then group name, then account.
        ' Rows with no group have NULL sort keys, which MySQL places first in ascending order.
        Dim query As String = "SELECT IFNULL(acgroupmaster.AcGpName, 'GROUP NOT FOUND') AS ACGROUP, " & _
                                                    "IFNULL(CONCAT(accountmaster.AcName,' [',accountmaster.accode,']'),'ACCOUNT NOT FOUND') AS ACCOUNT, " & _
                                                    "sub_transactions.OpeningBalance AS OPBAL,sub_transactions.Balance AS BAL,sub_transactions.DRBAL," & _
                                                    " sub_transactions.CRBAL, accountmaster.TrnasID AS ACID" & _
                                                    " FROM sub_transactions " & _
                                                    "LEFT OUTER JOIN accountmaster ON (sub_transactions.AcTrnasID = accountmaster.TrnasID) " & _
                                                    "LEFT OUTER JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID)" & _
                                                    " WHERE (sub_transactions.CompanyID = " & companyid & ") " & _
                                                    " ORDER BY acgroupmaster.AcGpType,acgroupmaster.AcGpName,accountmaster.AcName;"
        Try
            Using sqlAdapter As New MySqlDataAdapter(query, mysqlconn)
                sqlAdapter.Fill(dtbl)
            End Using
        Catch ex As Exception
            ' A failed query leaves the returned table as Fill left it, with no exception reaching
            ' the caller.
            Exceptions(ex.Message, "GetTrialBalance")
        End Try
        Return dtbl
    End Function


    ''' <summary>
    ''' Get The pending bill list
    ''' </summary>
    ''' <param name="PListEnum">Selects pending or tallied bills</param>
    ''' <param name="FromDate">Bill List from date</param>
    ''' <param name="dToDate">Billlist to date</param>
    ''' <param name="CompanyID">CompanyID</param>
    ''' <param name="IsForSale">TRUE or FALSE (TRUE for SALE,FALSE For PURCHASE)</param>
    ''' <param name="AccID">Account Trans ID</param>
    ''' <param name="mysqlConn">MYSQL CONNECTION</param>
    ''' <returns>DataSet</returns>
    ''' <date>2019/10/23 14:42:04</date>
    Public Function GetPendingList(ByVal PListEnum As PendingListEnum, ByVal FromDate As Date, ByVal dToDate As Date, ByVal CompanyID As Integer, ByVal IsForSale As Boolean, Optional ByVal AccID As Integer = 0, Optional ByVal MenuAccount As Integer = 0, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        ' Lists bills for one company and date range with the account's address, city, state,
        ' area, broker, group account and any receipt slip linked to the bill.
        Dim dsPendingList As New DataSet
        ' Both dates become yyyy-MM-dd text, and BETWEEN includes both ends.
        Dim sFromDate As String = Format(FromDate, "yyyy-MM-dd")
        Dim sToDate As String = Format(dToDate, "yyyy-MM-dd")
        ' IsForSale picks MenuType 200 to 299, otherwise 100 to 199. PendingListEnum.Pening adds
        ' Upd = '0', Tallied adds Upd = '1', and any other value adds no Upd filter. AccID and
        ' MenuAccount add filters only when above zero. With an AccID, sorting by account name is
        ' dropped. Example: IsForSale True, Tallied, AccID 15 and MenuAccount 0 give MenuType 200
        ' to 299, Upd = '1', AcTrnasID=15, ORDER BY billmaster.BillDate. The broker join needs the
        ' account's broker code and the bill's BrokerCode to agree, otherwise Broker is NULL.
        ' GROUP BY billmaster.Bill leaves one row per bill number. When several recdtrn rows
        ' match, the slip columns come from one of them, so the server must accept non-aggregated
        ' columns in a grouped select.
        Dim query As String = "SELECT accountmaster.AcName," & _
            "CONCAT(accountmaster.AcFlatNo, ' ', accountmaster.AcStreetRd, ' ', accountmaster.AcOthers) AS Address," & _
            " citymaster.CityName,statemaster.StName,AcBroker.AcName AS Broker,areamaster.AreaName,AcGroup.AcName AS GroupName," & _
            "billmaster.Bill, billmaster.BillDate,billmaster.NetAmount,recdtrn.TransDate AS SlipDate," & _
            "recdtrn.SlipNo,recdtrn.AcTransID AS reAcTID,billmaster.AcTrnasID AS bmAcTID, " & _
            "billmaster.RecPayAmount FROM billmaster " & _
            "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " & _
            "LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) " & _
            "LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID) " & _
            "LEFT OUTER JOIN accountmaster AcBroker ON (AcBroker.TrnasID = accountmaster.AcBrokerCode) AND (billmaster.BrokerCode = AcBroker.TrnasID) " & _
            "LEFT OUTER JOIN areamaster ON (accountmaster.AreaCode = areamaster.TrnasID) " & _
            "LEFT OUTER JOIN accountmaster AcGroup ON (AcGroup.TrnasID = accountmaster.AcGrpID) " & _
            "LEFT OUTER JOIN recdtrn ON (billmaster.SlipVoucher = recdtrn.VoucherNo) " & _
            "WHERE billmaster.CoID =" & CompanyID & _
            IIf(IsForSale, " AND billmaster.MenuType BETWEEN 200 AND 299 ", " AND billmaster.MenuType BETWEEN 100 AND 199 ") & _
            IIf(PListEnum = PendingListEnum.Pening, "AND  billmaster.Upd = '0'", IIf(PListEnum = PendingListEnum.Tallied, "AND  billmaster.Upd = '1'", "")) & _
            " AND billmaster.BillDate BETWEEN '" & sFromDate & "' AND '" & sToDate & "'" & _
            IIf(AccID > 0, " AND billmaster.AcTrnasID=" & AccID, "") & _
            IIf(MenuAccount > 0, " AND billmaster.mnuAcTransID=" & MenuAccount, "") & _
            " GROUP BY billmaster.Bill " & _
            IIf(AccID > 0, "ORDER BY billmaster.BillDate;", "ORDER BY accountmaster.AcName,billmaster.BillDate;")
        ' Uses the caller's connection if given, otherwise opens and disposes one of its own.
        Try
            If Not IsNothing(mysqlConn) Then
                Using sqlAdapter As New MySqlDataAdapter(query, mysqlConn)
                    sqlAdapter.Fill(dsPendingList)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using sqlAdapter As New MySqlDataAdapter(query, newConn)
                        sqlAdapter.Fill(dsPendingList)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The DataSet is returned even after an error, so an empty list does not prove there
            ' are no bills.
            Exceptions(ex.Message, "GetPendingList")
        Finally
        End Try
        Return dsPendingList
    End Function

    ''' <summary>
    ''' Get the pending bill list for handwork
    ''' </summary>
    ''' <param name="PListEnum">Not used because we are not Enumerating Tallied or pending</param>
    ''' <param name="FromDate">Bill List from date</param>
    ''' <param name="dToDate">Billlist to date</param>
    ''' <param name="CompanyID">Company ID</param>
    ''' <param name="IsForSale">Not used for Handwork</param>
    ''' <param name="AccID">Account Trans ID</param>
    ''' <param name="MenuAccount">No MenuType control, so showing both labour and Handwork</param>
    ''' <param name="mysqlConn">Optional MySQL Connection</param>
    ''' <returns>DataSet</returns>
    ''' <date>2019/10/23 14:44:54</date>
    Public Function GetHandworkPening(ByVal PListEnum As PendingListEnum, ByVal FromDate As Date, ByVal dToDate As Date, ByVal CompanyID As Integer, ByVal IsForSale As Boolean, Optional ByVal AccID As Integer = 0, Optional ByVal MenuAccount As Integer = 0, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        ' Lists handwork bills for one company and, when AccID is not 0, for one account. The
        ' filter is menumaster.ParantMenu = 'Handwork', matched through the bill's MenuType.
        Dim dsPendingList As New DataSet
        Dim sFromDate As String = Format(FromDate, "yyyy-MM-dd")
        Dim sToDate As String = Format(dToDate, "yyyy-MM-dd")
        ' The WHERE clause filters on company, the optional account and 'Handwork' only. All joins
        ' are inner, so a bill with no btrans line, no account or no menumaster row for its
        ' MenuType is not listed. GROUP BY billmaster.TrnasID gives one row per bill, and SQty and
        ' conqty come from one of its btrans rows rather than a total. When AccID is 0, the WHERE
        ' clause starts directly with the company test.
        Dim query As String = "SELECT companymaster.CoName,accountmaster.AcName,btrans.SQty,btrans.conqty,billmaster.BillDate, billmaster.Challn," & _
            "billmaster.Bill,accountmaster.TrnasID " & _
            "FROM companymaster " & _
            "INNER JOIN billmaster ON (companymaster.TrnasID = billmaster.CoID) " & _
            "INNER JOIN btrans ON (billmaster.TrnasID = btrans.BillTransID) " & _
            "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " & _
            "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " & _
            "WHERE " & IIf(AccID = 0, "", "accountmaster.TrnasID =" & AccID & " AND ") & "companymaster.TrnasID =" & CompanyID & " AND " & _
            "menumaster.ParantMenu = 'Handwork' GROUP BY billmaster.TrnasID;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using sqlAdapter As New MySqlDataAdapter(query, mysqlConn)
                    sqlAdapter.Fill(dsPendingList)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using sqlAdapter As New MySqlDataAdapter(query, newConn)
                        sqlAdapter.Fill(dsPendingList)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Errors end here and the DataSet is still returned.
            Exceptions(ex.Message, "GetHandworkPening")
        Finally
        End Try
        Return dsPendingList
    End Function

    ''' <summary>
    ''' Get Bank Slip Details
    ''' </summary>
    ''' <param name="pCompanyID">Company ID</param>
    ''' <param name="iBankID">Bank ID</param>
    ''' <param name="sSplip">Slips</param>
    ''' <param name="mysqlConn">MySql Connection</param>
    ''' <returns>DataSet</returns>
    ''' <date>2019/10/23 22:29:51</date>
    Public Function GetBankSlipDetails(ByVal pCompanyID As Integer, ByVal iBankID As Integer, ByVal sSplip As String, Optional ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection = Nothing) As DataSet
        ' Lists garretra rows posted against the bank account iBankID for one company. Each row
        ' shows the name and city of the other account, reached through RefAcTrnasID.
        Dim dsBankSlip As New DataSet
        ' Only rows with MenuType 400 to 499 and BillID -10 are kept. An empty sSplip lists every
        ' slip; otherwise Slips must equal the escaped text. IIf evaluates both branches, and this
        ' line runs before the Try, so a Nothing sSplip throws at .Length and the exception
        ' reaches the caller. The inner join to garretra drops accounts with no such rows, while a
        ' missing city only leaves CityName NULL.
        Dim query As String = "SELECT citymaster.CityName,accountmaster.AcName,garretra.AcDate,garretra.DrAmount, garretra.CrAmount,garretra.ChequeNo,garretra.rpbills,garretra.Remarks" & _
            " FROM accountmaster LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) INNER JOIN garretra ON (accountmaster.TrnasID = garretra.RefAcTrnasID) WHERE garretra.AcTrnasID =" & iBankID & " AND garretra.CompanyID =" & pCompanyID & " AND garretra.MenuType BETWEEN 400 AND 499 AND garretra.BillID = -10 " & IIf(sSplip.Length = 0, "", " AND garretra.Slips = '" & MySqlHelper.EscapeString(sSplip) & "' ") & "ORDER BY accountmaster.AcName, citymaster.CityName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using sqlAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(query, mysqlConn)
                    sqlAdapter.Fill(dsBankSlip)
                End Using
            Else
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using sqlAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(query, newConn)
                        sqlAdapter.Fill(dsBankSlip)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "BankAccountDetails")
        Finally
        End Try
        Return dsBankSlip
    End Function

    ''' <summary>
    ''' Finds the company's bank accounts by linking imp_acctrans to accountmaster and keeping names
    ''' that contain BANK. Each row carries the account's cheque series and address.
    ''' </summary>
    Public Function BankAccountDetails(ByVal pCompanyID As Integer, Optional ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection = Nothing) As DataSet
        Dim dsBankAcDetails As New DataSet
        ' chequemaster is joined on both account and company. An account with no cheque record
        ' still appears, with NULL cheque columns. One with several cheque records appears once
        ' per record.
        Dim query As String = "SELECT accountmaster.TrnasID,chequemaster.AccountNo,chequemaster.Chq_Serial_Starts, " & _
            "chequemaster.Chq_Serial_Ends,chequemaster.Current_Chq_No, " & _
            "accountmaster.AcName,CONCAT(accountmaster.AcFlatNo, ' ', accountmaster.AcStreetRd," & _
            " ' ', accountmaster.AcOthers) AS address, citymaster.CityName, statemaster.StName," & _
            " areamaster.AreaName, accountmaster.Locked FROM imp_acctrans " & _
            "INNER JOIN accountmaster ON (imp_acctrans.AccID = accountmaster.TrnasID) " & _
            "LEFT OUTER JOIN chequemaster ON (accountmaster.TrnasID = chequemaster.BankAcID) " & _
            " AND (imp_acctrans.CompanyID = chequemaster.CompanyID)" & _
            " LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN" & _
            " statemaster ON (accountmaster.AcState = statemaster.TrnasID) " & _
            "LEFT OUTER JOIN areamaster ON (accountmaster.AreaCode = areamaster.TrnasID) " & _
            "WHERE imp_acctrans.CompanyID = " & pCompanyID & " AND accountmaster.AcName LIKE '%BANK%';"
        Try
            If Not IsNothing(mysqlConn) Then
                Using sqlAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(query, mysqlConn)
                    sqlAdapter.Fill(dsBankAcDetails)
                End Using
            Else
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using sqlAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(query, newConn)
                        sqlAdapter.Fill(dsBankAcDetails)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Errors are passed to Exceptions, and the possibly empty DataSet is returned.
            Exceptions(ex.Message, "BankAccountDetails")
        Finally

        End Try
        Return dsBankAcDetails
    End Function

    ''' <summary>
    ''' Fetch all accounts with their area, city, state and party group
    ''' </summary>
    ''' <param name="mysqlConn">MYSQL Connections</param>
    ''' <date>2019/10/21 12:27:17</date> 
    Public Function ExploreAccounts(Optional ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection = Nothing) As DataSet
        ' Reads every account in accountmaster with no company or user filter. It adds area, city
        ' and state names and the name of the account referenced by AcGrpID as GpName.
        Dim dsAccountDetails As New DataSet
        ' PartyGp is a second copy of accountmaster, joined by AcGrpID to give the group account's
        ' name. All joins are outer, so accounts with no area, city, group or state still appear
        ' with NULL in those columns.
        Dim query As String = "SELECT accountmaster.AcName," &
            "areamaster.AreaName," &
            "citymaster.CityName, statemaster.StName," &
            "CONCAT(accountmaster.AcFlatNo, ' '," &
            " accountmaster.AcStreetRd, ' ',accountmaster.AcOthers) AS address," &
            " PartyGp.AcName AS GpName,accountmaster.Locked," &
            "accountmaster.AcGpName, " &
            "accountmaster.AcGpType," &
            "accountmaster.mobile,accountmaster.TrnasID," &
            "accountmaster.AcGrpID, accountmaster.AcTypeGrpID," &
            "accountmaster.AcType,accountmaster.CityCode," &
            "accountmaster.AcState, accountmaster.AcPIN," &
            "accountmaster.AcPhone,accountmaster.AcBrokerCode," &
            "accountmaster.AcDRAmt, accountmaster.AcCRAmt," &
            "accountmaster.AcLimit,accountmaster.AcDays," &
            "accountmaster.AcSDays, accountmaster.AcUPD," &
            "accountmaster.AcLPage,accountmaster.AcTERMS," &
            "accountmaster.AcPerson, accountmaster.AcEMAIL," &
            "accountmaster.AcFAX,accountmaster.AcGSTTIN," &
            "accountmaster.AcCSTTIN, accountmaster.AcPAN," &
            "accountmaster.AcTAN,accountmaster.AcExiseNO, " &
            "accountmaster.AreaCode,accountmaster.TrnsprtrCode, " &
            "accountmaster.HasteCode,accountmaster.CompanyID," &
            "accountmaster.UserID,accountmaster.CreatedOn, " &
            "accountmaster.AcDHARA,accountmaster.Percentage, " &
            "accountmaster.item,accountmaster.remark,accountmaster.AcTDS" &
            " FROM accountmaster " &
            "LEFT OUTER JOIN areamaster ON (accountmaster.AreaCode = areamaster.TrnasID) " &
            "LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID)" &
            " LEFT OUTER JOIN accountmaster PartyGp ON (PartyGp.TrnasID = accountmaster.AcGrpID)" &
            " LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID) " &
            "ORDER BY accountmaster.AcName,areamaster.AreaName,citymaster.CityName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using sqlAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(query, mysqlConn)
                    sqlAdapter.Fill(dsAccountDetails)
                End Using
            Else
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using sqlAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(query, newConn)
                        sqlAdapter.Fill(dsAccountDetails)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The DataSet is returned even when the query failed.
            Exceptions(ex.Message, "ExploreAccounts")
        Finally

        End Try
        Return dsAccountDetails
    End Function

    ''' <summary>
    ''' Fetch all items from item master ordered by name
    ''' </summary>
    ''' <param name="mysqlConn">MYSQL Connections</param>
    ''' <date>2019/10/21 12:27:17</date> 
    Public Function ExploreItems(Optional ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection = Nothing) As DataSet
        Dim dsItems As New DataSet
        ' SELECT * means the columns follow the table definition, so code reading them by position
        ' shifts if the table changes.
        Dim query As String = "SELECT * from itemmaster ORDER BY itemmaster.ItemName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using sqlAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(query, mysqlConn)
                    sqlAdapter.Fill(dsItems)
                End Using
            Else
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using sqlAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(query, newConn)
                        sqlAdapter.Fill(dsItems)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Errors are passed to Exceptions and are not rethrown.
            Exceptions(ex.Message, "ExploreItems")
        Finally

        End Try
        Return dsItems
    End Function

    ''' <summary>
    ''' Fetching Voucher Nos
    ''' </summary>
    ''' <param name="menuType"> Menu TYPE</param>
    ''' <param name="mysqlConn">Optional MySql Connection.</param>
    ''' <returns>Returns data set with VoucherNos</returns>
    ''' <date> 2019/11/06 15:06:08</date>
    Public Function GetBillVouchers(ByVal menuType As Integer, ByVal CompanyID As Integer, Optional ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection = Nothing) As DataSet
        Dim dsVouchers As New DataSet
        ' Returns only VoucherNo for bills of exactly this MenuType and company, one row per bill,
        ' so repeated numbers appear repeatedly. The sort follows the column's type in the
        ' database.
        Dim query As String = "SELECT VoucherNo FROM billmaster WHERE MenuType=" & menuType & " AND CoID=" & CompanyID & " ORDER  BY VoucherNo;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using sqlAdapter As New MySqlDataAdapter(query, mysqlConn)
                    sqlAdapter.Fill(dsVouchers)
                End Using
            Else
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using sqlAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(query, newConn)
                        sqlAdapter.Fill(dsVouchers)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' A failure returns the DataSet as it stands, with no exception reaching the caller.
            Exceptions(ex.Message, "GetBillVouchers")
        Finally

        End Try
        Return dsVouchers
    End Function

End Class
