' Reads account lists from MySQL into a DataTable or DataSet for lister screens. Each method picks
' a fixed SQL text from its flags. It then fills through the caller's connection when one is
' passed, or else opens its own from dbConnBuildr.ConnectionString and disposes it. On any error
' the message goes to Exceptions with a method label, and the method still returns its result
' object, which may be empty or only part filled.
Imports GARRETRA.Core
Imports GARRETRA.Validator.Interface
Imports MySql.Data.MySqlClient
Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "Account Master Related Service Starts Here"
    ''' <summary>
    ''' mDebtorsOnly picks between two queries. True lists accounts whose type-group code AcCd,
    ''' upper-cased, starts with D or SD; false lists those starting with C or SC. For example "sd1"
    ''' becomes "SD1", which fails the first-character test but passes the two-character one. The
    ''' debtor query also returns brokerName and transporter, and its column order differs (PHONE
    ''' comes earlier), so callers should read columns by name.
    ''' </summary>
    Public Function GetACLister_AgentC(ByVal mDebtorsOnly As Boolean, mCompanyid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        'FOR Routing Purpose
        Dim dbSAData As New DataTable
        Dim mSQLCmd As String = ""
        ' acgroupmaster is LEFT joined, but the WHERE tests its AcCd. Accounts with no matching
        ' type group have a NULL code and drop out of both lists.
        If mDebtorsOnly Then
            ''This query needs to be cross checked if exists because we have used account code in route table which is not fare
            mSQLCmd = "SELECT CONCAT(accountmaster.AcName,' [', accountmaster.accode ,']')  AS Account,accountmaster.accode AS Codes, TRIM(CONCAT(acGroups.AcFlatNo, ' ', acGroups.AcStreetRd, ' ', acGroups.AcOthers)) AS GroupAddress, citymaster.CityName AS City, TRIM(CONCAT(acGroups.AcPhone,' ',acGroups.AcFAX,' ',acGroups.mobile)) AS PHONE, statemaster.StName AS State,acGroups.AcName AS PartyGroup,accountmaster.TrnasID, accountmaster.coid_agncy,acGroups.TrnasID AS GrpID,brokers.AcName AS brokerName,transportermaster.TrnsName AS transporter, accountmaster.AcDHARA as Dhara,accountmaster.remark AS Term,accountmaster.item AS items FROM accountmaster LEFT OUTER JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) RIGHT OUTER JOIN accountmaster acGroups ON (accountmaster.AcGrpID = acGroups.TrnasID) LEFT OUTER JOIN citymaster ON (acGroups.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (acGroups.AcState = statemaster.TrnasID) LEFT OUTER JOIN accountmaster brokers ON (brokers.TrnasID = accountmaster.AcBrokerCode) LEFT OUTER JOIN transportermaster ON (accountmaster.TrnsprtrCode = transportermaster.TrnasID) WHERE (SUBSTRING(upper(acgroupmaster.`AcCd`),1,1) like 'D') or SUBSTRING(upper(acgroupmaster.`AcCd`),1,2) like 'SD' order by accountmaster.AcName;"

        Else
            ''This query needs to be cross checked if exists because we have used account code in route table which is not fare
            mSQLCmd = "SELECT CONCAT(accountmaster.AcName,' [', accountmaster.accode ,']')  AS Account,accountmaster.accode AS Codes,TRIM(CONCAT(acGroups.AcFlatNo, ' ', acGroups.AcStreetRd, ' ', acGroups.AcOthers)) AS GroupAddress,citymaster.CityName AS City, statemaster.StName AS State,acGroups.AcName AS PartyGroup,accountmaster.TrnasID,accountmaster.coid_agncy, acGroups.TrnasID AS GrpID,accountmaster.AcDHARA as Dhara,TRIM(CONCAT(acGroups.AcPhone,' ',acGroups.AcFAX,' ',acGroups.mobile)) AS PHONE,accountmaster.remark AS Term,accountmaster.item AS items FROM accountmaster LEFT OUTER JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) LEFT OUTER JOIN accountmaster acGroups ON (accountmaster.AcGrpID = acGroups.TrnasID) LEFT OUTER JOIN citymaster ON (acGroups.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (acGroups.AcState = statemaster.TrnasID) WHERE (SUBSTRING(upper(acgroupmaster.`AcCd`),1,1) like 'C') or SUBSTRING(upper(acgroupmaster.`AcCd`),1,2) like 'SC' ORDER BY accountmaster.AcName;"
        End If

        Try
            ' A supplied connection is used as given. The adapter opens it if closed and restores
            ' that state after Fill, and this method never disposes it.
            If Not IsNothing(mysqlConn) Then
                Using cmdDataAdapter As New MySqlDataAdapter(mSQLCmd, mysqlConn)
                    cmdDataAdapter.Fill(dbSAData)
                End Using
            Else
                ' The Using blocks close and dispose the connection and adapter even when Fill
                ' throws. The Catch below then handles the error.
                Using msqlAppConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    msqlAppConn.Open()
                    Using cmdDataAdapter As New MySqlDataAdapter(mSQLCmd, msqlAppConn)
                        cmdDataAdapter.Fill(dbSAData)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The exception is not rethrown, so the caller gets back dbSAData and cannot tell a
            ' failed query from an empty one.
            Exceptions(ex.Message, "GetACLister_AgentC")
        Finally
        End Try
        Return dbSAData

    End Function
    ''' <summary>
    ''' Lists every account that has a matching type group, since the INNER JOIN drops the rest.
    ''' There is no debtor/creditor or company filter. Unlike the lister above, GroupAddress is not
    ''' trimmed, and in MySQL CONCAT yields NULL when any address part is NULL.
    ''' </summary>
    Public Function Get_ALL_ACLister_AgentC(Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        'FOR Routing Purpose
        Dim dbSAData As New DataTable
        Dim mSQLCmd As String = ""

        ''This query needs to be cross checked if exists because we have used account code in route table which is not fare
        mSQLCmd = "SELECT accountmaster.AcName AS Account,accountmaster.accode AS Codes, CONCAT(acGroups.AcFlatNo, ' ', acGroups.AcStreetRd, ' ', acGroups.AcOthers) AS GroupAddress, citymaster.CityName AS City,statemaster.StName AS State,acGroups.AcName AS PartyGroup, accountmaster.TrnasID,acGroups.TrnasID AS GrpID FROM accountmaster INNER JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) LEFT OUTER JOIN accountmaster acGroups ON (acGroups.TrnasID = accountmaster.AcGrpID) LEFT OUTER JOIN citymaster ON (acGroups.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (acGroups.AcState = statemaster.TrnasID) ORDER BY accountmaster.AcName;"

        ' Same connection handling as GetACLister_AgentC: a caller's connection is reused,
        ' otherwise a private one is opened and disposed.
        Try
            If Not IsNothing(mysqlConn) Then
                Using cmdDataAdapter As New MySqlDataAdapter(mSQLCmd, mysqlConn)
                    cmdDataAdapter.Fill(dbSAData)
                End Using
            Else
                Using msqlAppConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    msqlAppConn.Open()
                    Using cmdDataAdapter As New MySqlDataAdapter(mSQLCmd, msqlAppConn)
                        cmdDataAdapter.Fill(dbSAData)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Get_ALL_ACLister_AgentC")
        Finally
        End Try
        Return dbSAData

    End Function

    ''' <summary>
    ''' Returns a DataSet. Filling it through the adapter puts the rows in a single table named
    ''' "Table". CompanyID, and MenuAccID when non-zero, are integers joined straight into the SQL
    ''' text.
    ''' </summary>
    Public Function GetAccountMasterForLister(ByVal CompanyID As Integer, ByVal ShowMenuAccount As Boolean, ByVal SaleAccountOnly As Boolean, Optional ByVal MenuAccID As Integer = 0, Optional ByVal mysqlConn As MySqlConnection = Nothing, Optional ByVal Inventory As Boolean = False) As DataSet
        'Sundry Debtors + Not agent Only Search
        'ShowMenuAccount Only Billmaster Entries are listed
        Dim dbSAData As New DataSet
        Dim mSQLCmd As String = ""
        Dim mAccountFilter As String = ""
        ' Picks the MenuType range spliced after BETWEEN. For example, SaleAccountOnly True with
        ' Inventory False gives "BETWEEN 200 AND 299 AND billmaster.CoID =5". The trailing space
        ' in each range matters because the next literal starts with "AND" and no space.
        If SaleAccountOnly Then
            If Inventory Then 'Invt Sale Account
                mAccountFilter = " 2000 AND 2199 "
            Else
                mAccountFilter = " 200 AND 299 "
            End If
        Else
            If Inventory Then
                mAccountFilter = " 1000 AND 1199 "
            Else
                mAccountFilter = " 100 AND 199 "
            End If

        End If
        ' ShowMenuAccount joins billmaster on the account's own TrnasID = mnuAcTransID. The other
        ' branch joins on the party group's TrnasID = billmaster.AcTrnasID.
        If ShowMenuAccount Then
            ' The WHERE on billmaster.MenuType removes accounts with no billmaster row, so the
            ' outer joins on billmaster act as inner ones. GROUP BY AcName folds accounts that
            ' share a name into one row.
            mSQLCmd = "SELECT accountmaster.AcName AS Reference,accountmaster.AcTypeGrpID, CONCAT(accountmaster.AcFlatNo, ' ', accountmaster.AcStreetRd, ' ', accountmaster.AcOthers) AS Address, " &
                    "areamaster.AreaName AS Areas,citymaster.CityName AS City,statemaster.StName AS State, accountmaster.AcGpName AS GroupName, " &
                    "accountmaster.AcPAN AS PAN,accountmaster.AcTDS AS TDS, accountmaster.AcPerson AS Person,billmaster.MenuType,billmaster.mnuAcTransID," &
                    "accountmaster.AcSDays,accountmaster.TrnasID,PartyGp.AcName AS PartyGroup FROM accountmaster LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN " &
                    "statemaster ON (accountmaster.AcState = statemaster.TrnasID) LEFT OUTER JOIN areamaster ON (accountmaster.AreaCode = areamaster.TrnasID) " &
                    "RIGHT OUTER JOIN accountmaster PartyGp ON (accountmaster.AcGrpID = PartyGp.TrnasID) LEFT OUTER JOIN " &
                    "billmaster ON (accountmaster.TrnasID = billmaster.mnuAcTransID) WHERE billmaster.MenuType BETWEEN " & mAccountFilter & "AND billmaster.CoID =" & CompanyID & " GROUP BY accountmaster.AcName ORDER BY accountmaster.AcName;"
        Else
            ' MenuAccID 0 adds no extra filter. A value such as 12 appends " AND
            ' billmaster.mnuAcTransID=12" before the GROUP BY.
            mSQLCmd = "SELECT accountmaster.AcName AS Reference,accountmaster.AcTypeGrpID, CONCAT(accountmaster.AcFlatNo, ' ', accountmaster.AcStreetRd, ' ', accountmaster.AcOthers) AS Address, " &
                    "areamaster.AreaName AS Areas, citymaster.CityName AS City, statemaster.StName AS State, accountmaster.AcGpName AS GroupName," &
                    "accountmaster.AcPAN AS PAN,accountmaster.AcTDS AS TDS, accountmaster.AcPerson AS Person,billmaster.MenuType,billmaster.mnuAcTransID,accountmaster.AcSDays,accountmaster.TrnasID, PartyGp.AcName AS PartyGroup FROM " &
                    "accountmaster LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN " &
                    "statemaster ON (accountmaster.AcState = statemaster.TrnasID) LEFT OUTER JOIN areamaster ON (accountmaster.AreaCode = areamaster.TrnasID) " &
                    "RIGHT OUTER JOIN accountmaster PartyGp ON (accountmaster.AcGrpID = PartyGp.TrnasID) LEFT OUTER JOIN " &
                    "billmaster ON (PartyGp.TrnasID = billmaster.AcTrnasID) WHERE billmaster.MenuType BETWEEN " & mAccountFilter & "AND billmaster.CoID =" & CompanyID &
                    IIf(MenuAccID = 0, "", " AND billmaster.mnuAcTransID=" & MenuAccID) & " GROUP BY accountmaster.AcName " & "ORDER BY accountmaster.AcName;"
        End If

        ' Same fill pattern as the other listers, but into a DataSet rather than a DataTable.
        Try
            If Not IsNothing(mysqlConn) Then
                Using cmdDataAdapter As New MySqlDataAdapter(mSQLCmd, mysqlConn)
                    cmdDataAdapter.Fill(dbSAData)
                End Using
            Else
                Using msqlAppConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    msqlAppConn.Open()
                    Using cmdDataAdapter As New MySqlDataAdapter(mSQLCmd, msqlAppConn)
                        cmdDataAdapter.Fill(dbSAData)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The label passed here is the text "GetAccountMasterForLister : Constructor 2", so
            ' logs show that string for failures in this function.
            Exceptions(ex.Message, "GetAccountMasterForLister : Constructor 2")
        Finally
        End Try
        ' On error this is the DataSet as created or part filled, so a caller reading Tables(0)
        ' should first check that a table exists.
        Return dbSAData

    End Function

#End Region
End Class
