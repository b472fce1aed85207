' Reads company, state, schema and menu rows from MySQL, and runs caller-supplied SQL text,
' returning DataSets or single values. Most methods take an optional open connection owned by the
' caller; without one they open their own from dbConnBuildr.ConnectionString and dispose it
' through Using. Several company methods switch the caller's connection to a prefixed year
' database. Their Finally blocks then switch it back to the prefixed "defaultsas" database even
' when the query fails. Most methods catch errors, pass the message and a label to Exceptions, and
' return their starting value (an empty DataSet, "", 0, "0" or False) instead of throwing.
Imports MySql.Data.MySqlClient
Partial Public Class Fetch
    Inherits ObjectDisposeClass

    ''' <summary>
    ''' Get dataset of Sub Companies or Projects
    ''' </summary>
    ''' <param name="DatabaseName">Company Year</param>
    ''' <param name="CompanyID">Parent Company Id</param>
    ''' <returns></returns>
    Public Function GetSubCompanyOrProjects(ByVal DatabaseName As String, ByVal CompanyID As Integer,
                                            Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        ' Returned as is, with no tables, if the connection or the query fails.
        Dim dtSet As New DataSet

        ' Read once so that the joined table name, the target database and the reset in Finally
        ' all use the same prefix value.
        Dim strPrefix As String = GetDBPrefix

        ' The conature table is named with its full prefixed "defaultsas" path, so the join still
        ' resolves after the connection moves to the year database. Only visible rows whose
        ' MasterCoID equals CompanyID are returned, sorted by CoName; CompanyID is an Integer, so
        ' it enters the text as a plain number.
        Dim strQuery As String = "SELECT companymaster.*," & strPrefix &
            "defaultsas.conature.nature as nature" & " FROM companymaster INNER JOIN " & strPrefix &
                "defaultsas.conature ON (companymaster.CoNatureBuss = " & strPrefix & "defaultsas.conature.TrnasID) WHERE (companymaster.MasterCoID =" & CompanyID &
                    ") AND (companymaster.visible='1') ORDER BY companymaster.CoName;"

        Try
            ' Worked case: a prefix "x_" and DatabaseName "abc" give the target "x_abc".
            DatabaseName = strPrefix & DatabaseName
            If Not IsNothing(mysqlConn) Then
                ' The caller's connection must already be open; ChangeDatabase moves its current
                ' schema, and every later unqualified table name on it resolves there.
                mysqlConn.ChangeDatabase(DatabaseName)
                Using mysqlcomm As New MySqlDataAdapter(strQuery, mysqlConn)
                    mysqlcomm.Fill(dtSet)
                End Using
            Else
                ' A connection opened here is disposed by Using, so it needs no reset; that is why
                ' Finally resets only the caller's connection.
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    newConn.ChangeDatabase(DatabaseName)
                    Using mysqlcomm As New MySqlDataAdapter(strQuery, newConn)
                        mysqlcomm.Fill(dtSet)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetSubCompanyOrProjects")
        Finally
            ' Runs after both success and failure, so the caller's connection is back on the
            ' prefixed "defaultsas" database before this method returns.
            If Not IsNothing(mysqlConn) Then
                mysqlConn.ChangeDatabase(strPrefix & "defaultsas")
            End If
        End Try

        Return dtSet

    End Function

    ''' <summary>
    ''' Reads companymaster in whichever database the connection string selects, with no visibility
    ''' filter. Errors are reported under the label "GetCompanyData".
    ''' </summary>
    Public Function GetCompanyGroups(ByVal CompanyID As Integer) As DataSet
        Dim dtSet As New DataSet
        Dim strQuery As String = "SELECT CoName FROM companymaster Where MasterCoID=" & CompanyID & ";"
        Try
            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlcomm As New MySqlDataAdapter(strQuery, mysqlconn)
                    mysqlcomm.Fill(dtSet)
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyData")
        Finally
        End Try
        Return dtSet
    End Function

    ''' <summary>
    ''' Needs an open connection whose current database holds companymaster; it does not change
    ''' databases. If several rows match, the last one read wins; if none match, "" is returned.
    ''' </summary>
    Public Function GetParentCompany(ByVal ParentCompanyID As Integer, ByVal mysqlconn As MySqlConnection) As String
        Dim strCompanyName As String = ""
        Dim drComp As MySqlDataReader = Nothing
        Dim strQuery As String = "SELECT CoName from companymaster where TrnasID=" & ParentCompanyID & ";"

        Try
            ' The reader is closed in Finally so that the caller's connection can run its next
            ' command, because a MySQL connection allows only one open reader at a time.
            Using mysqlcommand As New MySqlCommand(strQuery, mysqlconn)
                drComp = mysqlcommand.ExecuteReader
                If drComp.HasRows Then
                    While drComp.Read
                        ' There is no IsDBNull check here, so a null CoName raises an exception;
                        ' the Catch handles it and the method returns whatever value was set
                        ' before it.
                        strCompanyName = drComp.GetString("CoName")
                    End While
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetParentCompany")
        Finally
            If Not IsNothing(drComp) Then drComp.Close()
        End Try
        Return strCompanyName
    End Function

    ''' <summary>
    ''' Returns the TrnasID of the last visible child row read, or 0 when there is none or an error
    ''' occurs. The variable holds an Integer despite its prefix.
    ''' </summary>
    Public Function SearchChildCompany(ByVal DatabaseName As String, ByVal ParentCompanyID As Integer,
                                       ByVal mysqlconn As MySqlConnection) As Integer
        Dim strCompanyName As Integer = 0
        Dim drComp As MySqlDataReader = Nothing
        Dim strQuery As String = "SELECT TrnasID from companymaster where (visible='1') and (MasterCoID=" & ParentCompanyID & ");"
        Try
            DatabaseName = GetDBPrefix & DatabaseName
            ' The connection must be open; the switch is undone in Finally.
            mysqlconn.ChangeDatabase(DatabaseName)
            Using mysqlcommand As New MySqlCommand(strQuery, mysqlconn)
                drComp = mysqlcommand.ExecuteReader
                If drComp.HasRows Then
                    While drComp.Read
                        If Not drComp.IsDBNull(0) Then
                            ' Item returns an Object, which is converted to Integer on assignment.
                            strCompanyName = drComp.Item("TrnasID")
                        End If
                    End While
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SearchChildCompany")
        Finally
            If Not IsNothing(drComp) Then
                drComp.Close()
            End If
            ' Runs even after a failed query, so the caller's connection ends on the prefixed
            ' "defaultsas" database. If this call itself throws, the exception leaves the method.
            mysqlconn.ChangeDatabase(GetDBPrefix & "defaultsas")
        End Try
        Return strCompanyName
    End Function

    ''' <summary>
    ''' Returns ShowAsMasterCo for the given TrnasID as a string, read from the prefixed year
    ''' database. The result is "0" when no row matches, the value is null, or an error occurs.
    ''' </summary>
    Public Function CheckCompanyParent(ByVal DatabaseName As String, ByVal ParentCompanyID As Integer,
                                       ByVal mysqlconn As MySqlConnection) As String
        Dim strCheckStatus As String = "0"
        Dim strPrefix As String = GetDBPrefix
        Dim drComp As MySqlDataReader = Nothing
        Dim strQuery As String = "SELECT ShowAsMasterCo from companymaster where TrnasID=" & ParentCompanyID & ";"
        Try
            DatabaseName = strPrefix & DatabaseName
            mysqlconn.ChangeDatabase(DatabaseName)
            Using mysqlcommand As New MySqlCommand(strQuery, mysqlconn)
                drComp = mysqlcommand.ExecuteReader
                If drComp.HasRows Then
                    While drComp.Read
                        If Not drComp.IsDBNull(0) Then
                            ' The Object is converted to String on assignment; for example, a
                            ' numeric 1 becomes "1".
                            strCheckStatus = drComp.Item("ShowAsMasterCo")
                        End If
                    End While
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "CheckCompanyParent")
        Finally
            If Not IsNothing(drComp) Then
                drComp.Close()
            End If
            mysqlconn.ChangeDatabase(strPrefix & "defaultsas")
        End Try
        Return strCheckStatus
    End Function

    ''' <summary>
    ''' Opens a fresh connection and joins five facts with semicolons: current database, data
    ''' source, state, server thread id and server version.
    ''' </summary>
    Public Function GetConnectionInfo() As String
        Dim Info As String = ""
        Try
            Using MysqlConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                MysqlConn.Open()
                ' CStr on the ConnectionState enum yields its number, so an open connection
                ' contributes "1".
                Info = MysqlConn.Database.ToString & ";" & MysqlConn.DataSource & ";" & CStr(MysqlConn.State) & ";" & MysqlConn.ServerThread.ToString & ";" & MysqlConn.ServerVersion
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetConnectionInfo")
        Finally

        End Try
        Return Info
    End Function

    Public Function GetConnectedDabases() As DataSet
        Dim dtSet As New DataSet
        ' SCHEMATA is not qualified, so it resolves against the database that the connection
        ' string selects.
        Dim strQuery As String = "SELECT SCHEMA_NAME FROM SCHEMATA;"
        Try
            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlcomm As New MySqlDataAdapter(strQuery, mysqlconn)
                    mysqlcomm.Fill(dtSet)
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetConnectedDabases")
        Finally

        End Try
        Return dtSet
    End Function

    ''' <summary>
    ''' Returns the year range after the newest prefixed "garretra" schema and puts the range before
    ''' it in SourceYear. For example, a newest schema ending in "2024" gives SourceYear "2023-2024"
    ''' and returns "2024-2025". The caller's connection is used without changing its database.
    ''' </summary>
    Public Function GetNewYearDatabase(ByVal mysqlconn As MySqlConnection, ByRef SourceYear As String) As String
        Dim strNewYear As String = ""
        Dim strQuery As String = ""
        Dim dtYear As New DataTable
        Dim intNewYear As Integer = 0

        Try
            ' Schema names are compared as strings, so the greatest prefixed "garretra" name is taken,
            ' and its last four characters are read as the year.
            strQuery = "SELECT right(SCHEMA_NAME,4) as srtYear FROM information_schema.SCHEMATA where " _
                & "SCHEMA_NAME like '" & GetDBPrefix & "garretra%' order by SCHEMA_NAME desc limit 1;"

            Using mysqlcomm As New MySqlDataAdapter(strQuery, mysqlconn)
                mysqlcomm.Fill(dtYear)
            End Using

            If dtYear.Rows.Count > 0 Then
                ' Val reads leading digits only, so a suffix that is not numeric gives 0.
                intNewYear = Val(dtYear.Rows(0).Item("srtYear"))

                SourceYear = (intNewYear - 1).ToString & "-" & intNewYear.ToString

                strNewYear = intNewYear.ToString & "-" & (intNewYear + 1).ToString
            Else
                ' With no matching schema the year is 0, so SourceYear becomes "-1-0" and the
                ' result is "0-1".
                intNewYear = 0
                SourceYear = (intNewYear - 1).ToString & "-" & intNewYear.ToString
                strNewYear = intNewYear.ToString & "-" & (intNewYear + 1).ToString
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetConnectedDabases")
        Finally
            ' The table is only a local buffer, so it is released here on every path.
            dtYear.Dispose()
        End Try
        Return strNewYear
    End Function

    Public Function GetExistedDatabases(Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dtSet As New DataSet
        ' The "defaultsas" name here has no prefix, unlike the names the company methods build
        ' with GetDBPrefix. Each year appears once, in ascending order.
        Dim strQuery As String = "select distinct coayear from defaultsas.existedcompanyinfo order by coayear;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlcomm As New MySqlDataAdapter(strQuery, mysqlConn)
                    mysqlcomm.Fill(dtSet)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using mysqlcomm As New MySqlDataAdapter(strQuery, newConn)
                        mysqlcomm.Fill(dtSet)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetExistedDatabases")
        Finally

        End Try
        Return dtSet
    End Function

    ''' <summary>
    ''' The overload that takes a name returns StCode, or 0 when no row matches. The name is sent as
    ''' a parameter, so quotes in it are matched literally.
    ''' </summary>
    Public Function GetStateInfo(ByVal StateName As String) As Integer
        Dim intStCode As Integer = 0
        Dim drState As MySqlDataReader = Nothing
        Dim strQuery As String = "SELECT StCode FROM statemaster WHERE StName=@StName;"
        Try
            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlcomm As New MySqlCommand(strQuery, mysqlconn)
                    mysqlcomm.Parameters.AddWithValue("@StName", StateName)
                    drState = mysqlcomm.ExecuteReader
                    If drState.HasRows Then
                        While drState.Read
                            If Not drState.IsDBNull(0) Then
                                ' If several rows share the name, the last non-null code read is
                                ' kept.
                                intStCode = drState.Item("StCode")
                            End If
                        End While
                    End If
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetStateInfo")
        Finally
            If Not IsNothing(drState) Then
                drState.Close()
            End If
        End Try
        Return intStCode
    End Function

    ''' <summary>
    ''' When database is non-blank it qualifies companymaster; otherwise the table resolves against
    ''' the connection's current database. The caller's connection is never switched, so it must
    ''' already be on the right database.
    ''' </summary>
    Public Function GetCompanyName(ByVal CompanyId As Integer,
                                   Optional ByVal mysqlConn As MySqlConnection = Nothing,
                                   Optional ByVal database As String = "") As String
        Dim strCoName As String = ""
        Dim drComp As MySqlDataReader = Nothing
        Dim strQuery As String = ""
        Try
            If database.Trim().Length = 0 Then
                strQuery = "select coname from companymaster where (trnasid=" & CompanyId & ");"
            Else
                ' Worked case: database "abc" and CompanyId 5 give "select coname from
                ' abc.companymaster where (trnasid=5);". No prefix is added, so the caller passes
                ' the full database name.
                strQuery = "select coname from " & database & ".companymaster where (trnasid=" & CompanyId & ");"
            End If

            If Not IsNothing(mysqlConn) Then
                Using mysqlComm As New MySqlCommand(strQuery, mysqlConn)
                    drComp = mysqlComm.ExecuteReader
                    If drComp.HasRows Then
                        While drComp.Read
                            If Not drComp.IsDBNull(0) Then
                                strCoName = drComp.Item("CoName")
                            End If
                        End While
                    End If
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using mysqlComm As New MySqlCommand(strQuery, newConn)
                        drComp = mysqlComm.ExecuteReader
                        If drComp.HasRows Then
                            While drComp.Read
                                If Not drComp.IsDBNull(0) Then
                                    strCoName = drComp.Item("CoName")
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyName")
        Finally
            If Not IsNothing(drComp) Then
                drComp.Close()
            End If
        End Try
        Return strCoName
    End Function

    ''' <summary>
    ''' AcYear does not enter the query; the table resolves against the current database of
    ''' whichever connection is used.
    ''' </summary>
    Public Function GetCompanyShortName(ByVal CompanyId As Integer,
                                        Optional ByVal AcYear As String = "",
                                        Optional ByVal mysqlConn As MySqlConnection = Nothing) As String
        Dim strCoShortName As String = ""
        Dim drComp As MySqlDataReader = Nothing
        ' The result is "" when no row matches, the value is null, or an error occurs.
        Dim strQuery As String = "SELECT CoShtName FROM companymaster WHERE TrnasID=" & CompanyId & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlcomm As New MySqlCommand(strQuery, mysqlConn)
                    drComp = mysqlcomm.ExecuteReader
                    If drComp.HasRows Then
                        While drComp.Read
                            If Not drComp.IsDBNull(0) Then
                                strCoShortName = drComp.GetString("CoShtName")
                            End If
                        End While
                    End If
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using mysqlcomm As New MySqlCommand(strQuery, newConn)
                        drComp = mysqlcomm.ExecuteReader
                        If drComp.HasRows Then
                            While drComp.Read
                                If Not drComp.IsDBNull(0) Then
                                    strCoShortName = drComp.GetString("CoShtName")
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyShortName")
        Finally
            If Not IsNothing(drComp) Then
                drComp.Close()
            End If
        End Try
        Return strCoShortName
    End Function

    ''' <summary>
    ''' The overload that takes a code returns the matching StName, or "" when none is found; it
    ''' differs from the name lookup by its parameter type only.
    ''' </summary>
    Public Function GetStateInfo(ByVal StateCode As Integer) As String
        Dim strStName As String = ""
        Dim drState As MySqlDataReader = Nothing
        Dim strQuery As String = "SELECT StName FROM statemaster WHERE StCode=" & StateCode & ";"
        Try
            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlcomm As New MySqlCommand(strQuery, mysqlconn)
                    drState = mysqlcomm.ExecuteReader
                    If drState.HasRows Then
                        While drState.Read
                            If Not drState.IsDBNull(0) Then
                                strStName = drState.GetString("StName")
                            End If
                        End While
                    End If
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetStateInfo")
        Finally
            If Not IsNothing(drState) Then
                drState.Close()
            End If
        End Try
        Return strStName
    End Function

    ''' <summary>
    ''' Returns TrnasID and StName pairs sorted by name, drawn from the connection's current
    ''' database or from the connection string's default database.
    ''' </summary>
    Public Function GetStateMaster(Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsState As New DataSet
        Dim strQuery As String = "SELECT TrnasID,StName FROM statemaster ORDER BY StName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlDa As New MySqlDataAdapter(strQuery, mysqlConn)
                    mysqlDa.Fill(dsState)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using mysqlDa As New MySqlDataAdapter(strQuery, newConn)
                        mysqlDa.Fill(dsState)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetStateMaster")
        Finally

        End Try
        Return dsState
    End Function

    ''' <summary>
    ''' Runs Query exactly as given and fills the DataSet. A batch returning several result sets
    ''' yields several tables (Table, Table1 and so on).
    ''' </summary>
    Public Function ExecuteQuery(ByVal Query As String, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dtReader As New DataSet
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlCmd As New MySqlDataAdapter(Query, mysqlConn)
                    mysqlCmd.Fill(dtReader)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using mysqlCmd As New MySqlDataAdapter(Query, newConn)
                        mysqlCmd.Fill(dtReader)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' On failure the tables filled before the error, if any, are still returned.
            Exceptions(ex.Message, "ExecuteQuery : Construction 1")
        Finally
        End Try
        Return dtReader
    End Function

    ''' <summary>
    ''' This overload is chosen by its Boolean parameter, whose value is never read. It returns True
    ''' only when ExecuteNonQuery completes without throwing.
    ''' </summary>
    Public Function ExecuteQuery(ByVal Query As String,
                                 ByVal DeleteORUpdate As Boolean,
                                 Optional ByVal mysqlconn As MySqlConnection = Nothing) As Boolean
        Dim ActionOk As Boolean = False
        If mysqlconn Is Nothing Then
            Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                ' Open sits outside the Try, so a failure to connect reaches the caller instead of
                ' Exceptions.
                newConn.Open()
                Try
                    Using mycomm As New MySqlCommand(Query, newConn)
                        ' The command gets as many seconds as the connection timeout; for example,
                        ' a 15-second connection timeout gives the statement 15 seconds.
                        mycomm.CommandTimeout = newConn.ConnectionTimeout
                        mycomm.ExecuteNonQuery()
                    End Using
                    ActionOk = True
                Catch ex As Exception
                    Exceptions(ex.Message, "ExecuteQuery : [New connection] Construction 2")
                Finally
                End Try
            End Using
        Else
            Try
                Using mycomm As New MySqlCommand(Query, mysqlconn)
                    mycomm.CommandTimeout = mysqlconn.ConnectionTimeout
                    mycomm.ExecuteNonQuery()
                End Using
                ActionOk = True
            Catch ex As Exception
                ' With a caller's connection, the failing query text is added to the message on a
                ' new line.
                Exceptions(ex.Message & vbCrLf & Query, "ExecuteQuery : Construction 2")
            Finally

            End Try
        End If
        Return ActionOk
    End Function

    ''' <summary>
    ''' Deletes the rows tagged with DriveSerial from three reservation tables through one shared
    ''' connection.
    ''' </summary>
    Public Sub ReleaseServices(ByVal DriveSerial As String)
        Try
            ' Rows are released only when the configured database name starts with "garretra", in any
            ' case. For example "GARRETRA2023" passes and "defaultsas" does not. A missing "database"
            ' key throws and goes to the Catch.
            If Mid(dbConnBuildr("database").ToString, 1, 8).ToUpper() = "garretra".ToUpper() Then
                Using mysqlConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn.Open()
                    ' Nothing becomes "", and EscapeString escapes quotes so that the value stays
                    ' inside the quoted literal.
                    Dim strSerial As String = MySqlHelper.EscapeString(If(DriveSerial, ""))
                    ' Each delete is a separate statement with no transaction; a failed one is
                    ' reported by ExecuteQuery and the next still runs.
                    ExecuteQuery("DELETE FROM getvourcherno WHERE drvSerial='" & strSerial & "';", True, mysqlConn)
                    ExecuteQuery("DELETE FROM billreservation WHERE drvSerial='" & strSerial & "';", True, mysqlConn)
                    ExecuteQuery("DELETE FROM reservevh_agency WHERE drvserial='" & strSerial & "';", True, mysqlConn)
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ReleaseServices")
        Finally

        End Try
    End Sub

#Region "Menu Master"
    ''' <summary>
    ''' Get menu items
    ''' </summary>
    ''' <param name="pEnumMenuFor">MenuForEnum</param>
    ''' <param name="mysqlConn">MySqlConnection</param>
    ''' <returns>DataSet</returns>
    Public Function GetMenuMaster(ByVal pEnumMenuFor As MenuForEnum,
                                  Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        ' Only Transactions and Inventories set a query; any other value leaves the text empty, so
        ' Fill throws and an empty DataSet is returned.
        Dim dsMenuMaster As New DataSet
        Dim strSuery As String = ""
        Select Case pEnumMenuFor
            Case MenuForEnum.Transactions
                ' The LEFT JOINs keep menu rows that have no account or template, and IFNULL puts
                ' a single space in AcName or PadName for them. Rows come in TrnasID order.
                strSuery = "SELECT menumaster.*,IFNULL(accountmaster.AcName,SPACE(1)) AS " & _
                           "AcName,IFNULL(inputdesign_master.PadName,SPACE(1)) AS PadName FROM menumaster LEFT JOIN accountmaster ON (menumaster.AcTrnasID = " &
                           "accountmaster.TrnasID) LEFT JOIN inputdesign_master ON (menumaster.TemplateID = inputdesign_master.TrnasID) WHERE " & _
                           "(menumaster.menu_for = 'T') ORDER BY menumaster.TrnasID;"
            Case MenuForEnum.Inventories
                strSuery = "SELECT menumaster.*,IFNULL(accountmaster.AcName,SPACE(1)) AS " & _
                            "AcName,IFNULL(inputdesign_master.PadName,SPACE(1)) AS PadName FROM menumaster LEFT JOIN accountmaster ON (menumaster.AcTrnasID = " &
                            "accountmaster.TrnasID) LEFT JOIN inputdesign_master ON (menumaster.TemplateID = inputdesign_master.TrnasID) WHERE " &
                            "(menumaster.menu_for = 'I') ORDER BY menumaster.TrnasID;"
        End Select
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlcomm As New MySqlDataAdapter(strSuery, mysqlConn)
                    mysqlcomm.Fill(dsMenuMaster)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using mysqlcomm As New MySqlDataAdapter(strSuery, newConn)
                        mysqlcomm.Fill(dsMenuMaster)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetMenuMaster : Construction 1")
        Finally

        End Try
        Return dsMenuMaster
    End Function

    ''' <summary>
    ''' Get menumaster items by passing headvalue and company id
    ''' </summary>
    ''' <param name="HeadValue">Ex. Trading(100 Series ...) or Bank Deposit(200) or Trading Expenses(400)</param>
    ''' <param name="CompanyID">Holding Company Id</param>
    ''' <param name="enumMenuFor">Menu for inventory or transactions</param>
    ''' <returns></returns>
    Public Function GetMenuMaster(ByVal HeadValue As Integer, ByVal CompanyID As Integer,
                                  ByVal enumMenuFor As MenuForEnum,
                                  Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        ' Filters by company, by menu kind and by a MenuType range derived from HeadValue, sorted
        ' by MenuDesc.
        Dim dsMenuMaster As New DataSet
        Dim strMenuFor As String
        Dim strMenutype As String = ""

        Select Case enumMenuFor
            Case MenuForEnum.Inventories
                strMenuFor = "I"
                ' Inventory ranges get one more digit: HeadValue 2 gives MenuType BETWEEN 2000 AND
                ' 2099, while the Transactions branch gives 200 AND 299.
                strMenutype = HeadValue.ToString & "000 AND " & HeadValue.ToString & "099"
            Case MenuForEnum.Transactions
                strMenuFor = "T"
                strMenutype = HeadValue.ToString & "00 AND " & HeadValue.ToString & "99"
            Case Else
                strMenuFor = ""
                ' For any other enum value, menu_for must equal '' and MenuType must be 0.
                strMenutype = "0 AND 0"
        End Select

        ' CompanyID and the range are numbers and the letter is fixed, so all three are
        ' concatenated into the text.
        Dim strQuery As String = "SELECT * FROM menumaster WHERE CompanyID=" & CompanyID & " AND menu_for='" & strMenuFor & "' AND " & "MenuType BETWEEN " & strMenutype & " ORDER BY MenuDesc;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlcomm As New MySqlDataAdapter(strQuery, mysqlConn)
                    mysqlcomm.Fill(dsMenuMaster)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using mysqlcomm As New MySqlDataAdapter(strQuery, newConn)
                        mysqlcomm.Fill(dsMenuMaster)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetMenuMaster : Construction 2")
        Finally
        End Try
        Return dsMenuMaster
    End Function

    ''' <summary>
    ''' Get menu items if clicked 200 series
    ''' </summary>
    ''' <returns>Dataset</returns>
    Public Function GetMenuChildItems(ByVal ParantMenu As String, ByVal enumMenuFor As MenuForEnum,
                                      Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        ' Returns the menu rows whose ParantMenu matches, limited to the chosen menu kind and
        ' sorted by MenuType, then MenuDesc.
        Dim dsMenuMaster As New DataSet
        Dim strMenuFor As String

        Select Case enumMenuFor
            Case MenuForEnum.Inventories
                strMenuFor = "I"
            Case MenuForEnum.Transactions
                strMenuFor = "T"
            Case Else
                strMenuFor = ""
        End Select

        ' ParantMenu is bound as a parameter, while the menu_for letter comes from the Select Case
        ' above.
        Dim strQuery As String = "SELECT * FROM menumaster WHERE ParantMenu=@ParantMenu AND menu_for='" & strMenuFor & "' ORDER BY MenuType,MenuDesc;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlcomm As New MySqlDataAdapter(strQuery, mysqlConn)
                    ' The parameter is added to SelectCommand before Fill, because Fill runs that
                    ' command.
                    mysqlcomm.SelectCommand.Parameters.AddWithValue("@ParantMenu", ParantMenu)
                    mysqlcomm.Fill(dsMenuMaster)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using mysqlcomm As New MySqlDataAdapter(strQuery, newConn)
                        mysqlcomm.SelectCommand.Parameters.AddWithValue("@ParantMenu", ParantMenu)
                        mysqlcomm.Fill(dsMenuMaster)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetMenuChildItems")
        Finally

        End Try
        Return dsMenuMaster
    End Function
#End Region

End Class
