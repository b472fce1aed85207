' Builds and holds one MySQL connection-string builder and uses it to run lookups against the
' company and menu tables. The builder is filled either from server configuration, with a
' database-name prefix and a decrypted password, or from explicit host values. Each query method
' uses a connection the caller passes in, opens a short-lived one of its own from the builder, or
' picks between the two when the connection argument is optional. Errors in the query methods are
' generally caught and shown in a message box, so callers get an empty string, an empty table or
' False instead of an exception. Both constructors also replace the DevExpress default appearance
' font.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports System.Data.Common
Imports GARRETRA.Validators

Partial Public Class Fetch
    Inherits GARRETRA.Core.ObjectDisposeClass

    ''' <summary>
    ''' The single source of connection settings. Every method builds its MySqlConnection from this
    ''' ConnectionString, so changes made through the properties, ResetDBPrefix or ChangeDatabase
    ''' apply to every later connection.
    ''' </summary>
    Dim dbConnBuildr As DbConnectionStringBuilder
    Private _VoucherNumberReservationID As Integer = 0
    Private _Do_Not_Generate_New_Slip As Boolean = False
    ''' <summary>
    ''' Disposed in the first constructor's Finally. GetDBPrefix creates its own reader instead of
    ''' using this one.
    ''' </summary>
    Private cnfgReader As New serverconfigurationreader
    ''' <summary>
    ''' Decrypts the configured password in the first constructor, and the incoming value in the
    ''' Password setter.
    ''' </summary>
    Private algsecurity As New Security
    Private validaror As verify

    ''' <summary>
    ''' Keeps the DevExpress default font that was current before either constructor replaced it
    ''' with Tahoma 9pt.
    ''' </summary>
    Dim defaltFont As Font

    ''' <summary>
    ''' Shows a modal message with the failing location tag and the error text. Nothing is rethrown
    ''' or logged, so the caller carries on and returns its default result.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & "Sorry for the inconvenience." & vbCrLf & vbCrLf & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Sub New(ByVal DatabaseName As String)
        _VoucherNumberReservationID = 0
        validaror = New verify
        ' Read outside the Try, so a failure reading the prefix is not handled by this
        ' constructor's Catch.
        Dim tmpPrefix As String = cnfgReader.GetDBPrefix.Trim

        Try
            defaltFont = DevExpress.Utils.AppearanceObject.DefaultFont
            DevExpress.Utils.AppearanceObject.DefaultFont = New Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

            If (tmpPrefix.Length > 0) AndAlso DatabaseName.Trim.StartsWith(tmpPrefix, StringComparison.Ordinal) Then DatabaseName = DatabaseName.Trim.Substring(tmpPrefix.Length).Trim

            Me.dbConnBuildr = New DbConnectionStringBuilder()
            With Me.dbConnBuildr
                .Add("server", cnfgReader.GetServer)
                .Add("user", cnfgReader.GetUser)
                ' The configuration holds the password in encrypted form. The builder stores the
                ' decrypted value that MySqlConnection needs.
                .Add("password", algsecurity.Decrypt(cnfgReader.GetKey, "DECRYPTION_KEY_PLACEHOLDER"))
                .Add("port", cnfgReader.GetPort)
                .Add("database", (tmpPrefix & DatabaseName).Trim)
                ' With pooling off, each connection opened from this builder is a new physical
                ' connection, and closing it really closes it. The timeout is 28800 seconds, that
                ' is eight hours.
                .Add("Pooling", False)
                .Add("connection timeout", 28800)
            End With
        Catch ex As Exception
            Me.Exceptions(ex.Message, "New Construction 1")
        Finally
            ' Runs whether or not construction succeeded, so both helpers are disposed in every
            ' case.
            cnfgReader.Dispose()
            algsecurity.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the values exactly as given. Unlike the Password setter, the password here is not
    ''' decrypted. There is no Try, so errors reach the caller.
    ''' </summary>
    Public Sub New(ByVal Host As String, ByVal User As String, _
                   ByVal Password As String, _
                   ByVal DatabaseName As String, _
                   ByVal Port As Integer)
        validaror = New verify
        Me.dbConnBuildr = New DbConnectionStringBuilder()
        With Me.dbConnBuildr
            .Add("server", Host)
            .Add("user", User)
            .Add("password", Password)
            .Add("port", Port)
            .Add("database", DatabaseName)
            .Add("Pooling", False)
            .Add("connection timeout", 28800)

        End With
        defaltFont = DevExpress.Utils.AppearanceObject.DefaultFont
        DevExpress.Utils.AppearanceObject.DefaultFont = New Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub

    ''' <summary>
    ''' The returned string includes the password in the plain form stored in the builder.
    ''' </summary>
    Public ReadOnly Property GetConnectionString() As String
        Get
            Return Me.dbConnBuildr.ConnectionString
        End Get
    End Property

    ''' <summary>
    ''' A blank server reads back as "localhost", and any other value is lowercased, so "DBHost"
    ''' returns "dbhost". The setter stores the value unchanged.
    ''' </summary>
    Public Property GetServer() As String
        Get
            If Me.dbConnBuildr("server").ToString().Trim.Length > 0 Then
                Return Me.dbConnBuildr("server").ToString().ToLower()
            Else
                Return "localhost"
            End If
        End Get
        Set(ByVal value As String)
            Me.dbConnBuildr("server") = value
        End Set
    End Property
    ''' <summary>
    ''' The second constructor stores the port as an Integer, and ToString turns it back into text,
    ''' for example 3306 becomes "3306".
    ''' </summary>
    Public Property GetPort() As String
        Get
            Return Me.dbConnBuildr("port").ToString()
        End Get
        Set(ByVal value As String)
            Me.dbConnBuildr("port") = value
        End Set
    End Property
    Public Property GetUser() As String
        Get
            Return Me.dbConnBuildr("user").ToString()
        End Get
        Set(ByVal value As String)
            Me.dbConnBuildr("user") = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the stored, decrypted password. The setter decrypts its input first, so
    ''' callers must pass encrypted text.
    ''' </summary>
    Public Property Password() As String
        Get
            Return Me.dbConnBuildr("password").ToString()
        End Get
        Set(ByVal value As String)
            Me.dbConnBuildr("password") = algsecurity.Decrypt(value, "DECRYPTION_KEY_PLACEHOLDER")
        End Set
    End Property

    ''' <summary>
    ''' Reads the configuration again on every call through a new reader that Using disposes. The
    ''' result is trimmed.
    ''' </summary>
    Public ReadOnly Property GetDBPrefix() As String
        Get
            Using mySrvCnfgReader As New serverconfigurationreader
                Return mySrvCnfgReader.GetDBPrefix.Trim
            End Using
        End Get
    End Property

    Public Sub ResetDBPrefix(OldPrefix As String, NewPrefix As String)
        ' Any error is swallowed with no message, and the builder stays as it was. This includes a
        ' Nothing NewPrefix, because the throw happens before the assignment.
        Try
            Dim mDBName As String = dbConnBuildr("database").ToString
            ' A leading old prefix is removed, for example "a_sales" becomes "sales" and then
            ' "b_sales" with the new prefix "b_". An empty or Nothing OldPrefix leaves the
            ' database name unchanged.
            If OldPrefix.Length = 0 Then Exit Sub
            ' A name without the old prefix is kept whole but still gets the new prefix, so
            ' "x_sales" becomes "b_x_sales" when the new prefix is "b_".
            If mDBName.StartsWith(OldPrefix, StringComparison.Ordinal) Then mDBName = mDBName.Substring(OldPrefix.Length)
            mDBName = mDBName.Trim
            dbConnBuildr("database") = (NewPrefix.Trim & mDBName).Trim
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the full stored name, including any prefix.
    ''' </summary>
    Public ReadOnly Property GetConnectedDatabaseName() As String
        Get
            Return Me.dbConnBuildr("database").ToString()
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when a connection to the new database opened. The test connection is
    ''' closed by Using. Only MySqlException is caught here, so other errors reach the caller.
    ''' </summary>
    Public Function ChangeDatabase(ByVal NewDatabase As String) As Boolean
        Dim success As Boolean = False
        Try

            ' The builder is changed before the test, so the new name stays in place even when
            ' opening fails.
            Me.dbConnBuildr("database") = NewDatabase
            Using myconnection As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                myconnection.Open()
                If (myconnection.State = ConnectionState.Open) Then
                    success = True
                Else
                    MessageBox.Show("Could not open a connection with database " & NewDatabase & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End Using
        Catch myexception As MySqlException
            Exceptions(myexception.Message, "ChangeDatabase")
        End Try
        Return success
    End Function

    ''' <summary>
    ''' Opens and closes one connection as a probe. Passing True for ConnectionTest suppresses the
    ''' message box, so a failed check returns False silently.
    ''' </summary>
    Public Function GetConnectionStatus(Optional ConnectionTest As Boolean = False) As Boolean
        Dim success As Boolean = False
        Try
            Using myconnection As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                myconnection.Open()
                If (myconnection.State = ConnectionState.Open) Then success = True
            End Using
        Catch exception As Exception
            If ConnectionTest = True Then

            Else
                Exceptions(exception.Message, "GetConnectionStatus")
            End If
        End Try
        Return success
    End Function



    ''' <summary>
    ''' Returns an open connection that the caller owns and must close. On a MySqlException the
    ''' message is shown and the connection is still returned, but not open, so callers should check
    ''' its State.
    ''' </summary>
    Public Function GetNewConnection() As MySqlConnection
        Dim myconnection As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
        Try
            myconnection.Open()
        Catch myexception As MySqlException
            Exceptions(myexception.Message, "GetNewConnection")
        Finally
        End Try
        Return myconnection
    End Function


    ''' <summary>
    ''' Returns the server version text, or an empty string on any failure with no message. The
    ''' connection is closed in Finally.
    ''' </summary>
    Public Function GetDatabaseVersion() As String
        Dim dbVersion As String = ""
        Dim mConnection As MySqlConnection = Nothing
        Try
            mConnection = New MySqlConnection(Me.dbConnBuildr.ConnectionString)
            mConnection.Open()
            dbVersion = mConnection.ServerVersion
        Catch ex As Exception
        Finally
            If Not IsNothing(mConnection) Then
                If mConnection.State <> ConnectionState.Closed Then mConnection.Close()
            End If
        End Try
        Return dbVersion
    End Function

    ''' <summary>
    ''' Returns the schema name when it exists, otherwise an empty string. The unqualified SCHEMATA
    ''' table is resolved in the connection's current database, so that database must be
    ''' information_schema. A connection passed in must already be open, and it is left open.
    ''' </summary>
    Public Function SearchDatabaseInSchema(ByVal DatabaseName As String, Optional mysqlConn As MySqlConnection = Nothing) As String
        '------This Function will search database in schema
        Dim returnResult As String = ""
        Dim rdr As MySqlDataReader = Nothing
        Dim mySQLQuery As String = "SELECT SCHEMA_NAME FROM SCHEMATA Where SCHEMA_NAME=@DatabaseName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mySqlcmnd As New MySqlCommand(mySQLQuery, mysqlConn)
                    mySqlcmnd.Parameters.AddWithValue("@DatabaseName", DatabaseName)
                    rdr = mySqlcmnd.ExecuteReader
                    If rdr.HasRows = True Then
                        While rdr.Read
                            returnResult = rdr.GetString("SCHEMA_NAME")
                        End While
                    End If
                End Using
            Else
                Using mysqlconnection As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconnection.Open()
                    Using mySqlcmnd As New MySqlCommand(mySQLQuery, mysqlconnection)
                        mySqlcmnd.Parameters.AddWithValue("@DatabaseName", DatabaseName)
                        rdr = mySqlcmnd.ExecuteReader
                        If rdr.HasRows = True Then
                            While rdr.Read
                                returnResult = rdr.GetString("SCHEMA_NAME")
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch exp As Exception
            Exceptions(exp.Message, "SearchDatabaseInSchema")
        Finally
            ' The reader is closed in Finally because a MySqlConnection allows only one open
            ' reader. A caller's connection would otherwise be blocked for further commands.
            If Not IsNothing(rdr) Then rdr.Close()
        End Try
        Return returnResult
    End Function

    Public Function CreateDatabase(ByVal DatabaseName As String) As Boolean
        Dim _success As Boolean = False
        ' The name goes inside backticks, with any backtick in it doubled, so a`b becomes `a``b`.
        Dim mySQL As String = "CREATE DATABASE `" & Replace(DatabaseName, "`", "``") & "`;"
        Try
            Using myconnection As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                myconnection.Open()
                ' _success becomes True only after the statement runs. A failure, such as a
                ' database that already exists, shows a message and returns False.
                Using mycmd As New MySqlCommand(mySQL, myconnection)
                    mycmd.ExecuteNonQuery()
                    _success = True
                End Using
            End Using
        Catch myexception As Exception
            Exceptions(myexception.Message, "CreateDatabase")
        End Try
        Return _success
    End Function

    ''' <summary>
    ''' Matches both the company name and the year in existedcompanyinfo. It returns the CoName of
    ''' the last matching row, or an empty string. The connection rules are the same as in
    ''' SearchDatabaseInSchema.
    ''' </summary>
    Public Function SearchCompany(ByVal CompanyName As String, mYear As String, Optional mysqlConn As MySqlConnection = Nothing) As String
        '------This Function will search the company for the given year
        Dim returnResult As String = ""
        Dim mRdr As MySqlDataReader = Nothing
        Dim mySQLQuery As String = "SELECT CoName from existedcompanyinfo where CoName=@CompanyName AND CoAYear=@Year;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mySqlcmnd As New MySqlCommand(mySQLQuery, mysqlConn)
                    mySqlcmnd.Parameters.AddWithValue("@CompanyName", CompanyName)
                    mySqlcmnd.Parameters.AddWithValue("@Year", mYear)
                    mRdr = mySqlcmnd.ExecuteReader
                    If mRdr.HasRows = True Then
                        While mRdr.Read
                            returnResult = mRdr.GetString("CoName")
                        End While
                    End If
                End Using
            Else
                Using mysqlconnection As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    mysqlconnection.Open()
                    Using mySqlcmnd As New MySqlCommand(mySQLQuery, mysqlconnection)
                        mySqlcmnd.Parameters.AddWithValue("@CompanyName", CompanyName)
                        mySqlcmnd.Parameters.AddWithValue("@Year", mYear)
                        mRdr = mySqlcmnd.ExecuteReader
                        If mRdr.HasRows = True Then
                            While mRdr.Read
                                returnResult = mRdr.GetString("CoName")
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch exp As Exception
            Exceptions(exp.Message, "SearchCompany")
        Finally
            If Not IsNothing(mRdr) Then mRdr.Close()
        End Try
        Return returnResult
    End Function

    ''' <summary>
    ''' Returns a DataSet with one company row. CityName falls back to the citymaster name when the
    ''' company's own CITYNAME is blank, and CO_GRPNAME falls back to CoName when GROUPNAME is
    ''' blank. Parent is the name of the company's master company.
    ''' </summary>
    Public Function GetCompanyData(ByVal CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim myTable As New DataSet
        ' The nature table sits in a database named from the prefix, so prefix "a_" gives
        ' "a_defaultsas.conature". The prefix is read from configuration on every call.
        Dim tmpPrefix = Me.GetDBPrefix
        Dim myQuery As String = "SELECT companymaster.*, statemaster.StName,(CASE WHEN LENGTH(TRIM(companymaster.CITYNAME))=0 THEN citymaster.CityName ELSE companymaster.CITYNAME END) AS CityName," & tmpPrefix & "defaultsas.conature.nature as nature, " &
        "(CASE WHEN LENGTH(TRIM(companymaster.GROUPNAME))=0 THEN companymaster.CoName ELSE companymaster.GROUPNAME END) AS CO_GRPNAME, " &
        "parent.CoName AS Parent FROM companymaster LEFT OUTER JOIN statemaster ON (companymaster.CoState = statemaster.TrnasID) LEFT OUTER JOIN citymaster ON (companymaster.CoCityCode = citymaster.TrnasID) LEFT OUTER JOIN " & tmpPrefix & "defaultsas.conature ON " &
        "(companymaster.CoNatureBuss = " & tmpPrefix & "defaultsas.conature.TrnasID) LEFT OUTER JOIN companymaster parent ON (companymaster.MasterCoID = parent.TrnasID) " &
        "WHERE(companymaster.TrnasID =" & CompanyID & ");"
        Try
            If Not IsNothing(mysqlConn) Then
                Using sAdp As New MySqlDataAdapter(myQuery, mysqlConn)
                    sAdp.Fill(myTable)
                End Using
            Else
                ' The adapter opens this connection for Fill and closes it afterwards, so no
                ' explicit Open is needed.
                Using mysqlconnection As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                    Using sAdp As New MySqlDataAdapter(myQuery, mysqlconnection)
                        sAdp.Fill(myTable)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyData")
        Finally

        End Try
        Return myTable
    End Function

    ''' <summary>
    ''' Walks from the given company (Child) to its master, then lists every company under that same
    ''' master, the given one included. Division carries the given company's name on each row. For
    ''' company 7 whose master is 2, with companies 7 and 9 under master 2, two rows come back.
    ''' </summary>
    Public Function GetDivisions(ByVal pdivisionid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim mdivisionTable As New DataTable
        Dim str_Sql As String = "SELECT companymaster1.CoName,companymaster1.TrnasID,Child.CoName as Division " &
        "FROM companymaster Child  INNER JOIN companymaster ON (Child.MasterCoID = companymaster.TrnasID) INNER JOIN companymaster companymaster1 ON " &
        "(companymaster.TrnasID = companymaster1.MasterCoID) WHERE (Child.TrnasID = " & pdivisionid & ") ORDER BY companymaster.CoName;"
        Try

            Using sAdp As New MySqlDataAdapter(str_Sql, mysqlconn)
                sAdp.Fill(mdivisionTable)
            End Using
            ' A company with no master, or no matching master row, gives no rows. In that case the
            ' company's own row is used instead.
            If mdivisionTable.Rows.Count <= 0 Then
                GetParentCompany(pdivisionid, mdivisionTable, mysqlconn)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetDivisions")
        End Try
        Return mdivisionTable
    End Function
    ''' <summary>
    ''' Every company, sorted by name. The caller's connection is used as it is.
    ''' </summary>
    Public Function GetDivisions(ByVal mysqlconn As MySqlConnection) As DataTable
        Dim mDivisionTable As New DataTable
        Dim mySqlQuery As String = "SELECT * FROM companymaster ORDER BY companymaster.CoName;"
        Try
            Using sAdp As New MySqlDataAdapter(mySqlQuery, mysqlconn)
                sAdp.Fill(mDivisionTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetDivisions")
        End Try
        Return mDivisionTable
    End Function

    ''' <summary>
    ''' Only companies whose non-empty accode matches an accountmaster row are returned. Each row
    ''' also carries that account's TrnasID as acid, and the inner join drops companies without an
    ''' account.
    ''' </summary>
    Public Function GetDivisionsforTransfer(ByVal mysqlconn As MySqlConnection) As DataTable
        Dim mDivisionTable As New DataTable
        Dim mySqlQuery As String = "SELECT companymaster.*,accountmaster.TrnasID as acid FROM companymaster INNER JOIN accountmaster ON (companymaster.accode = accountmaster.accode) WHERE (companymaster.accode<>'') ORDER BY companymaster.CoName;"
        Try
            Using sAdp As New MySqlDataAdapter(mySqlQuery, mysqlconn)
                sAdp.Fill(mDivisionTable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetDivisionsforTransfer")
        End Try
        Return mDivisionTable
    End Function

    ''' <summary>
    ''' Selects the given company itself, aliasing CoName as Division so its columns line up with
    ''' the GetDivisions query. Fill appends the row to the caller's table.
    ''' </summary>
    Private Sub GetParentCompany(ByVal pcompanyid As Integer, ByRef dTble As DataTable, mysqlconn As MySqlConnection)
        Dim str_sql As String = "SELECT CoName,TrnasID, CoName as Division FROM companymaster WHERE TrnasID=" & pcompanyid & ";"
        Try
            Using sAdp As New MySqlDataAdapter(str_sql, mysqlconn)
                sAdp.Fill(dTble)
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetParentCompany")
        End Try
    End Sub

    ''' <summary>
    ''' Returns every company except the given one. When that leaves nothing, for example when only
    ''' that company exists, the table falls back to the company's own row.
    ''' </summary>
    Public Function GetDivisionExcept(ByVal pExdivisionid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim mExdivisionTable As New DataTable

        Dim str_Sql As String = "SELECT * FROM companymaster WHERE (companymaster.TrnasID <>" & pExdivisionid & ");"

        Try

            Using sAdp As New MySqlDataAdapter(str_Sql, mysqlconn)
                sAdp.Fill(mExdivisionTable)
            End Using

            If mExdivisionTable.Rows.Count <= 0 Then
                GetParentCompany(pExdivisionid, mExdivisionTable, mysqlconn)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetDivisionExcept")
        End Try
        Return mExdivisionTable
    End Function

    ''' <summary>
    ''' Maps the two enums to the uppercase text stored in ParantMenu and trans_type, with menu_for
    ''' fixed at 'I'. For example, EnumSales with EnumOutward matches 'SALE' and 'OUTWARD'.
    ''' </summary>
    Public Function GetInvDropDownMenus(ByVal pExdivisionid As Integer, ParentMnuEnum As ParentMenuEnum, TransTRype As TransTypeEnum, mysqlconn As MySqlConnection) As DataTable
        Dim mExdivisionTable As New DataTable
        '------For Parent Menus-----
        Dim strmnuenumerator As String = ""
        '------For Trans_Type------
        Dim strtransenumeration As String = ""

        Dim str_Sql As String = ""
        ' An enum value not listed here leaves the string empty, so the query then matches only
        ' rows with an empty ParantMenu.
        Select Case ParentMnuEnum
            Case ParentMenuEnum.EnumPurchases
                strmnuenumerator = "PURCHASE"
            Case ParentMenuEnum.EnumSales
                strmnuenumerator = "SALE"
            Case ParentMenuEnum.EnumMill
                strmnuenumerator = "MILL"
            Case ParentMenuEnum.EnumConsumption
                strmnuenumerator = "CONSUMPTION"
            Case ParentMenuEnum.EnumHandwork
                strmnuenumerator = "HANDWORK"
            Case ParentMenuEnum.EnumInward
                strmnuenumerator = "INWARD"
            Case ParentMenuEnum.EnumOutward
                strmnuenumerator = "OUTWARD"
            Case ParentMenuEnum.EnumProduction
                strmnuenumerator = "PRODUCTION"
            Case ParentMenuEnum.EnumTransfer
                strmnuenumerator = "TRANSFER"
        End Select

        Select Case TransTRype
            Case TransTypeEnum.EnumInward
                strtransenumeration = "INWARD"
            Case TransTypeEnum.EnumOutward
                strtransenumeration = "OUTWARD"
        End Select

        str_Sql = "SELECT * FROM menumaster WHERE (menumaster.CompanyID =" & pExdivisionid & ") AND " &
        "(menumaster.ParantMenu = '" & strmnuenumerator & "') AND (menumaster.menu_for = 'I') AND (menumaster.trans_type = '" & strtransenumeration & "');"

        Try

            Using sAdp As New MySqlDataAdapter(str_Sql, mysqlconn)
                sAdp.Fill(mExdivisionTable)
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "GetInvDropDownMenus")
        End Try
        Return mExdivisionTable
    End Function
    ''' <summary>
    ''' Always opens its own connection. MstCoName is '' when the company has no master. In MySQL,
    ''' CONCAT returns NULL if any part is NULL, so a missing city or state gives a NULL Address2.
    ''' </summary>
    Public Function GetCompanyForRepHeader(mCoid As String) As DataTable
        ' --- This function fetches Company data for Report Headers
        Dim mCoDataTable As New DataTable
        Dim mSafeCoid As String = ""
        ' Each comma-separated piece is trimmed, stripped of quotes and passed through Val, so
        ' "'3', 5" becomes "3,5" and non-numeric pieces become 0. The invariant culture keeps "."
        ' as the decimal mark. A Nothing input leaves the IN list empty, which MySQL rejects, so
        ' the method returns an empty table.
        If mCoid IsNot Nothing Then mSafeCoid = String.Join(",", mCoid.Split(","c).Select(Function(mId) Val(mId.Trim.Trim("'"c)).ToString(Globalization.CultureInfo.InvariantCulture)))
        Dim str_Sql As String = "SELECT companymaster.CoName,ifnull(companymaster1.CoName,'') MstCoName, " &
                                "CONCAT(companymaster.CoShopNo, ' ', companymaster.CoStreetRd) AS Address1, " &
                                "CONCAT(companymaster.CoOthers, ' ', citymaster.CityName, ' ', UPPER(statemaster.StName)) AS Address2, " &
                                "companymaster.CoPAN, companymaster.CoTAN, companymaster.CoPerson, companymaster.CoPhone," &
                                "companymaster.CoAYear, companymaster.CIN,companymaster.BNK_DETAIL1,companymaster.BNK_DETAIL2 " &
                                "FROM companymaster LEFT OUTER JOIN citymaster ON (companymaster.CoCityCode = citymaster.TrnasID) LEFT OUTER JOIN " &
                                "statemaster ON (companymaster.CoState = statemaster.TrnasID) LEFT JOIN companymaster companymaster1 ON (companymaster1.trnasid = companymaster.MasterCoId ) " &
                                "WHERE (companymaster.TrnasID IN ( " & mSafeCoid & "));"
        Try
            Using mySQlconnection As New MySqlConnection(Me.dbConnBuildr.ConnectionString)
                mySQlconnection.Open()
                Using sAdp As New MySqlDataAdapter(str_Sql, mySQlconnection)
                    sAdp.Fill(mCoDataTable)
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyForRepHeader")
        End Try
        Return mCoDataTable
    End Function

    ''' <summary>
    ''' Any comma in pCompanyIDs selects group mode, which returns only activeCompany's row with
    ''' GROUPNAME as CO_NAME. Otherwise pCompanyIDs itself is the id and CoName is used. Fixed
    ''' default city and state names fill in where the joins find nothing.
    ''' </summary>
    Public Function GetCompanyXReportHeader(ByVal pCompanyIDs As String, ByVal pCONN As MySqlConnection, ByVal activeCompany As Integer) As DataTable
        Dim pCompanyDetails As New DataTable

        Dim str_Sql As String = ""
        Try

            If pCompanyIDs.Contains(",") Then
                ' In this branch CO_CITY prefers the company's own non-blank CITYNAME over the
                ' citymaster name.
                str_Sql = "SELECT `companymaster`.GROUPNAME as CO_NAME,`companymaster`.GROUPNAME as GROUPNAME,`companymaster`.CoShopNo AS CO_ADD1," &
                    "`companymaster`.CoStreetRd AS CO_ADD2, `companymaster`.CoOthers AS CO_ADD3,(CASE WHEN LENGTH(TRIM(`companymaster`.CITYNAME))=0 THEN IFNULL(`citymaster`.CityName,'SURAT') ELSE `companymaster`.CITYNAME END) AS CO_CITY," &
                    "UPPER(IFNULL(`statemaster`.StName,'GUJARAT')) AS CO_STATE,UPPER(IFNULL(`statemaster`.ST_CODE,'')) AS CO_ST_CODE,TRIM(CONCAT(`companymaster`.CoShopNo,SPACE(1),`companymaster`.CoStreetRd,SPACE(1),companymaster.CoOthers,SPACE(1),(CASE WHEN LENGTH(TRIM(`companymaster`.CITYNAME))=0 THEN IFNULL(`citymaster`.CityName,'SURAT') ELSE `companymaster`.CITYNAME END),SPACE(1),UPPER(IFNULL(`statemaster`.StName,'GUJARAT')))) AS CO_ADD_JOINED," &
                    "`companymaster`.CoPAN AS CO_PAN,`companymaster`.CoTAN AS CO_TAN,CONCAT(`companymaster`.CoPhone,SPACE(1),`companymaster`.CoMobile) AS CO_PHONE," &
                    "`companymaster`.CoStateTIN AS CO_STIN,`companymaster`.CoCentralTIN AS CO_CTIN,`companymaster`.CoExciseNo AS CO_EXCISE,`companymaster`.CoEmail AS CO_EMAIL," &
                    "`companymaster`.CoFactAdd AS CO_FAC_ADD,companymaster.CIN,companymaster.BNK_DETAIL1,companymaster.BNK_DETAIL2,companymaster.owner_mob,companymaster.ca_mob,companymaster.CoAYear AS CO_AC_YEAR,companymaster.msme_type as CO_MSME_TYPE,companymaster.msme_no AS CO_MSME_NO,companymaster.msme_dt AS CO_MSME_DATE " &
                    "FROM `companymaster` LEFT OUTER JOIN `citymaster` ON (`companymaster`.CoCityCode = `citymaster`.TrnasID) " &
                    "LEFT OUTER JOIN `statemaster` ON (`companymaster`.CoState = `statemaster`.TrnasID) WHERE (`companymaster`.TrnasID in (" & activeCompany & "));"
            Else
                ' Val turns the text into a number, and assigning it back to the string parameter
                ' renders it again. So "12" stays "12", and "abc" becomes "0", which matches no
                ' company.
                pCompanyIDs = Val(pCompanyIDs)
                ' Here CO_CITY comes only from citymaster, while CO_ADD_JOINED still prefers the
                ' company's own CITYNAME.
                str_Sql = "SELECT `companymaster`.CoName as CO_NAME,`companymaster`.GROUPNAME as GROUPNAME,`companymaster`.CoShopNo AS CO_ADD1," &
                "`companymaster`.CoStreetRd AS CO_ADD2, `companymaster`.CoOthers AS CO_ADD3,IFNULL(`citymaster`.CityName,'SURAT') AS CO_CITY," &
                "UPPER(IFNULL(`statemaster`.StName,'GUJARAT')) AS CO_STATE,UPPER(IFNULL(`statemaster`.ST_CODE,'')) AS CO_ST_CODE,TRIM(CONCAT(`companymaster`.CoShopNo,SPACE(1),`companymaster`.CoStreetRd,SPACE(1),companymaster.CoOthers,SPACE(1),(CASE WHEN LENGTH(TRIM(`companymaster`.CITYNAME))=0 THEN IFNULL(`citymaster`.CityName,'SURAT') ELSE `companymaster`.CITYNAME END),SPACE(1),UPPER(IFNULL(`statemaster`.StName,'GUJARAT')))) AS CO_ADD_JOINED," &
                 "CONCAT(`companymaster`.CoPhone,SPACE(1),`companymaster`.CoMobile) AS CO_PHONE,`companymaster`.CoPAN AS CO_PAN,`companymaster`.CoTAN AS CO_TAN," &
                 "`companymaster`.CoStateTIN AS CO_STIN,`companymaster`.CoCentralTIN AS CO_CTIN,`companymaster`.CoExciseNo AS CO_EXCISE,`companymaster`.CoEmail AS CO_EMAIL," &
                 "`companymaster`.CoFactAdd AS CO_FAC_ADD,companymaster.CIN,companymaster.BNK_DETAIL1,companymaster.BNK_DETAIL2,companymaster.owner_mob,companymaster.ca_mob,companymaster.CoAYear AS CO_AC_YEAR,companymaster.msme_type as CO_MSME_TYPE,companymaster.msme_no AS CO_MSME_NO,companymaster.msme_dt AS CO_MSME_DATE " &
                "FROM `companymaster` LEFT OUTER JOIN `citymaster` ON (`companymaster`.CoCityCode = `citymaster`.TrnasID) " &
                "LEFT OUTER JOIN `statemaster` ON (`companymaster`.CoState = `statemaster`.TrnasID) WHERE (`companymaster`.TrnasID =" & pCompanyIDs & ");"
            End If
            ' Uses the caller's connection as given. A Nothing pCompanyIDs fails at Contains, and
            ' that error is caught and shown like the rest.
            Using sAdp As New MySqlDataAdapter(str_Sql, pCONN)
                sAdp.Fill(pCompanyDetails)
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetCompanyXReportHeader")
        End Try

        Return pCompanyDetails
    End Function
End Class
