' Reads account, broker, bill and lookup data from a MySQL database. Single lookups come back as
' plain strings, often as semicolon-separated fields, and lists come back as DataSet or DataTable
' objects. Most methods take an optional MySqlConnection: when one is passed the query runs on it
' and it is left open for the caller, otherwise the method opens its own connection from
' dbConnBuildr.ConnectionString and disposes it before returning. Readers are closed in Finally,
' because a MySqlConnection allows only one open reader at a time and a shared connection must be
' free for the caller's next query. Exceptions are caught and handed, with the method's name, to
' Exceptions, and the method then returns whatever default or partial value it held.
Imports MySql.Data.MySqlClient
Imports System.Data.Common

Partial Public Class Fetch
    Inherits ObjectDisposeClass

    ''' <summary>
    ''' Returns the group row as "TrnasID;AcGpName;AcGpType", or "" when no row matches. This method
    ''' has no connection parameter, so it always opens its own connection.
    ''' </summary>
    Function GetAccountGroupMaster(mTransID As Integer) As String
        Dim acName As String = ""
        Dim mySQLReader As MySqlDataReader = Nothing
        Dim mySqlQuery As String = "SELECT TrnasID, AcGpName,AcGpType FROM acgroupmaster WHERE TrnasID=" & mTransID & ";"
        Try
            Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                cn.Open()
                Using mySqlCmd As New MySqlCommand(mySqlQuery, cn)
                    mySQLReader = mySqlCmd.ExecuteReader
                    If mySQLReader.HasRows = True Then
                        While mySQLReader.Read
                            ' The loop reads every row and overwrites acName each time, so if
                            ' several rows match, the last one wins. A NULL id leaves that row's
                            ' result unchanged.
                            If mySQLReader.IsDBNull(0) = False Then
                                ' Example: id 7, name "Cash", type 1 gives "7;Cash;1". If AcGpName
                                ' or AcGpType is NULL, GetString or GetInt32 throws, and the text
                                ' built so far (for example "7;") is what gets returned.
                                acName = mySQLReader.GetInt32("TrnasID").ToString & ";"
                                acName = acName & mySQLReader.GetString("AcGpName") & ";"
                                acName = acName & mySQLReader.GetInt32("AcGpType").ToString
                            End If
                        End While
                    End If
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountGroupMaster")
        Finally
            ' The reader is declared outside the Using blocks so it can be closed here even when
            ' an exception interrupts the read.
            If IsNothing(mySQLReader) = False Then mySQLReader.Close()
        End Try
        Return acName
    End Function
    ''' <summary>
    ''' Get the Account Name with Code
    ''' </summary>
    ''' <param name="mAccountID">TransID of the Account</param>
    Function GetAccountName(mAccountID As Integer, Optional mysqlConn As MySqlConnection = Nothing, Optional ShowCode As Boolean = True) As String
        ' Returns "" when the account is missing, when its name is NULL, or when the query fails.
        Dim acName As String = ""
        Dim mySQLReader As MySqlDataReader = Nothing
        Dim mySqlQuery As String = ""
        Try
            If ShowCode = True Then
                ' MySQL CONCAT yields NULL if any argument is NULL, so an account with a NULL
                ' accode gives a NULL column. The IsDBNull check then leaves the result "", not a
                ' bare name. Example: AcName "Cash", accode "C1" gives "Cash [C1]".
                mySqlQuery = "SELECT concat(AcName,' [',accode,']')  as AcName FROM accountmaster WHERE TrnasID=" & mAccountID & ";"
            Else
                mySqlQuery = "SELECT AcName  as AcName FROM accountmaster WHERE TrnasID=" & mAccountID & ";"
            End If

            ' A passed connection is used as is and never opened here, so the caller must open it
            ' first or ExecuteReader fails. It is also not disposed, so it stays usable after the
            ' call.
            If IsNothing(mysqlConn) = False Then
                Using mySqlCmd As New MySqlCommand(mySqlQuery, mysqlConn)
                    mySQLReader = mySqlCmd.ExecuteReader
                    If mySQLReader.HasRows = True Then
                        While mySQLReader.Read
                            If mySQLReader.IsDBNull(0) = False Then
                                ' Item returns an Object, and the assignment relies on implicit
                                ' conversion to String. The column alias AcName is the same in
                                ' both query variants, so this line serves either choice of
                                ' ShowCode.
                                acName = mySQLReader.Item("AcName")
                            End If
                        End While
                    End If
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using mySqlCmd As New MySqlCommand(mySqlQuery, cn)
                        mySQLReader = mySqlCmd.ExecuteReader
                        If mySQLReader.HasRows = True Then
                            While mySQLReader.Read
                                If mySQLReader.IsDBNull(0) = False Then
                                    acName = mySQLReader.Item("AcName")
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountName")
        Finally
            ' Closing the reader here matters most in the passed-connection branch. There nothing
            ' else closes it, and the caller's connection would stay blocked for further commands.
            If IsNothing(mySQLReader) = False Then mySQLReader.Close()
        End Try
        Return acName
    End Function

    ''' <summary>
    ''' Same pattern as GetAccountName but reads only cityname. It returns "" for a missing account
    ''' or a NULL city.
    ''' </summary>
    Function GetAccountCityName(mAccountID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As String
        Dim CityName As String = ""
        Dim mySQLReader As MySqlDataReader = Nothing
        Dim mySqlQuery As String = ""
        Try
            mySqlQuery = "SELECT cityname FROM accountmaster WHERE TrnasID=" & mAccountID & ";"
            If IsNothing(mysqlConn) = False Then
                Using mySqlCmd As New MySqlCommand(mySqlQuery, mysqlConn)
                    mySQLReader = mySqlCmd.ExecuteReader
                    If mySQLReader.HasRows = True Then
                        While mySQLReader.Read
                            If mySQLReader.IsDBNull(0) = False Then
                                CityName = mySQLReader.Item("cityname")
                            End If
                        End While
                    End If
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using mySqlCmd As New MySqlCommand(mySqlQuery, cn)
                        mySQLReader = mySqlCmd.ExecuteReader
                        If mySQLReader.HasRows = True Then
                            While mySQLReader.Read
                                If mySQLReader.IsDBNull(0) = False Then
                                    CityName = mySQLReader.Item("cityname")
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountCityName")
        Finally
            If IsNothing(mySQLReader) = False Then mySQLReader.Close()
        End Try
        Return CityName
    End Function
    ''' <summary>
    ''' Looks for another cheque entry whose bank account has the given name. It returns that
    ''' entry's BankAcID, or 0 when none exists. The row being edited is skipped by comparing
    ''' chequemaster.TrnasID with CurrentTransID.
    ''' </summary>
    Function GetDuplicateBankEntry(mBankName As String, CompanyID As Integer, CurrentTransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As Integer
        Dim retBankID As Integer = 0
        Dim mySQLReader As MySqlDataReader = Nothing
        ' Example: while editing cheque 12 with bank name "BankX", cheque 12 is excluded. If
        ' cheque 15 points to account 40 named "BankX", the result is 40. Only the name is bound
        ' as a parameter; the id is concatenated into the text.
        Dim mySqlQuery As String = "Select chequemaster.BankAcID FROM accountmaster INNER JOIN chequemaster ON (accountmaster.TrnasID = chequemaster.BankAcID) WHERE accountmaster.AcName=@BankName AND chequemaster.TrnasID <> " & CurrentTransID & ";"
        Try
            If IsNothing(mysqlConn) = False Then
                Using mySqlCmd As New MySqlCommand(mySqlQuery, mysqlConn)
                    ' If(mBankName, "") turns Nothing into an empty string, so the parameter
                    ' always has a value and a null name matches only accounts whose AcName is
                    ' empty.
                    mySqlCmd.Parameters.AddWithValue("@BankName", If(mBankName, ""))
                    mySQLReader = mySqlCmd.ExecuteReader
                    If mySQLReader.HasRows = True Then
                        While mySQLReader.Read
                            If mySQLReader.IsDBNull(0) = False Then
                                ' With several matching cheques, the BankAcID of the last row read
                                ' is returned.
                                retBankID = mySQLReader.Item("BankAcID")
                            End If
                        End While
                    End If
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using mySqlCmd As New MySqlCommand(mySqlQuery, cn)
                        mySqlCmd.Parameters.AddWithValue("@BankName", If(mBankName, ""))
                        mySQLReader = mySqlCmd.ExecuteReader
                        If mySQLReader.HasRows = True Then
                            While mySQLReader.Read
                                If mySQLReader.IsDBNull(0) = False Then
                                    retBankID = mySQLReader.Item("BankAcID")
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetDuplicateBankEntry")
        Finally
            If IsNothing(mySQLReader) = False Then mySQLReader.Close()
        End Try
        Return retBankID
    End Function
    ''' <summary>
    ''' Lists accounts of type 'BRKR' as TransID and BrokerName, sorted by name, in the first table
    ''' of the returned DataSet. ReferredAcTransID removes one account from the list; with its
    ''' default of 0, only a row with TrnasID 0 would be dropped.
    ''' </summary>
    Function GetBrokers(Optional ReferredAcTransID As Integer = 0, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsBrokers As New DataSet
        Dim selectQuery As String = "SELECT accountmaster.TrnasID AS TransID, accountmaster.AcName AS BrokerName FROM accountmaster WHERE (accountmaster.AC_TR_TYPE='BRKR') AND (accountmaster.TrnasID <>" & ReferredAcTransID & ") ORDER BY accountmaster.AcName;"

        Try
            If IsNothing(mysqlConn) = False Then
                ' DataAdapter.Fill opens a closed connection and closes it again afterwards, so
                ' unlike the reader methods this branch also works with a passed connection that
                ' is not yet open.
                Using cn As New MySqlDataAdapter(selectQuery, mysqlConn)
                    cn.Fill(dsBrokers)
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using DA As New MySqlDataAdapter(selectQuery, cn)
                        DA.Fill(dsBrokers)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' On failure the DataSet is returned empty or partly filled rather than Nothing, so
            ' callers can still index into it only if a table was created.
            Exceptions(ex.Message, "GetBrokers")
        Finally
        End Try
        Return dsBrokers
    End Function
    ''' <summary>
    ''' Returns one column of the distinct checker values across all bills. MySQL's DISTINCT folds
    ''' all NULLs into one row, and an ascending ORDER BY places that NULL row first.
    ''' </summary>
    Function GetTAKACheckers(Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim dtTakaCheckers As New DataTable
        Dim selectQuery As String = "SELECT DISTINCT billmaster.checker FROM billmaster ORDER BY checker;"

        Try
            If IsNothing(mysqlConn) = False Then
                Using cn As New MySqlDataAdapter(selectQuery, mysqlConn)
                    cn.Fill(dtTakaCheckers)
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using DA As New MySqlDataAdapter(selectQuery, cn)
                        DA.Fill(dtTakaCheckers)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTAKACheckers")
        Finally
        End Try
        Return dtTakaCheckers
    End Function
    ''' <summary>
    ''' Lists outward bills of one mill account and company with their summed PCS and QTY, one row
    ''' per bill (outid). The connection is required here: there is no fallback to a new one, so
    ''' passing Nothing makes Fill fail and an empty table is returned.
    ''' </summary>
    Function GetOutwardTransforLOT(pmillid As Integer, pcompanyid As Integer, showPending As Boolean, oldonly As Boolean, mysqlConn As MySqlConnection) As DataTable
        Dim dtOutward As New DataTable
        Dim SelectQuery As String = "SELECT billmaster.TrnasID AS outid, billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,btrans.DESC1,SUM(btrans.PCS) AS PCS, SUM(btrans.QTY) AS QTY,btrans.BILLTRANSID, btrans.LOTNO,ifnull(billmaster.LRNumber,'') as lrno,"
        ' INWARD holds the BILLTRANSID of the first btrans line whose OUT_BILL_ID equals this
        ' bill's id, or 0 when no such line exists. LIMIT 1 keeps the subquery to a single value.
        SelectQuery = SelectQuery & "IFNULL((SELECT btrans.`BILLTRANSID` FROM BTRANS WHERE (BTRANS.`OUT_BILL_ID`=outid) LIMIT 1),0) AS INWARD "
        ' oldonly selects MenuType exactly 3200; otherwise the range is 3201 to 3299. showPending
        ' keeps only lines whose trimmed lot number has length 0 and sorts by VoucherNo and
        ' BillDate; without it, all lines are grouped and sorted by VoucherNo and LOTNO. A NULL
        ' lotno gives a NULL LENGTH, so such lines do not pass the pending filter.
        SelectQuery = SelectQuery & "FROM btrans INNER JOIN billmaster ON (btrans.BILLTRANSID = billmaster.TrnasID) WHERE (billmaster.AcTrnasID =" & pmillid & ") AND (billmaster.MenuType BETWEEN " & IIf(oldonly = True, " 3200 AND 3200 ", " 3201 AND 3299 ") & ") AND (billmaster.CoID = " & pcompanyid & ") " & IIf(showPending = True, " AND (LENGTH(TRIM(btrans.lotno)) = 0) GROUP BY outid ORDER BY billmaster.VoucherNo,billmaster.BillDate;", " GROUP BY outid ORDER BY billmaster.VoucherNo,btrans.LOTNO;")

        Try
            Using cn As New MySqlDataAdapter(SelectQuery, mysqlConn)
                cn.Fill(dtOutward)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetOutwardTransforLOT")
        Finally
        End Try
        Return dtOutward
    End Function
    ''' <summary>
    ''' Same shape as GetTAKACheckers, returning the distinct godown values of billmaster with any
    ''' NULL folded into one row sorted first.
    ''' </summary>
    Function GetGodowns(Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim dtGodowns As New DataTable
        Dim selectQuery As String = "SELECT DISTINCT billmaster.godown FROM billmaster ORDER BY godown;"

        Try
            If IsNothing(mysqlConn) = False Then
                Using cn As New MySqlDataAdapter(selectQuery, mysqlConn)
                    cn.Fill(dtGodowns)
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using DA As New MySqlDataAdapter(selectQuery, cn)
                        DA.Fill(dtGodowns)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetGodowns")
        Finally
        End Try
        Return dtGodowns
    End Function
    ''' <summary>
    ''' Returns "brokerid;brokername" for the broker linked to the account through acbrokercode,
    ''' using a self-join on accountmaster.
    ''' </summary>
    Function GetBrokerOfAnAccount(mAccountID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As String
        ' "0; " is kept when the account does not exist or the query fails. The IFNULL defaults in
        ' the query give the same "0; " when the account exists but has no broker, so callers see
        ' one form for "no broker".
        Dim retBrokerString As String = "0; "
        Dim mySqlQuery As String = ""
        Dim dtBroker As New DataTable
        Try

            mySqlQuery = "select ifnull(broker.trnasid, 0) as brokerid,ifnull(broker.acname, space(1)) as brokername from accountmaster left join accountmaster broker on (broker.trnasid=accountmaster.acbrokercode) where (accountmaster.trnasid = " & mAccountID & ");"

            If IsNothing(mysqlConn) = False Then
                ' Only the first row of the first table returned by ExecuteQuery is used.
                dtBroker = ExecuteQuery(mySqlQuery, mysqlConn).Tables(0)
                If dtBroker.Rows.Count > 0 Then
                    retBrokerString = dtBroker.Rows(0).Item("brokerid") & ";" & dtBroker.Rows(0).Item("brokername")
                End If
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    ' The own-connection branch opens the connection before handing it to
                    ' ExecuteQuery, so both branches give ExecuteQuery an open connection.
                    dtBroker = ExecuteQuery(mySqlQuery, cn).Tables(0)
                    If dtBroker.Rows.Count > 0 Then
                        retBrokerString = dtBroker.Rows(0).Item("brokerid") & ";" & dtBroker.Rows(0).Item("brokername")
                    End If
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerOfAnAccount")
        Finally
            ' The table is disposed in Finally. The string was already built from it, so the
            ' returned value is unaffected.
            If IsNothing(dtBroker) = False Then dtBroker.Dispose()
        End Try
        Return retBrokerString
    End Function
    ''' <summary>
    ''' Builds seven semicolon-separated fields, "id;name;flat;street;others;city;state", for the
    ''' broker of one bill. It returns "" when the bill does not exist.
    ''' </summary>
    Function GetBrokerOfABill(BillTransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As String
        Dim retBrokerString As String = ""
        Dim mySQLReader As MySqlDataReader = Nothing
        ' The first column is billmaster.TrnasID under the alias BrokerID, so the first field
        ' holds the bill's own id. The LEFT JOINs keep the bill row even when it has no broker,
        ' city or state, and those fields then come back NULL.
        Dim mySqlQuery As String = "SELECT billmaster.TrnasID AS BrokerID,accountmaster.AcName AS BrokerName, accountmaster.AcFlatNo,accountmaster.AcStreetRd,accountmaster.AcOthers, citymaster.CityName,statemaster.StName " _
                                   & "FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.BrokerCode = accountmaster.TrnasID) LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID) " _
                                   & "WHERE(billmaster.TrnasID =" & BillTransID & ");"
        Try
            If IsNothing(mysqlConn) = False Then
                Using mySqlCmd As New MySqlCommand(mySqlQuery, mysqlConn)
                    mySQLReader = mySqlCmd.ExecuteReader
                    If mySQLReader.HasRows = True Then
                        While mySQLReader.Read
                            If mySQLReader.IsDBNull(0) = False Then
                                ' Each NULL column adds an empty field, so the field positions
                                ' stay fixed. Example: bill 100 with broker "Agent A" and no
                                ' address data gives "100;Agent A;;;;;". A bill with no broker
                                ' gives "100;;;;;;".
                                retBrokerString = mySQLReader.GetInt32("BrokerID").ToString & ";"
                                If mySQLReader.IsDBNull(1) = False Then
                                    retBrokerString = retBrokerString & mySQLReader.GetString("BrokerName") & ";"
                                Else
                                    retBrokerString = retBrokerString & ";"
                                End If


                                If mySQLReader.IsDBNull(2) = False Then
                                    retBrokerString = retBrokerString & mySQLReader.GetString("AcFlatNo") & ";"
                                Else
                                    retBrokerString = retBrokerString & ";"
                                End If

                                If mySQLReader.IsDBNull(3) = False Then
                                    retBrokerString = retBrokerString & mySQLReader.GetString("AcStreetRd") & ";"
                                Else
                                    retBrokerString = retBrokerString & ";"
                                End If
                                If mySQLReader.IsDBNull(4) = False Then
                                    retBrokerString = retBrokerString & mySQLReader.GetString("AcOthers") & ";"
                                Else
                                    retBrokerString = retBrokerString & ";"
                                End If

                                If mySQLReader.IsDBNull(5) = False Then
                                    retBrokerString = retBrokerString & mySQLReader.GetString("CityName") & ";"
                                Else
                                    retBrokerString = retBrokerString & ";"
                                End If

                                If mySQLReader.IsDBNull(6) = False Then
                                    ' The state is the last field, so no semicolon follows it.
                                    retBrokerString = retBrokerString & mySQLReader.GetString("StName")
                                Else
                                    retBrokerString = retBrokerString & String.Empty
                                End If
                            Else
                                ' When the first column is NULL, a fixed string of blank fields
                                ' with spaces is stored instead.
                                retBrokerString = "0; " & "; " & "; " & "; " & "; " & "; " & ";"
                            End If
                        End While
                    End If
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using mySqlCmd As New MySqlCommand(mySqlQuery, cn)
                        mySQLReader = mySqlCmd.ExecuteReader
                        If mySQLReader.HasRows = True Then
                            While mySQLReader.Read
                                ' Without a passed connection the same seven fields are built,
                                ' "id;name;flat;street;others;city;state", with a NULL column
                                ' becoming an empty field.
                                If mySQLReader.IsDBNull(0) = False Then
                                    retBrokerString = mySQLReader.GetInt32("BrokerID").ToString & ";" & If(mySQLReader.IsDBNull(1), "", mySQLReader.GetString("BrokerName")) & ";" & If(mySQLReader.IsDBNull(2), "", mySQLReader.GetString("AcFlatNo")) & ";" & If(mySQLReader.IsDBNull(3), "", mySQLReader.GetString("AcStreetRd")) & ";" & If(mySQLReader.IsDBNull(4), "", mySQLReader.GetString("AcOthers")) & ";" & If(mySQLReader.IsDBNull(5), "", mySQLReader.GetString("CityName")) & ";" & If(mySQLReader.IsDBNull(6), "", mySQLReader.GetString("StName"))
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerOfABill")
        Finally
            If IsNothing(mySQLReader) = False Then mySQLReader.Close()
        End Try
        Return retBrokerString
    End Function

    ''' <summary>
    ''' Finds a broker account by exact name whose account group name starts with "Brok", leaving
    ''' out RefAcCode. It returns "id;name", or "0; " when there is no match or an error occurs.
    ''' </summary>
    Function GetBrokerTransactionID(BrokerName As String, Optional RefAcCode As Integer = 0, Optional mysqlConn As MySqlConnection = Nothing) As String
        Dim TransactionString As String = "0; "
        Dim mySQLReader As MySqlDataReader = Nothing
        ' LIKE 'Brok%' matches any group whose name begins with those four letters. The broker
        ' name goes in as a parameter, while RefAcCode is concatenated.
        Dim mySqlQuery As String = "SELECT accountmaster.TrnasID as BrokerID,accountmaster.AcName AS BrokerName FROM accountmaster INNER JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) WHERE acgroupmaster.AcGpName LIKE 'Brok%' AND accountmaster.TrnasID <> " & RefAcCode & " AND accountmaster.AcName = @BrokerName ORDER BY accountmaster.AcName;"
        Try
            If IsNothing(mysqlConn) = False Then
                Using mySqlCmd As New MySqlCommand(mySqlQuery, mysqlConn)
                    mySqlCmd.Parameters.AddWithValue("@BrokerName", If(BrokerName, ""))
                    mySQLReader = mySqlCmd.ExecuteReader
                    If mySQLReader.HasRows = True Then
                        While mySQLReader.Read
                            If mySQLReader.IsDBNull(0) = False Then
                                ' With several accounts of the same name in broker groups, the
                                ' last row in name order is returned. Since all rows share the
                                ' name, which one comes last is not fixed by the ORDER BY.
                                TransactionString = mySQLReader.GetInt32("BrokerID").ToString & ";" & mySQLReader.GetString("BrokerName")
                            End If
                        End While
                    End If
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using mySqlCmd As New MySqlCommand(mySqlQuery, cn)
                        mySqlCmd.Parameters.AddWithValue("@BrokerName", If(BrokerName, ""))
                        mySQLReader = mySqlCmd.ExecuteReader
                        If mySQLReader.HasRows = True Then
                            While mySQLReader.Read
                                If mySQLReader.IsDBNull(0) = False Then
                                    TransactionString = mySQLReader.GetInt32("BrokerID").ToString & ";" & mySQLReader.GetString("BrokerName")
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerTransactionID")
        Finally
            If IsNothing(mySQLReader) = False Then mySQLReader.Close()
        End Try
        Return TransactionString
    End Function
    ''' <summary>
    ''' Returns every transporter as TrTransID, TrName and TrPhone in the first table of the
    ''' DataSet. There is no ORDER BY, so row order is whatever the server returns.
    ''' </summary>
    Function GetTransporters(Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsTransporters As New DataSet
        Dim selectQuery As String = "SELECT TrnasID AS TrTransID, TrnsName as TrName, TrnsPhone as TrPhone FROM transportermaster;"

        Try
            If IsNothing(mysqlConn) = False Then
                Using cn As New MySqlDataAdapter(selectQuery, mysqlConn)
                    cn.Fill(dsTransporters)
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using da As New MySqlDataAdapter(selectQuery, cn)
                        da.Fill(dsTransporters)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTransporters")
        Finally
        End Try
        Return dsTransporters

    End Function
    ''' <summary>
    ''' Finds a bill by voucher number, company and menu type, together with any reservation on it.
    ''' The reservation gives the PC name, drive serial and the reserving user's name.
    ''' </summary>
    Function GetBillIDWithReservationStatus(BillVoucherNo As Integer, CompanyID As Integer, mnuType As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsBillTransID As New DataSet
        Dim dbPrefix As String = Me.GetDBPrefix
        ' The user table sits in another schema whose name is GetDBPrefix followed by
        ' "defaultsas", so the prefix must match the server's schema names. With no reservation,
        ' pcname and drvserial are NULL and username is a single space from IFNULL. Several
        ' reservation rows for one bill give several result rows.
        Dim selectQuery As String = "select billmaster.trnasid,billreservation.pcname,billreservation.drvserial,ifnull(u.uname,space(1)) as username from billmaster left join billreservation on (billmaster.trnasid = billreservation.billid) and (billmaster.coid = billreservation.companyid) left join " & dbPrefix & "defaultsas.usermster u on (billreservation.userid=u.uid) where (billmaster.voucherno=" & BillVoucherNo & ") and (billmaster.coid =" & CompanyID & ") and (billmaster.menutype=" & mnuType & ");"

        Try
            If IsNothing(mysqlConn) = False Then
                Using cn As New MySqlDataAdapter(selectQuery, mysqlConn)
                    cn.Fill(dsBillTransID)
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using DA As New MySqlDataAdapter(selectQuery, cn)
                        DA.Fill(dsBillTransID)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillIDWithReservationStatus")
        Finally
        End Try
        Return dsBillTransID
    End Function

    ''' <summary>
    ''' Returns every row and column of bprt in the first table of the DataSet.
    ''' </summary>
    Function GetBillDesignTable(Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsBillTemplate As New DataSet
        Dim selectQuery As String = "SELECT * FROM bprt;"

        Try
            If IsNothing(mysqlConn) = False Then
                Using cn As New MySqlDataAdapter(selectQuery, mysqlConn)
                    cn.Fill(dsBillTemplate)
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using DA As New MySqlDataAdapter(selectQuery, cn)
                        DA.Fill(dsBillTemplate)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillDesignTable")
        Finally
        End Try
        Return dsBillTemplate

    End Function

    ''' <summary>
    ''' Get Multiple vouchers
    ''' </summary>
    ''' <param name="Bill">Bill Name</param>
    ''' <param name="CompanyID">Company ID</param>
    ''' <param name="BillEnum"> Maintain BillEnum in the Calling Properties</param>
    ''' <param name="mysqlConn">Optional Properties</param>
    ''' <returns>Vouchers of the Bill</returns>
    Function GetVouchers(Bill As String, CompanyID As Integer, BillEnum As BillTypeEnums, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsVouchers As New DataSet
        Dim selectQuery As String = ""
        ' BillEnum fixes the MenuType range: PurchaseBill selects 101 to 199 and SaleBill 201 to
        ' 299. Any other value leaves selectQuery empty, so Fill fails and an empty DataSet is
        ' returned. The INNER JOIN drops bills whose AcTrnasID has no matching account.
        Select Case BillEnum
            Case BillTypeEnums.PurchaseBill
                selectQuery = "SELECT billmaster.VoucherNo,billmaster.MenuType,accountmaster.AcName,billmaster.BillDate,billmaster.CoID,billmaster.Bill,billmaster.NetAmount,billmaster.Upd,billmaster.EPTID FROM billmaster INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) WHERE billmaster.Bill = @Bill AND billmaster.CoID = " & CompanyID & " AND billmaster.MenuType BETWEEN 101 AND 199 ORDER BY billmaster.VoucherNo;"
            Case BillTypeEnums.SaleBill
                selectQuery = "SELECT billmaster.VoucherNo,billmaster.MenuType,accountmaster.AcName,billmaster.BillDate,billmaster.CoID,billmaster.Bill,billmaster.NetAmount,billmaster.Upd,billmaster.EPTID FROM billmaster INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) WHERE billmaster.Bill = @Bill AND billmaster.CoID = " & CompanyID & " AND billmaster.MenuType BETWEEN 201 AND 299 ORDER BY billmaster.VoucherNo;"
        End Select
        Try
            If IsNothing(mysqlConn) = False Then
                Using cn As New MySqlDataAdapter(selectQuery, mysqlConn)
                    ' The bill name is bound on the adapter's SelectCommand before Fill runs, with
                    ' Nothing replaced by "". CompanyID is concatenated into the text.
                    cn.SelectCommand.Parameters.AddWithValue("@Bill", If(Bill, ""))
                    cn.Fill(dsVouchers)
                End Using
            Else
                Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    cn.Open()
                    Using DA As New MySqlDataAdapter(selectQuery, cn)
                        DA.SelectCommand.Parameters.AddWithValue("@Bill", If(Bill, ""))
                        DA.Fill(dsVouchers)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetVouchers")
        Finally
        End Try
        Return dsVouchers
    End Function

End Class
