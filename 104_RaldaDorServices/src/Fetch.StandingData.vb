' Reads lookup and listing data for a MySQL-backed billing and accounts program: transporter and
' haste IDs, account group IDs, party and bank account lists, cheque book ranges and next cheque
' numbers, full bill details and an account's GST TIN. Most methods share one shape: build a SQL
' string, then run it either on the caller's MySqlConnection, which must already be open and is
' left open, or on a local connection built from dbConnBuildr.ConnectionString and disposed before
' returning. Scalar lookups walk a MySqlDataReader and keep the value from the last row read,
' while list lookups fill a new DataSet through a MySqlDataAdapter. A failure is handed to
' Exceptions along with the method name, and the function still returns its starting value (0, an
' empty string or an empty DataSet), so such a result can mean either no match or a caught error.
Imports MySql.Data.MySqlClient
Imports RaldaDor.ConnectSQL
Imports RaldaDor.Messaging
Imports RaldaDor.SQLBuilder

Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region " Standing Data Fetching "
    'Tag : Fetching (Getting Datase) - MenuID (106)
    Function GetTransporterID(ByVal TransporterName As String, Optional ByVal mysqlConn As MySqlConnection = Nothing) As Integer
        ' Looks up a transporter's TrnasID by exact name in transportermaster. It returns 0 when
        ' no row matches, when the column is NULL, or when the query fails. If several rows share
        ' the name, the loop keeps the ID of the last row read.
        Dim _TrnasID As Integer = 0
        Dim _MyReader As MySqlDataReader = Nothing
        ' The name is bound as a parameter rather than concatenated, so quotes or other SQL
        ' characters in a transporter name need no escaping.
        Dim _sqlString As String = "SELECT TrnasID FROM transportermaster WHERE TrnsName=@TrnsName;"

        Try
            ' A supplied connection must already be open, since ExecuteReader does not open it.
            ' Only the command is disposed here, so the caller's connection stays open for its
            ' next use.
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, mysqlConn)
                    ' A Nothing name is sent as an empty string, so it matches only rows whose
                    ' TrnsName is empty.
                    mysqlComm.Parameters.AddWithValue("@TrnsName", If(TransporterName, ""))
                    _MyReader = mysqlComm.ExecuteReader

                    If _MyReader.HasRows Then
                        While (_MyReader.Read)
                            ' The value is read as a String and then converted back into the
                            ' Integer result by Visual Basic's implicit conversion. A conversion
                            ' error lands in the Catch and leaves the last assigned value in
                            ' place.
                            If Not _MyReader.IsDBNull(0) Then
                                'if data is not null for the first columns
                                _TrnasID = CType(_MyReader.Item("TrnasID"), String)
                            End If
                        End While
                    End If
                End Using
            Else
                ' Without a caller connection, a private one is opened from the shared connection
                ' builder. It is disposed at End Using, which closes it even when the query
                ' throws.
                Using mysqlConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, mysqlConn2)
                        mysqlComm.Parameters.AddWithValue("@TrnsName", If(TransporterName, ""))
                        _MyReader = mysqlComm.ExecuteReader

                        If _MyReader.HasRows Then
                            While (_MyReader.Read)
                                If Not _MyReader.IsDBNull(0) Then
                                    'if data is not null for the first columns
                                    _TrnasID = CType(_MyReader.Item("TrnasID"), String)
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Errors are reported by message and method name through Exceptions. The function then
            ' falls through to return _TrnasID, which is still 0 unless a row had already been
            ' read.
            Exceptions(ex.Message, "GetTransporterID")
        Finally
            ' The reader is not covered by either Using block, so it is closed here. This matters
            ' on a caller-supplied connection, which the MySQL connector lets carry only one open
            ' reader at a time.
            If Not IsNothing(_MyReader) Then _MyReader.Close()
        End Try

        Return _TrnasID
    End Function

    ''' <summary>
    ''' Returns every haste row with TrnasID and HasteDesc renamed to TrTransID and HasteName. Those
    ''' aliases are the column names consumers see in the DataSet's single table, which the adapter
    ''' names Table by default.
    ''' </summary>
    Function GetHastes(Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim _ds As DataSet = New DataSet

        Dim _sqlString As String = "SELECT TrnasID AS TrTransID, HasteDesc as HasteName FROM hastemaster;"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn)
                    ' Fill leaves an already open connection open, so the caller's connection is
                    ' still usable afterwards.
                    mysqlAdptr.Fill(_ds)
                End Using
            Else
                Using mysqlConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn2)
                        mysqlAdptr.Fill(_ds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' On failure the returned object is still a DataSet, never Nothing, though it may hold
            ' no tables.
            Exceptions(ex.Message, "GetHastes")
        Finally
        End Try

        Return _ds
    End Function
    ''' <summary>
    ''' Same pattern as GetTransporterID, but it matches HasteDesc in hastemaster. It returns the
    ''' haste's TrnasID, or 0 for no match, a NULL column or an error; with duplicate descriptions
    ''' the last row read wins.
    ''' </summary>
    Function GetHasteID(ByVal HasteName As String, Optional ByVal mysqlConn As MySqlConnection = Nothing) As Integer
        Dim _TrnasID As Integer = 0
        Dim _MyReader As MySqlDataReader = Nothing
        Dim _sqlString As String = "SELECT TrnasID FROM hastemaster WHERE HasteDesc=@HasteDesc;"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, mysqlConn)
                    ' A Nothing description is sent as an empty string rather than as a NULL
                    ' parameter.
                    mysqlComm.Parameters.AddWithValue("@HasteDesc", If(HasteName, ""))
                    _MyReader = mysqlComm.ExecuteReader

                    If _MyReader.HasRows Then
                        While (_MyReader.Read)
                            If Not _MyReader.IsDBNull(0) Then
                                'if data is not null for the first columns
                                _TrnasID = CType(_MyReader.Item("TrnasID"), String)
                            End If
                        End While
                    End If
                End Using
            Else
                Using mysqlConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, mysqlConn2)
                        mysqlComm.Parameters.AddWithValue("@HasteDesc", If(HasteName, ""))
                        _MyReader = mysqlComm.ExecuteReader

                        If _MyReader.HasRows Then
                            While (_MyReader.Read)
                                If Not _MyReader.IsDBNull(0) Then
                                    'if data is not null for the first columns
                                    _TrnasID = CType(_MyReader.Item("TrnasID"), String)
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetHasteID")
        Finally
            If Not IsNothing(_MyReader) Then _MyReader.Close()
        End Try

        Return _TrnasID
    End Function
    ''' <summary>
    ''' Returns accountmaster.AcTypeGrpID for one account, or 0 for an unknown ID, a NULL column or
    ''' a failed query.
    ''' </summary>
    Function GetAccountTypeGroupID(ByVal mAccountID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As Integer
        Dim _AcTypeGrpID As Integer = 0
        Dim _MyReader_GetAcTypeGrpID As MySqlDataReader = Nothing

        ' Because mAccountID is an Integer, the SQL text always holds a plain number; for example,
        ' ID 42 gives "...WHERE TrnasID=42;".
        Dim _sqlString As String = "SELECT AcTypeGrpID FROM accountmaster WHERE TrnasID=" & mAccountID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, mysqlConn)
                    _MyReader_GetAcTypeGrpID = mysqlComm.ExecuteReader

                    If _MyReader_GetAcTypeGrpID.HasRows Then
                        While (_MyReader_GetAcTypeGrpID.Read)
                            ' Unlike the name lookups above, this column is converted straight to
                            ' Integer, with no detour through String.
                            If Not _MyReader_GetAcTypeGrpID.IsDBNull(0) Then
                                'if data is not null for the first columns
                                _AcTypeGrpID = CType(_MyReader_GetAcTypeGrpID.Item("AcTypeGrpID"), Integer)
                            End If
                        End While

                    End If
                End Using
            Else
                ' In the local path the connection is opened, used and disposed inside this call,
                ' so nothing stays open after the function returns.
                Using dbConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, dbConn2)
                        _MyReader_GetAcTypeGrpID = mysqlComm.ExecuteReader

                        If _MyReader_GetAcTypeGrpID.HasRows Then
                            While (_MyReader_GetAcTypeGrpID.Read)
                                If Not _MyReader_GetAcTypeGrpID.IsDBNull(0) Then
                                    'if data is not null for the first columns
                                    _AcTypeGrpID = CType(_MyReader_GetAcTypeGrpID.Item("AcTypeGrpID"), Integer)
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountTypeGroupID")
        Finally
            If Not IsNothing(_MyReader_GetAcTypeGrpID) Then _MyReader_GetAcTypeGrpID.Close()
        End Try

        Return _AcTypeGrpID
    End Function
    ''' <summary>
    ''' Twin of GetAccountTypeGroupID that reads AcGrpID from the same accountmaster row. The two
    ''' functions are independent, and each runs its own query.
    ''' </summary>
    Function GetAccountPartyGroupID(ByVal mAccountID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As Integer
        Dim _AcPrtyGrpID As Integer = 0
        Dim _MyReader_GetAcPrtyGrpID As MySqlDataReader = Nothing

        Dim _sqlString As String = "SELECT AcGrpID FROM accountmaster WHERE TrnasID=" & mAccountID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, mysqlConn)
                    _MyReader_GetAcPrtyGrpID = mysqlComm.ExecuteReader

                    If _MyReader_GetAcPrtyGrpID.HasRows Then
                        While (_MyReader_GetAcPrtyGrpID.Read)
                            If Not _MyReader_GetAcPrtyGrpID.IsDBNull(0) Then
                                'if data is not null for the first columns
                                _AcPrtyGrpID = CType(_MyReader_GetAcPrtyGrpID.Item("AcGrpID"), Integer)
                            End If
                        End While
                    End If
                End Using
            Else
                Using dbConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, dbConn2)
                        _MyReader_GetAcPrtyGrpID = mysqlComm.ExecuteReader

                        If _MyReader_GetAcPrtyGrpID.HasRows Then
                            While (_MyReader_GetAcPrtyGrpID.Read)
                                If Not _MyReader_GetAcPrtyGrpID.IsDBNull(0) Then
                                    'if data is not null for the first columns
                                    _AcPrtyGrpID = CType(_MyReader_GetAcPrtyGrpID.Item("AcGrpID"), Integer)
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountPartyGroupID")
        Finally
            ' Closing the reader frees a caller-supplied connection for its next command.
            If Not IsNothing(_MyReader_GetAcPrtyGrpID) Then _MyReader_GetAcPrtyGrpID.Close()
        End Try

        Return _AcPrtyGrpID
    End Function
    ''' <summary>
    ''' Lists accountmaster rows as ID, name, AcGrpID and a one-line address. The query has no WHERE
    ''' clause, so every account is returned whatever argument is passed.
    ''' </summary>
    Function GetPartyAccountGroups(ByVal CompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim _ds As DataSet = New DataSet

        ' MySQL's CONCAT returns NULL when any piece is NULL. So an account with no matching city
        ' or state row (these are left joins), or with any NULL address field, gets a NULL
        ' Address. Under ORDER BY Address DESC, MySQL places those NULL rows last.
        Dim _sqlString As String = "SELECT accountmaster.TrnasID AS MainAcTransID," _
                        & "accountmaster.AcName AS MainAcName," _
                        & "accountmaster.AcGrpID AS MinAcGup," _
                        & "CONCAT(accountmaster.AcFlatNo, ' ', accountmaster.AcStreetRd, ' ', accountmaster.AcOthers, ' ', citymaster.CityName, ' ', statemaster.StName, ' ', accountmaster.AcPIN) AS Address " _
                        & "FROM accountmaster " _
                        & "LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) " _
                        & "LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID) " _
                        & "ORDER BY Address DESC;"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn)
                    mysqlAdptr.Fill(_ds)
                End Using
            Else
                Using mysqlConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn2)
                        mysqlAdptr.Fill(_ds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetPartyAccountGroups")
        Finally
        End Try

        Return _ds
    End Function
    ''' <summary>
    ''' Lists accounts whose AC_TR_TYPE is BANK, as ID and BankName sorted by name. LIKE without
    ''' wildcards matches only the whole value BANK, with letter case handled by the column's
    ''' collation.
    ''' </summary>
    Function GetAllBanks(ByVal CompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim _ds As DataSet = New DataSet

        Dim _sqlString As String = "SELECT accountmaster.TrnasID as ID," _
                            & "accountmaster.AcName as BankName " _
                            & "FROM accountmaster " _
                            & "WHERE accountmaster.AC_TR_TYPE LIKE 'BANK' " _
                            & "ORDER BY accountmaster.AcName;"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn)
                    mysqlAdptr.Fill(_ds)
                End Using
            Else
                Using mysqlConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn2)
                        mysqlAdptr.Fill(_ds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAllBanks")
        Finally
        End Try

        Return _ds
    End Function
    ''' <summary>
    ''' Returns the cheque book rows for one bank account within one company: the serial range from
    ''' Chq_Serial_Starts to Chq_Serial_Ends plus Current_Chq_No. TransID is compared against
    ''' BankAcID.
    ''' </summary>
    Function GetChequeDetails(ByVal TransID As Integer, ByVal CompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim _ds As DataSet = New DataSet

        ' Both IDs are Integers concatenated into the SQL, for example "BankAcID = 7 AND CompanyID
        ' = 1". When no cheque book is registered, the DataSet holds an empty table.
        Dim _sqlString As String = "SELECT `chequemaster`.TrnasID," _
                                & "`chequemaster`.BankAcID," _
                                & "`chequemaster`.AccountNo, " _
                                & "`chequemaster`.Chq_Serial_Starts," _
                                & "`chequemaster`.Chq_Serial_Ends," _
                                & "`chequemaster`.Current_Chq_No," _
                                & "`chequemaster`.CompanyID " _
                                & "FROM `chequemaster` " _
                                & "WHERE `chequemaster`.BankAcID = " & TransID & " AND `chequemaster`.CompanyID = " & CompanyID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn)
                    mysqlAdptr.Fill(_ds)
                End Using
            Else
                Using mysqlConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn2)
                        mysqlAdptr.Fill(_ds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The "Construction 1" and "Construction 2" suffixes tell the two GetChequeDetails
            ' overloads apart in error reports.
            Exceptions(ex.Message, "GetChequeDetails : Construction 1")
        Finally
        End Try

        Return _ds
    End Function
    ''' <summary>
    ''' This overload returns every chequemaster column for all bank accounts of one company.
    ''' </summary>
    Function GetChequeDetails(ByVal CompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim _ds As DataSet = New DataSet

        Dim _sqlString As String = "SELECT * FROM chequemaster WHERE CompanyID = " & CompanyID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn)
                    mysqlAdptr.Fill(_ds)
                End Using
            Else
                ' There is no Open call here. MySqlDataAdapter.Fill opens a closed connection
                ' itself and closes it again when done, so this branch runs on a connection the
                ' adapter manages.
                Using mysqlConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    'or draw local connection to perform the task
                    Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn2)
                        mysqlAdptr.Fill(_ds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetChequeDetails : Construction 2")
        Finally
        End Try

        Return _ds
    End Function
    ''' <summary>
    ''' Proposes the next cheque number for a bank account: one more than the highest BillOrCheqNo
    ''' on recdtrn_trans lines whose slip belongs to that account and company, with TypeID -1 and
    ''' mnuType from 300 to 399. For example, a highest stored number of 1045 gives "1046".
    ''' </summary>
    Function GetChequeNumber(ByVal BankAccID As Integer, ByVal CompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As String
        Dim _MaxCheqNo As String = ""
        Dim _MyReader As MySqlDataReader = Nothing

        ' MAX over no matching rows is NULL, and NULL + 1 stays NULL. The aggregate still returns
        ' one row, but IsDBNull is true, so the function returns an empty string.
        Dim _sqlString As String = "SELECT MAX(recdtrn_trans.BillOrCheqNo) + 1 AS CheqMax " _
                        & "FROM recdtrn " _
                        & "INNER JOIN recdtrn_trans ON (recdtrn.TrnasID = recdtrn_trans.SlipID) " _
                        & "WHERE recdtrn.mnuAcTransID =" & BankAccID & " AND recdtrn.CompanyID = " & CompanyID & " AND TypeID=-1 AND recdtrn.mnuType BETWEEN 300 AND 399;"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, mysqlConn)
                    _MyReader = mysqlComm.ExecuteReader

                    If _MyReader.HasRows Then
                        While (_MyReader.Read)
                            If Not _MyReader.IsDBNull(0) Then
                                'if data is not null for the first columns
                                _MaxCheqNo = CType(_MyReader.Item("CheqMax"), String)
                            End If
                        End While
                    End If
                End Using
            Else
                ' Same local-connection fallback as the other scalar lookups; the connection is
                ' disposed before the reader is closed in Finally.
                Using dbConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, dbConn2)
                        _MyReader = mysqlComm.ExecuteReader

                        If _MyReader.HasRows Then
                            While (_MyReader.Read)
                                If Not _MyReader.IsDBNull(0) Then
                                    'if data is not null for the first columns
                                    _MaxCheqNo = CType(_MyReader.Item("CheqMax"), String)
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetChequeNumber")
        Finally
            If Not IsNothing(_MyReader) Then _MyReader.Close()
        End Try

        ' Callers get "" both for a bank with no qualifying cheque lines and for a failed query,
        ' so a numeric use must parse the result and handle the empty case.
        Return _MaxCheqNo
    End Function
    ''' <summary>
    ''' Checks a cheque number against the bank's cheque book. An empty TransChque asks for the
    ''' book's first serial, returned as text. A non-empty one is compared with the book's last
    ''' serial: it is returned unchanged if within range, otherwise "-1" with a warning box.
    ''' TransChque must not be Nothing, because its Length is read before the Try.
    ''' </summary>
    Private Function ValidateCheque(ByVal AccountID As Integer, ByVal CompanyID As Integer, ByVal TransChque As String, Optional ByVal mysqlConn As MySqlConnection = Nothing) As String
        Dim _CurrentCheque As String = ""
        Dim _ChequeNo As Integer = 0

        Dim _MyReader As MySqlDataReader = Nothing

        Dim _sqlString As String = ""
        ' The branch picks which single column to read. Both are read below by index 0 into
        ' _ChequeNo, so the column name plays no part after this point.
        If TransChque.Length = 0 Then
            _sqlString = "SELECT Chq_Serial_Starts FROM chequemaster WHERE BankAcID=" & AccountID & " AND CompanyID=" & CompanyID & ";"
        Else
            _sqlString = "SELECT Chq_Serial_Ends FROM chequemaster WHERE BankAcID=" & AccountID & " AND CompanyID=" & CompanyID & ";"
        End If

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, mysqlConn)
                    _MyReader = mysqlComm.ExecuteReader

                    If _MyReader.HasRows Then
                        While (_MyReader.Read)
                            If Not _MyReader.IsDBNull(0) Then
                                'if data is not null for the first columns
                                _ChequeNo = CType(_MyReader.Item(0), Integer)
                            End If
                        End While
                    End If
                End Using
            Else
                Using dbConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    dbConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlComm As MySqlCommand = New MySqlCommand(_sqlString, dbConn2)
                        _MyReader = mysqlComm.ExecuteReader

                        If _MyReader.HasRows Then
                            While (_MyReader.Read)
                                If Not _MyReader.IsDBNull(0) Then
                                    'if data is not null for the first columns
                                    _ChequeNo = CType(_MyReader.Item(0), Integer)
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Marks the read as failed, so the non-empty branch below shows an error message
            ' instead of comparing against 0.
            _CurrentCheque = "-1"
            Exceptions(ex.Message, "ValidateCheque")
        Finally
            If Not IsNothing(_MyReader) Then _MyReader.Close()
        End Try

        ' With an empty TransChque the result is always _ChequeNo as text. A missing cheque book
        ' and a failed read both come back as "0", and the "-1" set in Catch is overwritten.
        If TransChque.Length = 0 Then
            _CurrentCheque = _ChequeNo.ToString
        Else
            If _CurrentCheque = "-1" Then
                MessageBox.Show("There is an error reading Cheque Transaction.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ' Worked example: with Chq_Serial_Ends 500, TransChque "501" gives 500 < 501, so
                ' the result is "-1" with a warning, while "480" passes and is returned. Only the
                ' upper bound is compared, and with no cheque book row _ChequeNo stays 0, so any
                ' positive number fails. Int32.Parse runs outside the Try, so a non-numeric
                ' TransChque throws to the caller.
                If _ChequeNo < Int32.Parse(TransChque) Then
                    _CurrentCheque = "-1"
                    MessageBox.Show("Current Cheque Number [" & TransChque & "] is beyond your Cheque Leafs." & vbCrLf & "Update your Cheque Master of this Bank.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    _CurrentCheque = TransChque
                End If
            End If
        End If

        ' Possible results are the book's first serial as text, the caller's number echoed back,
        ' or "-1" (the last only for a non-empty TransChque, after a failed read or an
        ' out-of-range number).
        Return _CurrentCheque
    End Function

    ''' <summary>
    ''' Returns one bill as one row per btrans line, each row repeating the bill header, broker,
    ''' transporter, haste, party and company columns. The bill is chosen by VoucherNo, company and
    ''' MenuType together.
    ''' </summary>
    Function GetBill(ByVal VoucherNo As Integer, ByVal CompanyID As Integer, ByVal MenuType As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim _ds As DataSet = New DataSet

        ' billmaster is the left side of every join. A bill with no btrans lines still returns one
        ' row with NULL line columns, and a missing broker, transporter, haste, party or company
        ' leaves only those columns NULL. accountmaster is joined twice: unaliased for Broker via
        ' BrokerCode, and as MainAccount for Party via AcTrnasID. Signature and CompanyName are
        ' NULL when their joined row is absent, because CONCAT with NULL gives NULL.
        Dim _sqlString As String = "SELECT " _
            & "btrans.SrNo," _
            & "btrans.SaNo," _
            & "btrans.Godown," _
            & "btrans.Kind," _
            & "btrans.SBNo," _
            & "btrans.Dcd," _
            & "btrans.Ccd," _
            & "btrans.Qgr," _
            & "btrans.Qcd," _
            & "btrans.Pdt," _
            & "btrans.Per," _
            & "btrans.Desc1," _
            & "btrans.Desc2," _
            & "btrans.Desg," _
            & "btrans.Suit, " _
            & "btrans.Pcs," _
            & "btrans.Qty," _
            & "btrans.CQty," _
            & "btrans.PPcs," _
            & "btrans.PQty," _
            & "btrans.CPcs," _
            & "btrans.SPcs," _
            & "btrans.SQty," _
            & "btrans.Cut," _
            & "btrans.Rate," _
            & "btrans.VATAmt," _
            & "btrans.Amount," _
            & "btrans.Remark," _
            & "btrans.VATPercentage, " _
            & "btrans.RateIncVat," _
            & "billmaster.VoucherNo," _
            & "billmaster.Bill," _
            & "billmaster.Challn," _
            & "billmaster.BillDate," _
            & "accountmaster.AcName AS Broker," _
            & "transportermaster.TrnsName AS Transporter," _
            & "hastemaster.HasteDesc AS Haste, " _
            & "billmaster.LRNumber," _
            & "billmaster.LRDate," _
            & "billmaster.CaseNo," _
            & "billmaster.NoOfCases," _
            & "billmaster.Weight," _
            & "billmaster.Freight," _
            & "billmaster.Dhara," _
            & "billmaster.PayDays," _
            & "billmaster.Remarks," _
            & "billmaster.NetAmount, " _
            & "billmaster.ActualNetAmount," _
            & "MainAccount.AcName AS Party," _
            & "`comapnytypemaster`.CoTypeName," _
            & "CONCAT(`comapnytypemaster`.TypeDescptn,'/Auth.Sign.') as Signature," _
            & "CONCAT('For ',`companymaster`.CoName) as CompanyName " _
            & "FROM billmaster " _
            & "LEFT OUTER JOIN btrans ON (billmaster.TrnasID = btrans.BillTransID) " _
            & "LEFT OUTER JOIN accountmaster ON (billmaster.BrokerCode = accountmaster.TrnasID) " _
            & "LEFT OUTER JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " _
            & "LEFT OUTER JOIN hastemaster ON (billmaster.HasteCode = hastemaster.TrnasID) " _
            & "LEFT OUTER JOIN accountmaster MainAccount ON (billmaster.AcTrnasID = MainAccount.TrnasID) " _
            & "LEFT OUTER JOIN `companymaster` ON (billmaster.CoID = `companymaster`.TrnasID) " _
            & "LEFT OUTER JOIN `comapnytypemaster` ON (`companymaster`.CoType = `comapnytypemaster`.TrnasID) " _
            & "WHERE billmaster.VoucherNo =" & VoucherNo & " " _
            & "AND billmaster.CoID =" & CompanyID & " " _
            & "AND billmaster.MenuType =" & MenuType & " " _
            & "ORDER BY btrans.SrNo" _
            & ";"

        ' Rows come back ordered by btrans.SrNo, so line order follows serial numbers, and the
        ' header fields can be read from any row since they repeat on each.
        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn)
                    mysqlAdptr.Fill(_ds)
                End Using
            Else
                Using mysqlConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn2)
                        mysqlAdptr.Fill(_ds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBill")
        Finally
        End Try

        Return _ds
    End Function
    ''' <summary>
    ''' Returns every billmaster column for all bills of one company, across all menu types.
    ''' </summary>
    Function GetBillMaster(ByVal CompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim _ds As DataSet = New DataSet
        Dim _sqlString As String = "SELECT * from billmaster where CoID=" & CompanyID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn)
                    mysqlAdptr.Fill(_ds)
                End Using
            Else
                Using mysqlConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn2)
                        mysqlAdptr.Fill(_ds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillMaster : Construction 1")
        Finally
        End Try

        Return _ds
    End Function
    ''' <summary>
    ''' This overload narrows the same query to one MenuType. Its error label ends in "Construction
    ''' 2" to tell it apart from the overload above.
    ''' </summary>
    Function GetBillMaster(ByVal CompanyID As Integer, ByVal MenuType As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim _ds As DataSet = New DataSet
        Dim _sqlString As String = "SELECT * from billmaster where CoID=" & CompanyID & " AND MenuType=" & MenuType & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                'or draw local connection to perform the task
                Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn)
                    mysqlAdptr.Fill(_ds)
                End Using
            Else
                Using mysqlConn2 As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn2.Open()
                    'or draw local connection to perform the task
                    Using mysqlAdptr As MySqlDataAdapter = New MySqlDataAdapter(_sqlString, mysqlConn2)
                        mysqlAdptr.Fill(_ds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillMaster : Construction 2")
        Finally
        End Try

        Return _ds
    End Function

    ''' <summary>
    ''' Returns an account's AcGSTTIN: a single space when the column is NULL, or an empty string
    ''' when no account row matches or the query fails. It has no local-connection fallback, so
    ''' pCONN must be supplied and already open.
    ''' </summary>
    Function GetStateTIN(ByVal acid As Integer, ByVal pCONN As MySqlConnection) As String
        Dim strRet As String = ""
        Dim _sqlString As String = ""
        Dim _MyReader_GetStateTIN As MySqlDataReader = Nothing
        Try
            ' ifnull turns a NULL column into space(1), so GetString never meets a NULL, and a
            ' matched account always yields at least one character.
            _sqlString = "select ifnull(AcGSTTIN,space(1)) as STIN from accountmaster where TrnasID=" & acid.ToString & ";"
            Using _Mycomm_GetStateTIN As MySqlCommand = New MySqlCommand(_sqlString, pCONN)
                _MyReader_GetStateTIN = _Mycomm_GetStateTIN.ExecuteReader
                While (_MyReader_GetStateTIN.Read())
                    ' GetString reads the STIN alias by name. If several rows come back, the last
                    ' one read wins.
                    strRet = _MyReader_GetStateTIN.GetString("STIN")
                End While
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetStateTIN")
        Finally
            ' The reader is closed whether or not the query failed, so pCONN is free for the
            ' caller's next command.
            If Not IsNothing(_MyReader_GetStateTIN) Then _MyReader_GetStateTIN.Close()
        End Try

        Return strRet
    End Function

#End Region

End Class
