' Runs lookup queries and report-listing queries against MySQL and hands back DataTables, DataSets
' or small strings. Most lookups take an optional connection. A caller's connection is used as it
' is. Without one, a private connection is built from dbConnBuildr, opened, and disposed after the
' fill. Any error goes to Exceptions, and the method returns whatever it had filled, usually
' nothing, so a failure looks like an empty result. The report listers can point the caller's
' connection at another database first, and in Finally they point it at the prefix plus
' "defaultsas" schema.
Imports GARRETRA.Core.GlobalModule
Imports GARRETRA.FrameworkServices
Imports MySql.Data.MySqlClient

Partial Public Class Fetch
    Inherits ObjectDisposeClass
#Region "AGV_Lookups"
    ''' <summary>
    ''' Lists reservations for one date and menu type, with the user name from the shared user
    ''' table. The LEFT OUTER JOIN keeps reservations whose userid matches no user, and UserName is
    ''' then NULL.
    ''' </summary>
    Public Function SearchAGVhReservation(entrydate As Date, mnuType As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        SearchAGVhReservation = New DataTable
        Dim l As String
        Dim dbPrefix As String = GetDBPrefix
        ' The user table lives in the schema named by the prefix plus "defaultsas", so that schema
        ' must be on the same server. The date is written as a yyyy/MM/dd literal. mnuType is an
        ' Integer, so only digits reach the SQL.
        l = "SELECT reservevh_agency.TrnasID,reservevh_agency.drvserial,reservevh_agency.pcname, " & dbPrefix & "defaultsas.usermster.uname as UserName FROM reservevh_agency LEFT OUTER JOIN " & dbPrefix & "defaultsas.usermster ON (reservevh_agency.userid = " & dbPrefix & "defaultsas.usermster.uid) WHERE (reservevh_agency.vhdate = '" & Format(entrydate, "yyyy/MM/dd") & "') AND (reservevh_agency.menutype =" & (mnuType) & ");"

        Try
            ' A caller's connection may be open or closed, because Fill opens a closed one and
            ' closes it again, and leaves an open one open.
            If Not IsNothing(mysqlConn) Then
                Using CN As New MySqlDataAdapter(l, mysqlConn)
                    CN.Fill(SearchAGVhReservation)
                End Using
            Else
                Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConnection.Open()
                    Using CN As New MySqlDataAdapter(l, dbConnection)
                        CN.Fill(SearchAGVhReservation)
                    End Using
                End Using
            End If

        Catch d As Exception
            Exceptions(d.Message, "SearchAGVhReservation")

        End Try

    End Function
#Region "ManageOPBalTempKeys"
    ''' <summary>
    ''' Writes one opbaltmp row through a stored procedure, which inserts when the key is new and
    ''' updates when it already exists. Returns True only after ExecuteNonQuery finishes. Any error
    ''' is reported and gives False. mysqlconn must already be open, because a command does not open
    ''' its connection the way Fill does.
    ''' </summary>
    Public Function ManageLedgerUniqKeys(mUniqKey As String, mDrvSerial As String, mFromDate As Date, mStartYear As Int32, mysqlconn As MySqlConnection) As Boolean
        ManageLedgerUniqKeys = False
        Dim sqlprpcName As String = "Insert_opbaltmp"
        Try
            ' A non-empty result from EntryExist for this key switches the call from
            ' Insert_opbaltmp to Update_opbaltmp.
            If EntryExist("opbaltmp", "ldgrUniqid", "ldgrUniqid", mUniqKey, mysqlconn) <> "" Then
                sqlprpcName = "Update_opbaltmp"
            End If
            Using sqlComm As New MySqlCommand(sqlprpcName, mysqlconn)
                With sqlComm
                    .CommandType = CommandType.StoredProcedure
                    ' Parameters bind by name, so these names must match the procedure's parameter
                    ' names. The date is sent as a yyyy-MM-dd string.
                    .Parameters.AddWithValue("pldgrUniqid", mUniqKey)
                    .Parameters.AddWithValue("pdrvserial", mDrvSerial)
                    .Parameters.AddWithValue("pfromdt", Format(mFromDate, "yyyy-MM-dd"))
                    .Parameters.AddWithValue("pstartyear", mStartYear)
                    .ExecuteNonQuery()
                    ManageLedgerUniqKeys = True
                End With
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "ManageLedgerUniqKeys")

        End Try

    End Function
    Public Sub RemoveLedgerUniqKeys(mUniqKey As String, mysqlconn As MySqlConnection)
        ' The key is escaped with MySqlHelper.EscapeString before it is quoted into the DELETE. A
        ' key with no row deletes nothing.
        ExecuteQuery("DELETE FROM opbaltmp WHERE ldgrUniqid='" & MySqlHelper.EscapeString(mUniqKey) & "'", True, mysqlconn)
    End Sub

#End Region
    ''' <summary>
    ''' Returns "rate;discount" for one account, item and company. No matching row gives "", and a
    ''' failed query also leaves "".
    ''' </summary>
    Public Function GetPartywiseItemData(mAcid As Integer, mItemid As Integer, mCoid As Integer, Optional mysqlConn As MySqlConnection = Nothing) As String
        GetPartywiseItemData = ""
        Dim lTbl As New DataTable
        Try
            Dim isql As String = "SELECT * FROM party_item_trans WHERE AcID=" & mAcid & " AND ItemCode=" & mItemid & " AND companyid=" & mCoid & ";"
            If Not IsNothing(mysqlConn) Then
                Using CN As New MySqlDataAdapter(isql, mysqlConn)
                    CN.Fill(lTbl)
                End Using
            Else
                Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConnection.Open()
                    Using CN As New MySqlDataAdapter(isql, dbConnection)
                        CN.Fill(lTbl)
                    End Using
                End Using
            End If

            ' Each row replaces the result, because the first part is assigned with = and not
            ' appended, so the last row wins. Example: Rates 12.5 and dis_perc NULL give "12.5;0".
            ' Both NULL give "0;0".
            For Each r As DataRow In lTbl.Rows
                If IsDBNull(r("Rates")) Then
                    GetPartywiseItemData = "0;"
                Else
                    GetPartywiseItemData = r("Rates").ToString & ";"
                End If
                If IsDBNull(r("dis_perc")) Then
                    GetPartywiseItemData &= "0"
                Else
                    GetPartywiseItemData &= r("dis_perc").ToString
                End If
            Next

        Catch ex As Exception
            Exceptions(ex.Message, "GetPartywiseItemData")

        Finally
            ' The values are already copied into the string, so disposing the table here loses
            ' nothing.
            lTbl.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Fills one DataSet with two tables. "Items" holds every item, with no company filter.
    ''' "PartyItems" holds this account's rates for this company. Callers pair the two on
    ''' Items.TrnasID = PartyItems.ItemCode, and an item with no PartyItems row has no party rate.
    ''' </summary>
    Public Function GetPriceListItems(mAcid As Integer, mCoid As Integer) As DataSet
        GetPriceListItems = New DataSet
        Dim isql As String = "SELECT TrnasID,ItemName,ItemDesc FROM itemmaster ORDER BY ItemName;"
        Dim isql1 As String = "SELECT ItemCode,Rates,dis_perc FROM party_item_trans WHERE AcID=" & mAcid & " AND companyid=" & mCoid & ";"

        Try
            Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                dbConnection.Open()
                Using CN As New MySqlDataAdapter(isql, dbConnection)
                    CN.Fill(GetPriceListItems, "Items")
                End Using
                ' The second fill reuses the connection opened above, so both tables are read over
                ' one session.
                Using CN As New MySqlDataAdapter(isql1, dbConnection)
                    CN.Fill(GetPriceListItems, "PartyItems")
                End Using

            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetPriceListItems")

        End Try

    End Function
    ''' <summary>
    ''' The item-side mirror of GetPriceListItems. "accounts" lists the accounts linked to the
    ''' company, and "Partyaccounts" holds the rates for this item, keyed by AcID.
    ''' </summary>
    Public Function GetPriceListAccounts(mitemid As Integer, mCoid As Integer) As DataSet
        GetPriceListAccounts = New DataSet
        Dim accountsTbl As New DataTable("accounts")
        Dim partyaccountsTbl As New DataTable("Partyaccounts")

        ' The INNER JOIN on imp_acctrans keeps only accounts linked to mCoid. An account with
        ' several link rows for that company appears once for each. CONCAT makes Address NULL when
        ' any part is NULL, including a city or state the joins could not match.
        Dim accsql As String = "SELECT accountmaster.TrnasID,accountmaster.AcName,concat(accountmaster.AcFlatNo, ' ', accountmaster.AcStreetRd, ' ', accountmaster.AcOthers, ' ', citymaster.CityName, ' ', statemaster.StName) AS Address FROM imp_acctrans INNER JOIN accountmaster ON (imp_acctrans.AccID = accountmaster.TrnasID) LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID) WHERE(imp_acctrans.CompanyID =" & mCoid & ") ORDER BY accountmaster.AcName;"
        Dim isql1 As String = "SELECT party_item_trans.AcID,party_item_trans.Rates,party_item_trans.dis_perc FROM party_item_trans WHERE (party_item_trans.ItemCode =" & mitemid & ") AND  (party_item_trans.companyid =" & mCoid & ");"

        Try
            Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                dbConnection.Open()
                Using CN As New MySqlDataAdapter(accsql, dbConnection)
                    CN.Fill(GetPriceListAccounts, "accounts")
                End Using
                Using CN As New MySqlDataAdapter(isql1, dbConnection)
                    CN.Fill(GetPriceListAccounts, "Partyaccounts")
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetPriceListAccounts")

        End Try

    End Function

    ''' <summary>
    ''' Lists one account's rates with item names and descriptions, sorted by ItemName. The INNER
    ''' JOIN drops rate rows whose ItemCode has no itemmaster row.
    ''' </summary>
    Public Function GetAccountPriceLists(iacid As Integer, mCoid As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        GetAccountPriceLists = New DataTable
        Dim myisql As String = "SELECT itemmaster.ItemName,itemmaster.ItemDesc,party_item_trans.Rates,party_item_trans.dis_perc FROM party_item_trans INNER JOIN itemmaster ON (party_item_trans.ItemCode = itemmaster.TrnasID) WHERE (party_item_trans.AcID = " & iacid & ") AND (party_item_trans.companyid =" & mCoid & ") ORDER BY ItemName;"

        Try
            If Not IsNothing(mysqlConn) Then
                Using CN As New MySqlDataAdapter(myisql, mysqlConn)
                    CN.Fill(GetAccountPriceLists)
                End Using
            Else
                Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConnection.Open()
                    Using CN As New MySqlDataAdapter(myisql, dbConnection)
                        CN.Fill(GetAccountPriceLists)
                    End Using
                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountPriceLists")

        End Try

    End Function
#Region "Engg Specific"

    ''' <summary>
    ''' Returns every column of eng_manpower as it stands, with no filter or order.
    ''' </summary>
    Public Function GetManPower_ENG(Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        GetManPower_ENG = New DataTable
        Dim isql As String = "SELECT * FROM eng_manpower;"

        Try
            If Not IsNothing(mysqlConn) Then
                Using CN As New MySqlDataAdapter(isql, mysqlConn)
                    CN.Fill(GetManPower_ENG)
                End Using
            Else
                Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConnection.Open()
                    Using CN As New MySqlDataAdapter(isql, dbConnection)
                        CN.Fill(GetManPower_ENG)
                    End Using
                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetManPower_ENG")

        End Try

    End Function

    Public Function GetSites_ENG(pcompanyid As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        GetSites_ENG = New DataTable
        ' Sites are the accounts whose accode starts with EGS.
        Dim isql As String = "SELECT accountmaster.TrnasID,accountmaster.AcName FROM accountmaster WHERE (accountmaster.accode LIKE 'EGS%');"

        Try
            If Not IsNothing(mysqlConn) Then
                Using CN As New MySqlDataAdapter(isql, mysqlConn)
                    CN.Fill(GetSites_ENG)
                End Using
            Else
                Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConnection.Open()
                    Using CN As New MySqlDataAdapter(isql, dbConnection)
                        CN.Fill(GetSites_ENG)
                    End Using
                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetSites_ENG")

        End Try

    End Function
    Public Function GetContractors_ENG(pcompanyid As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        GetContractors_ENG = New DataTable
        ' Contractors are the accounts whose accode starts with EGC. The left joins leave City or
        ' State NULL when CityCode or AcState matches no row.
        Dim isql As String = "SELECT accountmaster.AcName AS Contractor,accountmaster.accode AS Codes,citymaster.CityName AS City, statemaster.StName AS State,accountmaster.AcPerson AS Person,accountmaster.TrnasID FROM accountmaster  LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID) WHERE (accountmaster.accode LIKE 'EGC%') ORDER BY accountmaster.AcName;"

        Try
            If Not IsNothing(mysqlConn) Then
                Using CN As New MySqlDataAdapter(isql, mysqlConn)
                    CN.Fill(GetContractors_ENG)
                End Using
            Else
                Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConnection.Open()
                    Using CN As New MySqlDataAdapter(isql, dbConnection)
                        CN.Fill(GetContractors_ENG)
                    End Using
                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetContractors_ENG")

        End Try

    End Function

    Public Function GetEmployeeLabour_ENG(pcompanyid As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        GetEmployeeLabour_ENG = New DataTable
        ' Employees and labour are the accounts whose accode starts with EGE.
        Dim isql As String = "SELECT accountmaster.TrnasID,accountmaster.AcName,accountmaster.accode FROM accountmaster WHERE (accountmaster.accode LIKE 'EGE%');"

        Try
            If Not IsNothing(mysqlConn) Then
                Using CN As New MySqlDataAdapter(isql, mysqlConn)
                    CN.Fill(GetEmployeeLabour_ENG)
                End Using
            Else
                Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConnection.Open()
                    Using CN As New MySqlDataAdapter(isql, dbConnection)
                        CN.Fill(GetEmployeeLabour_ENG)
                    End Using
                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployeeLabour_ENG")

        End Try

    End Function
    Public Function GetConsumables_ENG(Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        GetConsumables_ENG = New DataTable
        ' Consumables are the items whose itcode starts with EG, returned with their sale rate.
        Dim isql As String = "SELECT itemmaster.TrnasID,itemmaster.ItemName,itemmaster.ItemSaleRate FROM itemmaster WHERE (itemmaster.itcode LIKE 'EG%');"

        Try
            If Not IsNothing(mysqlConn) Then
                Using CN As New MySqlDataAdapter(isql, mysqlConn)
                    CN.Fill(GetConsumables_ENG)
                End Using
            Else
                Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConnection.Open()
                    Using CN As New MySqlDataAdapter(isql, dbConnection)
                        CN.Fill(GetConsumables_ENG)
                    End Using
                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetConsumables_ENG")

        End Try

    End Function

#End Region
    ''' <summary>
    ''' Returns the row count plus one, for example 41 rows give 42. An empty table gives 1, and so
    ''' does a failed query, so the two cannot be told apart. pTableName goes into the SQL verbatim
    ''' and must be a valid table name. mysqlconn must be open.
    ''' </summary>
    Public Function GetCount(pTableName As String, mysqlconn As MySqlConnection) As Integer
        GetCount = 1
        Dim isql As String
        isql = "SELECT COUNT(*) AS ROWCOUNT FROM " & pTableName & ";"
        Dim myrows As MySqlDataReader = Nothing
        Try
            Using mycomm As New MySqlCommand(isql, mysqlconn)
                ' The reader is declared outside the Using so that the Finally closes it even when
                ' reading throws. An open reader blocks the next command on the same connection.
                myrows = mycomm.ExecuteReader
                If myrows.HasRows Then
                    While myrows.Read
                        If Not myrows.IsDBNull(0) Then
                            ' COUNT(*) returns one row, and Val turns its value into a number
                            ' before one is added.
                            GetCount = Val(myrows.Item("ROWCOUNT")) + 1
                        End If
                    End While
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetCount : Construction 1")
        Finally
            If IsNothing(myrows) = False Then myrows.Close()
        End Try
    End Function
    ''' <summary>
    ''' pWhereCondition is placed verbatim after WHERE. For example, "companyid=3" matching 7 rows
    ''' returns 8. An empty condition leaves "WHERE ;", which fails, and the method then returns 1.
    ''' </summary>
    Public Function GetCount(pTableName As String, pWhereCondition As String, mysqlconn As MySqlConnection) As Integer
        GetCount = 1
        Dim myrows As MySqlDataReader = Nothing
        Dim isql As String = "SELECT COUNT(*) AS ROWCOUNT FROM " & pTableName & " WHERE " & pWhereCondition & ";"
        Try
            Using mycomm As New MySqlCommand(isql, mysqlconn)
                myrows = mycomm.ExecuteReader
                If myrows.HasRows Then
                    While myrows.Read
                        If Not myrows.IsDBNull(0) Then
                            GetCount = Val(myrows.Item("ROWCOUNT")) + 1
                        End If
                    End While
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetCount : Construction 2")
        Finally
            If IsNothing(myrows) = False Then myrows.Close()
        End Try
    End Function
#End Region
#Region "Report Connectors"
    ''' <summary>
    ''' COMPANY MASTER REPORT PURPOSE
    ''' </summary>
    Public Function Rep_CompanyMasterLister(pCompanyid As Integer, mysqlconn As MySqlConnection, Optional _DatabaseName As String = "") As DataTable
        ' Reads companymst ordered by name, from _DatabaseName when one is given, otherwise from
        ' the connection's current database.
        Rep_CompanyMasterLister = New DataTable
        Dim isql As String
        isql = "select * from Companymst Order by Companyname;"
        Try
            If _DatabaseName <> "" Then
                ' ChangeDatabase needs mysqlconn to be open already.
                mysqlconn.ChangeDatabase(_DatabaseName)
            End If
            Using CN As New MySqlDataAdapter(isql, mysqlconn)
                CN.Fill(Rep_CompanyMasterLister)
                ' Gives the result a fixed name in place of the empty name a new DataTable has.
                Rep_CompanyMasterLister.TableName = "companymst"
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "Rep_CompanyMasterLister")

        Finally
            If _DatabaseName <> "" Then
                ' This runs even after an error, so the caller's connection ends on the prefix
                ' plus "defaultsas" schema, whatever database it was on before the call.
                mysqlconn.ChangeDatabase(GetDBPrefix & "defaultsas")
            End If

        End Try
    End Function
    ''' <summary>
    ''' ACCOUNT MASTER REPORT PURPOSE LINK WITH AccMst TABLE NOT WITH DASHBOARD VIEW
    ''' </summary>
    Public Function Rep_AcMasterLister(pCompanyid As Integer, mysqlconn As MySqlConnection, Optional _DatabaseName As String = "") As DataTable
        Rep_AcMasterLister = New DataTable
        Dim isql As String
        ' Reads the AccMst table ordered by AC_Name, not the accountmaster table that the lookup
        ' methods use.
        isql = "select * from AccMst Order by AC_Name;"
        Try
            If _DatabaseName <> "" Then
                mysqlconn.ChangeDatabase(_DatabaseName)
            End If

            Using CN As New MySqlDataAdapter(isql, mysqlconn)
                CN.Fill(Rep_AcMasterLister)
                Rep_AcMasterLister.TableName = "AccMst"
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "Rep_AcMasterLister")

        Finally
            If _DatabaseName <> "" Then
                mysqlconn.ChangeDatabase(GetDBPrefix & "defaultsas")
            End If

        End Try
    End Function
    ''' <summary>
    ''' Reads custgrpaccmst when that table exists in the current database, and otherwise falls back
    ''' to AccMst. The returned table is named after whichever source was read.
    ''' </summary>
    Public Function Rep_BrokerMasterLister(pCompanyid As Integer, mysqlconn As MySqlConnection, Optional _DatabaseName As String = "") As DataTable
        Rep_BrokerMasterLister = New DataTable
        Dim lst1 As New DataTable
        Dim lst2 As New DataTable
        Try
            ' SHOW TABLE STATUS LIKE lists matching tables in the current database only, which is
            ' why the database is switched before this check runs.
            Dim isqltable As String = "SHOW TABLE status LIKE 'custgrpaccmst'"
            If _DatabaseName <> "" Then
                mysqlconn.ChangeDatabase(_DatabaseName)
            End If
            If Not IsNothing(mysqlconn) Then
                Using CN As New MySqlDataAdapter(isqltable, mysqlconn)
                    CN.Fill(lst1)
                End Using
            Else
                Using dbConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConnection.Open()
                    Using CN As New MySqlDataAdapter(isqltable, dbConnection)
                        CN.Fill(lst1)
                    End Using
                End Using
            End If
            ' At least one status row means custgrpaccmst exists.
            If lst1.Rows.Count > 0 Then
                lst2 = New DataTable("custgrpaccmst")
                Dim isql As String = "select * from custgrpaccmst Order by AC_Name;"
                ' When mysqlconn is Nothing, a new connection is built from the connection string.
                ' Fill opens it and closes it again around the query.
                Using CN As New MySqlDataAdapter(isql, If(mysqlconn, New MySqlConnection(dbConnBuildr.ConnectionString)))
                    CN.Fill(lst2)
                End Using
            Else
                lst2 = New DataTable("AccMst")
                Dim isql As String = "select * from AccMst Order by AC_Name;"
                Using CN As New MySqlDataAdapter(isql, If(mysqlconn, New MySqlConnection(dbConnBuildr.ConnectionString)))
                    CN.Fill(lst2)
                End Using

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Rep_BrokerMasterLister")

        Finally
            If _DatabaseName <> "" Then
                mysqlconn.ChangeDatabase(GetDBPrefix & "defaultsas")
            End If

        End Try
        ' Returns lst2, not the function's own variable. An error before the existence check
        ' leaves lst2 as the empty, unnamed table created above.
        Return lst2
    End Function
    ''' <summary>
    ''' Reads account groups ordered by AC_GrpName and names the result "AccGrpMst". Errors are
    ''' reported under the label Rep_AcGrPMasterLister, the same label the next method uses.
    ''' </summary>
    Public Function Rep_GrMasterLister(pCompanyid As Integer, mysqlconn As MySqlConnection, Optional _DatabaseName As String = "") As DataTable
        Rep_GrMasterLister = New DataTable
        Dim isql As String
        isql = "select * from AccGrpMst Order by AC_GrpName;"
        Try
            If _DatabaseName <> "" Then
                mysqlconn.ChangeDatabase(_DatabaseName)
            End If
            Using CN As New MySqlDataAdapter(isql, mysqlconn)
                CN.Fill(Rep_GrMasterLister)
                Rep_GrMasterLister.TableName = "AccGrpMst"
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "Rep_AcGrPMasterLister")

        Finally
            If _DatabaseName <> "" Then
                mysqlconn.ChangeDatabase(GetDBPrefix & "defaultsas")
            End If

        End Try
    End Function
    ''' <summary>
    ''' Runs the same query and gives the same table name as Rep_GrMasterLister, with the same
    ''' switch to _DatabaseName and back to the default schema.
    ''' </summary>
    Public Function Rep_AcGrPMasterLister(pCompanyid As Integer, mysqlconn As MySqlConnection, Optional _DatabaseName As String = "") As DataTable
        Rep_AcGrPMasterLister = New DataTable
        Dim isql As String
        isql = "select * from AccGrpMst Order by AC_GrpName;"
        Try
            If _DatabaseName <> "" Then
                mysqlconn.ChangeDatabase(_DatabaseName)
            End If
            If _DatabaseName <> "" Then
                mysqlconn.ChangeDatabase(_DatabaseName)
            End If
            Using CN As New MySqlDataAdapter(isql, mysqlconn)
                CN.Fill(Rep_AcGrPMasterLister)
                Rep_AcGrPMasterLister.TableName = "AccGrpMst"
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "Rep_AcGrPMasterLister")

        Finally
            If _DatabaseName <> "" Then
                mysqlconn.ChangeDatabase(GetDBPrefix & "defaultsas")
            End If

        End Try
    End Function
#End Region
End Class
