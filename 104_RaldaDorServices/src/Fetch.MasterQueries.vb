' Reads master lookup records from a MySQL database into DataSets, DataTables or single values for
' this part of Fetch. Most methods accept an optional connection: a supplied one is used as is and
' left to the caller to manage, while without one the method builds its own from
' dbConnBuildr.ConnectionString and disposes it when the call ends. Errors inside the Try blocks
' are passed with the method name, plus an overload label where needed, to Exceptions. The method
' then returns whatever it had built, usually an empty DataSet or DataTable, so callers must check
' for rows rather than expect an exception. Name lookups bind their values as parameters, while
' numeric ids are concatenated into the SQL text.
Imports GARRETRA.Core
Imports GARRETRA.Validator.Interface
Imports MySql.Data.MySqlClient
Partial Public Class Fetch
    Inherits ObjectDisposeClass
    ''' <summary>
    ''' Get decimals in company setting
    ''' </summary>
    ''' <param name="pcompanyid">companyid</param>
    ''' <param name="mysqlconn">Mysql connection</param>
    Public Function GetCoDesimalsUsed(pcompanyid As Integer, mysqlconn As MySqlConnection) As Integer
        ' Zero is the result when no company row matches, when its decimals column is NULL, or
        ' when the query fails before a value is read.
        GetCoDesimalsUsed = 0
        ' Declared outside the Try so the Finally block can still reach and close the reader when
        ' ExecuteReader or Read throws.
        Dim myaccReader As MySqlDataReader = Nothing
        Try
            ' The company id is written into the SQL as a number, so pcompanyid 3 gives "... WHERE
            ' TrnasID=3;". There is no fallback connection and no Open call, so the caller's
            ' connection must already be open for ExecuteReader to run.
            Using mysqlcomm As MySqlCommand = New MySqlCommand("SELECT decimals FROM companymaster WHERE TrnasID=" & pcompanyid & ";", mysqlconn)
                myaccReader = mysqlcomm.ExecuteReader()
                If myaccReader.HasRows Then
                    ' If several rows match, each non-NULL value overwrites the previous one, so
                    ' the last row read decides the result.
                    While myaccReader.Read
                        ' Index 0 is the only selected column, the same one that is read by name
                        ' on the next line.
                        If Not myaccReader.IsDBNull(0) Then
                            GetCoDesimalsUsed = CType(myaccReader.Item("decimals"), Integer)
                        End If
                    End While
                End If
            End Using
        Catch ex As Exception
            ' After the message is handed over, the function returns whatever value was set before
            ' the failure, normally 0.
            Exceptions(ex.Message, NameOf(GetCoDesimalsUsed))
        Finally
            ' The Using block disposes only the command, not the reader. The reader is closed here
            ' because the MySQL connector allows just one open reader per connection, and an open
            ' one would block the caller's next command.
            If Not IsNothing(myaccReader) Then
                myaccReader.Close()
            End If
        End Try
    End Function
#Region "City,Transporter,Haste,Area,Account,Sales Account Masters"
    ''' <summary>
    ''' get citiess list
    ''' </summary>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetCityMaster(Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        ' The DataSet is returned even when Fill fails, so callers get an empty DataSet with no
        ' tables rather than Nothing.
        Dim myds As New DataSet
        Dim mySQLQuery As String = "SELECT TrnasID,CityName FROM citymaster;"
        Try
            ' The caller's connection is neither opened nor closed here. Fill opens it only if it
            ' is closed, and then returns it to the closed state.
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
            Else
                ' Without a caller connection, a fresh one is opened from the connection string
                ' and disposed when the Using block ends.
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconn1.Open()
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Any failure, such as a bad connection string or a missing table, ends up here, and
            ' the empty or partly filled DataSet is still returned.
            Exceptions(ex.Message, NameOf(GetCityMaster))
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' get Haste masterb records
    ''' </summary>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetHaste(Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myds As New DataSet
        ' No ORDER BY is given, so rows come back in whatever order the server returns them.
        Dim mySQLQuery As String = "SELECT TrnasID,HasteDesc FROM hastemaster;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
            Else
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconn1.Open()
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The " : Constructor 1" suffix tells this GetHaste overload apart from the
            ' name-filtered one in the logged source name.
            Exceptions(ex.Message, NameOf(GetHaste) & " : Constructor 1")
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Get brokername
    ''' </summary>
    ''' <param name="HasteName">haste name</param>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetHaste(HasteName As String, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myds As New DataSet
        ' This is an exact match on HasteDesc through a bound parameter, so quotes in the name
        ' need no escaping.
        Dim mySQLQuery As String = "SELECT TrnasID,HasteDesc FROM hastemaster where HasteDesc=@HasteName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    ' A Nothing name is bound as an empty string, which matches only rows whose
                    ' HasteDesc is empty.
                    mcd.SelectCommand.Parameters.AddWithValue("@HasteName", If(HasteName, ""))
                    mcd.Fill(myds)
                End Using
            Else
                ' This branch does not call Open. Fill opens the closed connection itself and
                ' closes it again before the Using block disposes it.
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.SelectCommand.Parameters.AddWithValue("@HasteName", If(HasteName, ""))
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, NameOf(GetHaste) & " : Constructor 2")
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' get Transporter
    ''' </summary>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetTransporterMaster(Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myds As New DataSet
        ' Results are sorted by transporter name, unlike the city and haste lists, which have no
        ' ORDER BY.
        Dim mySQLQuery As String = "SELECT TrnasID,TrnsName,TrnsPhone FROM transportermaster order by TrnsName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
            Else
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconn1.Open()
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, NameOf(GetTransporterMaster) & " : Constructor 1")
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Get transporter master list
    ''' </summary>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetTransporterMaster(TransName As String, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myds As New DataSet
        ' Exact name match, sorted by nothing; the result has the same three columns as the
        ' parameterless overload, so both can feed the same consumer.
        Dim mySQLQuery As String = "SELECT TrnasID,TrnsName,TrnsPhone FROM transportermaster where TrnsName=@TransName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    ' As in GetHaste, a Nothing name is bound as an empty string rather than as a
                    ' NULL that would match no row.
                    mcd.SelectCommand.Parameters.AddWithValue("@TransName", If(TransName, ""))
                    mcd.Fill(myds)
                End Using
            Else
                ' Without an explicit Open, Fill opens and closes this connection around the
                ' query.
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.SelectCommand.Parameters.AddWithValue("@TransName", If(TransName, ""))
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The " : Constructor 2" suffix keeps this overload's errors distinct from the
            ' full-list overload.
            Exceptions(ex.Message, NameOf(GetTransporterMaster) & " : Constructor 2")
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Get area list
    ''' </summary>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetAreaMaster(Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myds As New DataSet
        ' Only AreaName is selected, so rows from this overload carry no id. The name-filtered
        ' overload is the one that also returns TrnasID.
        Dim mySQLQuery As String = "SELECT AreaName FROM areamaster;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
            Else
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconn1.Open()
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, NameOf(GetAreaMaster) & " : Constructor 1")
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Get area list
    ''' </summary>
    ''' <param name="AreaName">Areaname</param>
    Public Function GetAreaMaster(AreaName As String) As DataSet
        Dim myds As New DataSet
        Dim mySQLQuery As String = "SELECT TrnasID,AreaName FROM areamaster where AreaName=@AreaName;"
        Try
            ' This overload has no connection parameter and always opens its own connection, even
            ' when the caller already holds one.
            Using mysqlconn As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn)
                    ' A Nothing area name becomes an empty string, matching only areas with an
                    ' empty name.
                    mcd.SelectCommand.Parameters.AddWithValue("@AreaName", If(AreaName, ""))
                    mcd.Fill(myds)
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, NameOf(GetAreaMaster) & " : Constructor 2")
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Get Account master records
    ''' </summary>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetAccountMaster(Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        ' This returns a DataTable rather than a DataSet. The LEFT OUTER JOIN keeps accounts whose
        ' AcTypeGrpID has no group row, leaving AcGpName and AcGpType NULL for them.
        Dim myds As New DataTable
        Dim mySQLQuery As String = "SELECT accountmaster.TrnasID,accountmaster.AcGrpID,accountmaster.AcTypeGrpID," _
            & "accountmaster.AcType, accountmaster.AcName,acgroupmaster.AcGpName,acgroupmaster.AcGpType " _
            & "FROM accountmaster LEFT OUTER JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID);"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
            Else
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconn1.Open()
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, NameOf(GetAccountMaster) & " : Constructor 1")
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Retunrs accounts
    ''' </summary>
    ''' <param name="AcTransID"></param>
    ''' <param name="CompanyID"></param>
    Public Function GetAccountMaster(AcTransID As Integer, CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myds As New DataSet
        ' The prefix from GetDBPrefix is placed in front of "defaultsas" to name the schema that
        ' holds usermster. For example, a prefix "x" makes the join read xdefaultsas.usermster.
        Dim dbprefix As String = Me.GetDBPrefix
        ' Every join is LEFT OUTER, so an account with missing city, area, state, haste,
        ' transporter, user or group still returns its row, with NULLs in those fields.
        ' accountmaster is joined to itself as accgroups to fetch the name of the account
        ' referenced by AcGrpID. Both accountmaster.AcGrpID and acgroupmaster.TrnasID AS AcGrpID
        ' are selected, and the adapter keeps the second under a numbered name such as AcGrpID1.
        Dim mySQLQuery As String = "SELECT accountmaster.TrnasID,accountmaster.AcGrpID,accountmaster.CompanyID,accountmaster.AcTypeGrpID," _
            & " accountmaster.AcType,accountmaster.AcName,accountmaster.AcFlatNo AS AcAddress1, accountmaster.AcStreetRd AS AcAddress2,accountmaster.AcOthers AS AcAddress3,accountmaster.AcPIN," _
            & " accountmaster.AcPhone,accountmaster.AcDRAmt,accountmaster.AcCRAmt,accountmaster.AcLimit," _
            & " accountmaster.AcDays,accountmaster.AcTDS,accountmaster.AcSDays,accountmaster.AcUPD,accountmaster.AcLPage," _
            & " accountmaster.AcTERMS,accountmaster.AcPerson,accountmaster.AcEMAIL,accountmaster.AcFAX,accountmaster.AcGSTTIN," _
            & " accountmaster.AcCSTTIN,accountmaster.CityName as CityNameSTR,accountmaster.AcPAN,accountmaster.AcTAN,accountmaster.AcExiseNO AS AcExciseNo," _
            & " accountmaster.AcDHARA,acgroupmaster.AcGpName,acgroupmaster.TrnasID AS AcGrpID,areamaster.AreaName," _
            & " citymaster.CityName,hastemaster.TrnasID AS HasteID,hastemaster.HasteDesc AS HasteName," _
            & " statemaster.TrnasID AS StateID,statemaster.StName AS StateName,transportermaster.TrnasID AS TransprtrID," _
            & " transportermaster.TrnsName AS TransName,transportermaster.TrnsPhone AS TransPh,accountmaster.AcBrokerCode," _
            & " accountmaster.Percentage," & dbprefix & "defaultsas.usermster.uname,accountmaster.CreatedOn," _
            & " accgroups.AcName AS AcGroupName, accgroups.TrnasID AS AcGroupid,accountmaster.CityCode,accountmaster.AcState,accountmaster.AreaCode," _
            & " accountmaster.TrnsprtrCode,accountmaster.HasteCode,accountmaster.UserID,accountmaster.AcGpName," _
            & " accountmaster.AcGpType,accountmaster.mobile,accountmaster.packrate,accountmaster.item," _
            & " accountmaster.dhara,accountmaster.reference,accountmaster.remark,accountmaster.Locked,accountmaster.accode,accountmaster.pstatus" _
            & " FROM accountmaster LEFT OUTER JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID)" _
            & " LEFT OUTER JOIN areamaster ON (accountmaster.AreaCode = areamaster.TrnasID)" _
            & " LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID)" _
            & " LEFT OUTER JOIN hastemaster ON (accountmaster.HasteCode = hastemaster.TrnasID)" _
            & " LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID)" _
            & " LEFT OUTER JOIN transportermaster ON (accountmaster.TrnsprtrCode = transportermaster.TrnasID)" _
            & " LEFT OUTER JOIN " & dbprefix & "defaultsas.usermster ON (accountmaster.UserID = " & dbprefix & "defaultsas.usermster.uid)" _
            & " LEFT OUTER JOIN accountmaster accgroups ON (accountmaster.AcGrpID = accgroups.TrnasID)" _
            & " WHERE (accountmaster.TrnasID =" & AcTransID & ")" _
            & " ORDER BY citymaster.CityName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
            Else
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconn1.Open()
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Logged as " : Constructor 2" to separate it from the other GetAccountMaster
            ' overloads.
            Exceptions(ex.Message, NameOf(GetAccountMaster) & " : Constructor 2")
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Get account master records
    ''' </summary>
    ''' <param name="AcTransID">AcTransID</param>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetAccountMasterForReport(AcTransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myds As New DataSet
        ' MySQL CONCAT returns NULL when any part is NULL. An account with no matching city or
        ' state, or with a NULL address field, therefore gets a NULL address here.
        Dim mySQLQuery As String = "SELECT accountmaster.AcName,CONCAT(accountmaster.AcFlatNo, ' ', accountmaster.AcStreetRd, ' ', accountmaster.AcOthers, ' ', citymaster.CityName, ' ', statemaster.StName) AS address, accountmaster.AcPAN " _
            & "FROM accountmaster LEFT OUTER JOIN citymaster " _
            & "ON (accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID) WHERE accountmaster.TrnasID = " & AcTransID
        Try
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
            Else
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconn1.Open()
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' On failure the report receives an empty DataSet, so a caller reading Tables(0) must
            ' check the table count first.
            Exceptions(ex.Message, NameOf(GetAccountMasterForReport))
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Get account Master
    ''' </summary>
    ''' <param name="CompanyID">Company i</param>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetAccountMaster(CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myds As New DataSet
        ' Every account row is returned, with the display name built as the name plus the code in
        ' brackets. For example, AcName "Ram Traders" and ACCODE "R01" give "Ram Traders [R01]". A
        ' NULL code makes the whole display name NULL.
        Dim mySQLQuery As String = "SELECT CONCAT(accountmaster.AcName, ' [',accountmaster.ACCODE, ']') AS AcName,accountmaster.TrnasID FROM accountmaster ORDER BY accountmaster.AcName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
            Else
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconn1.Open()
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, NameOf(GetAccountMaster) & " : Constructor 3")
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' get all ledgers of particular account group
    ''' </summary>
    ''' <param name="pAcGroupid">ca gruop id</param>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetAccountsOfAcGroup(pAcGroupid As Integer, mysqlConn As MySqlConnection) As DataTable
        Dim myds As New DataTable
        ' The INNER JOIN drops accounts whose AcTypeGrpID has no matching group row. The group id
        ' is concatenated into the SQL as a number.
        Dim mySQLQuery As String = "SELECT accountmaster.AcName,accountmaster.TrnasID,accountmaster.accode FROM acgroupmaster INNER JOIN `accountmaster` ON (`acgroupmaster`.TrnasID = `accountmaster`.AcTypeGrpID) WHERE acgroupmaster.TrnasID=" & pAcGroupid & " ORDER BY accountmaster.AcName;"
        Try
            ' There is no fallback connection here. The caller must supply one, and Fill opens it
            ' if it is closed.
            Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                mcd.Fill(myds)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, NameOf(GetAccountsOfAcGroup))
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Get account Master
    ''' </summary>
    ''' <param name="CompanyID">Company i</param>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetAccountMasterLister(CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myds As New DataSet
        ' IFNULL turns a missing group into a single space, so the AcGroup column never holds
        ' NULL. The City column comes from the text stored on the account itself, not from
        ' citymaster.
        Dim mySQLQuery As String = "SELECT accountmaster.AcName AS Party,accountmaster.accode AS Code, IFNULL(acgroupmaster.AcGpName, " _
            & " SPACE(1)) AS AcGroup, CONCAT(accountmaster.AcFlatNo, ' ', accountmaster.AcStreetRd, ' ', accountmaster.AcOthers)" _
            & " AS Address, accountmaster.CityName AS City,accountmaster.TrnasID FROM accountmaster LEFT OUTER JOIN acgroupmaster" _
            & " ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) ORDER BY accountmaster.AcName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
            Else
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconn1.Open()
                    Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlconn1)
                        mcd.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, NameOf(GetAccountMasterLister))
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Get account shower values
    ''' </summary>
    ''' <param name="acid">acid</param>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetAccountMasterShower(acid As Integer, mysqlConn As MySqlConnection) As DataTable
        Dim myds As New DataTable
        ' Only the state name is wrapped in IFNULL, so a NULL flat, street, other or city field
        ' still makes ADDRESS NULL. TRIM removes the trailing space left when the state is blank.
        ' The broker name comes from a second copy of accountmaster, BR_AC, matched on
        ' AcBrokerCode. In PHONE, TRIM strips only spaces: fax "", phone "123" and mobile "" give
        ' ", 123, ", which trims to ", 123,".
        Dim mySQLQuery As String = "SELECT accountmaster.AcName AS ACNAME," _
            & "TRIM(CONCAT(accountmaster.AcFlatNo, ' ', accountmaster.AcStreetRd, ' ', accountmaster.AcOthers, ' ', accountmaster.CityName, ' ', " _
            & "IFNULL(statemaster.StName,SPACE(1)))) AS ADDRESS, accountmaster.accode AS CODE,accountmaster.AcPAN AS PAN,accountmaster.AcCSTTIN AS TIN, IFNULL(BR_AC.AcName, SPACE" _
            & "(1)) AS BROKER,IFNULL(transportermaster.TrnsName, SPACE(1)) AS TRANS, TRIM(CONCAT(accountmaster.AcFAX, ', ', accountmaster.AcPhone, ', ', accountmaster.mobile))" _
            & " AS PHONE, accountmaster.AcTERMS,accountmaster.AcDHARA,accountmaster.int_perc,accountmaster.Percentage, accountmaster.district,accountmaster.AcExiseNO FROM accountmaster " _
            & "LEFT OUTER JOIN transportermaster ON (accountmaster.TrnsprtrCode = transportermaster.TrnasID) LEFT JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID)" _
            & " LEFT JOIN accountmaster BR_AC ON (accountmaster.AcBrokerCode = BR_AC.TrnasID) WHERE(accountmaster.TrnasID =" & acid & ")"
        Try
            ' Like GetAccountsOfAcGroup, this method depends on the caller's connection and
            ' returns an empty DataTable on failure.
            Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                mcd.Fill(myds)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, NameOf(GetAccountMasterShower))
        Finally
        End Try
        Return myds
    End Function
    ''' <summary>
    ''' Get mobile number of account id.
    ''' </summary>
    ''' <param name="pacid">Get mobile of account </param>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetMobileNumber(pacid As Integer, mysqlConn As MySqlConnection) As String
        ' An empty string is returned for ids of zero or below, without querying.
        Dim returnvalue As String = ""
        Dim myds As New DataTable
        ' A NULL mobile comes back as a single space, so callers checking for blank values must
        ' trim first.
        Dim mySQLQuery As String = "SELECT IFNULL(mobile,SPACE(1)) as mobile FROM accountmaster WHERE TrnasID=" & pacid & ";"
        Try
            If pacid > 0 Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
                ' Rows(0) throws when no account has this id. The Catch then resets the result to
                ' an empty string.
                returnvalue = myds.Rows(0)("mobile").ToString()
            End If

        Catch ex As Exception
            returnvalue = ""
            Exceptions(ex.Message, NameOf(GetMobileNumber))
        Finally
            ' The table is only a local buffer, so it is disposed after the value has been copied
            ' out as a string.
            myds.Dispose()
        End Try
        Return returnvalue
    End Function
    ''' <summary>
    ''' Get email of account id provided.
    ''' </summary>
    ''' <param name="pacid">account id</param>
    ''' <param name="mysqlConn">mysql connection</param>
    Public Function GetEMail(pacid As Integer, mysqlConn As MySqlConnection) As String
        ' The result starts as " ; ", so a non-positive id returns that text, while a missing row
        ' or a query error returns "". Callers therefore see different values for these cases.
        Dim returnvalue As String = " ; "
        Dim myds As New DataTable
        Dim mySQLQuery As String = "SELECT IFNULL(AcEMAIL,SPACE(1)) as email FROM accountmaster WHERE TrnasID=" & pacid & ";"
        Try
            If pacid > 0 Then
                Using mcd As New MySqlDataAdapter(mySQLQuery, mysqlConn)
                    mcd.Fill(myds)
                End Using
                ' A NULL AcEMAIL comes back as a single space rather than an empty string.
                returnvalue = myds.Rows(0)("email").ToString()
            End If
        Catch ex As Exception
            returnvalue = ""
            Exceptions(ex.Message, NameOf(GetEMail))
        Finally
            myds.Dispose()
        End Try
        Return returnvalue
    End Function
    ''' <summary>
    ''' Get account mater for particular account
    ''' </summary>
    ''' <param name="AccountName">AccountName</param>
    ''' <param name="CompanyID">CompanyID</param>
    ''' <param name="SkipingAcID">skip record which is not required</param>
    Public Function GetAccountMasterForLister(AccountName As String, CompanyID As Integer, SkipingAcID As Integer, Nature As TransactionNature, pAutoCasting As Boolean, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myds As System.Data.DataSet = New DataSet()
        Dim mysqlquery As String = ""
        ' Replace runs before the Try, so a Nothing AccountName throws to the caller instead of
        ' being logged. Removing quotes turns "Ram's" into "Rams" before it is bound.
        AccountName = AccountName.Replace("'", "")
        Dim pCategory As String = ""
        ' pCategory becomes a LIKE pattern on GroupName. "%" matches every group, and "%CREDITOR%"
        ' matches any group name containing CREDITOR.
        If pAutoCasting Then
            ' Any Nature value other than the three listed leaves pCategory empty. LIKE '' then
            ' matches only rows whose GroupName is empty.
            Select Case Nature
                Case TransactionNature.AllAccounts
                    pCategory = "%"
                Case TransactionNature.Purchase
                    pCategory = "%CREDITOR%"
                Case TransactionNature.Sales
                    pCategory = "%DEBTOR%"
            End Select
        Else
            ' With auto-casting off, the nature is ignored and all groups match.
            pCategory = "%"
        End If
        ' SkipingAcID is concatenated as a number and excludes that one account from the list. The
        ' name search is a prefix match on the reference column: "Ram" becomes the pattern "Ram%".
        ' SELECT * means the returned columns follow accountlister's own definition.
        mysqlquery = "Select * from accountlister WHERE TrnasID <>" & SkipingAcID & " AND reference LIKE @AccountName AND GroupName LIKE @Category"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqldataadapter As New MySqlDataAdapter(mysqlquery, mysqlConn)
                    mysqldataadapter.SelectCommand.Parameters.AddWithValue("@AccountName", AccountName & "%")
                    mysqldataadapter.SelectCommand.Parameters.AddWithValue("@Category", pCategory)
                    mysqldataadapter.Fill(myds)
                End Using
            Else
                Using mysqlconn1 As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    ' Here the fresh connection is opened explicitly before the adapter is built,
                    ' as in the other full-list methods.
                    mysqlconn1.Open()
                    Using mysqldataadapter As New MySqlDataAdapter(mysqlquery, mysqlconn1)
                        mysqldataadapter.SelectCommand.Parameters.AddWithValue("@AccountName", AccountName & "%")
                        mysqldataadapter.SelectCommand.Parameters.AddWithValue("@Category", pCategory)
                        mysqldataadapter.Fill(myds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' On failure the lister receives an empty DataSet with no tables.
            Exceptions(ex.Message, NameOf(GetAccountMasterForLister))
        Finally
        End Try
        Return myds
    End Function
#End Region

End Class
