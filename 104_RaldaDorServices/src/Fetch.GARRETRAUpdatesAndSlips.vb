Imports GARRETRA.Core
Imports System.Data.Common
Imports RaldaDor.Utility
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validator.Interface
Imports MySql.Data.MySqlClient

Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "DB Variables and Methods"

#End Region


#Region "Update Values into GARRETRA TABLES"

    ''' Function Name	:	Update_Status_Into_GARRETRA
    ''' Arguments		:	GARRETRATransID
    '''					:	Status - Party status
    ''' Return Type 	:	Boolean - Updated or not
    '''	Purpose			:	Updates the party status of a GARRETRA transaction
    Public Function Update_Status_Into_GARRETRA(GARRETRATransID As Integer, Status As Boolean) As Boolean
        Dim retStatus As Boolean = False
        Try
            Using MysqlConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                MysqlConn.Open()
                Using MyCommand As New MySqlCommand("Update_Status_in_GARRETRA", MysqlConn)
                    MyCommand.CommandType = CommandType.StoredProcedure
                    ' With CommandType.StoredProcedure the parameter names are matched against
                    ' the procedure's own parameters, so each spelling here must stay
                    ' identical to the procedure's.
                    MyCommand.Parameters.AddWithValue("pTrnasID", GARRETRATransID)
                    ' The flag is sent as the text "1" or "0", not as a Boolean.
                    MyCommand.Parameters.AddWithValue("pPartyStatus", IIf(Status, "1", "0"))
                    MyCommand.ExecuteNonQuery()
                    ' True means only that the procedure ran without an exception. A call that
                    ' matches no row still returns True.
                    retStatus = True
                End Using
            End Using
        Catch ex As Exception
            ' The exception is reported and swallowed, and the caller sees only the False
            ' result.
            Exceptions(ex.Message, "Update_Status_Into_GARRETRA")
        Finally

        End Try
        Return retStatus
    End Function

    ''' Function Name	:	Update_Slips_Into_GARRETRA
    ''' Arguments		:	GARRETRATransID
    '''					:	SlipNo
    '''					:	Mysql connection used for database connectivity
    ''' Return Type 	:	Boolean - Updated or not
    '''	Purpose			:	Updates Slips with Slip No 
    Public Function Update_Slips_Into_GARRETRA(GARRETRATransID As Integer, SlipNo As String, mysqlconn As MySqlConnection) As Boolean
        Dim retStatus As Boolean = False
        Try
            ' The caller owns this connection. It must already be open and is not closed here.
            Using vCommand As New MySqlCommand("Update_Slips_in_GARRETRA", mysqlconn)
                vCommand.CommandType = CommandType.StoredProcedure
                vCommand.Parameters.AddWithValue("pTrnasID", GARRETRATransID)
                ' Mid is 1-based and sends only the first 15 characters, so the 17-character
                ' slip "ABCDEFGHIJKLMNOPQ" is stored as "ABCDEFGHIJKLMNO". Shorter text passes
                ' unchanged.
                vCommand.Parameters.AddWithValue("pSlips", Mid(SlipNo, 1, 15))
                vCommand.ExecuteNonQuery()
                retStatus = True
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "Update_Slips_Into_GARRETRA")
        Finally
        End Try
        Return retStatus
    End Function

    ''' Function Name	:	Update_ClearingDate_Into_GARRETRA
    ''' Arguments		:	GARRETRATransID
    '''					:	Clearing date
    '''					:	MysqlConn used for Database connectivity
    ''' Return Type 	:	Boolean - Updated or not
    '''	Purpose			:	Updates Clearing Date with GARRETRATransID 
    Public Function Update_ClearingDate_Into_GARRETRA(GARRETRATransID As Integer, ClearingDate As Date, mysqlconn As MySqlConnection) As Boolean
        Dim retStatus As Boolean = False
        Try
            Using vCommand As New MySqlCommand("Update_ClearingDate_in_GARRETRA", mysqlconn)
                vCommand.CommandType = CommandType.StoredProcedure
                vCommand.Parameters.AddWithValue("pTrnasID", GARRETRATransID)
                ' The custom format gives fixed yyyy-MM-dd text in any culture. Any time of
                ' day is dropped, so only the calendar day is stored.
                vCommand.Parameters.AddWithValue("pClearingDate", Format(ClearingDate, "yyyy-MM-dd"))
                vCommand.ExecuteNonQuery()
                retStatus = True
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "Update_ClearingDate_Into_GARRETRA")
        Finally
        End Try
        Return retStatus
    End Function

    ''' Function Name   :   UpdateSlipInBill
    ''' Arguments       :   GARRETRATransID
    '''					:	Bill No
    '''					:	CompanyID
    '''					:	SlipNumber
    '''					:	Tallied or not
    ''' Return Type 	:	Boolean
    '''	Purpose			:	Updates Slips with Bill No
    Public Function UpdateSlipInBill(mpBillTransID As Integer, mpBill As String, mpCompanyID As Integer, mpSlipNumber As String, mpTallied As Char) As Boolean
        Dim retStatus As Boolean = False
        Try
            ' This method opens its own connection, so the update is not part of any
            ' transaction held on a connection the caller has open.
            Using MysqlConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                MysqlConn.Open()
                Using MyCommand As New MySqlCommand("Update_Slips_In_Bills", MysqlConn)
                    MyCommand.CommandType = CommandType.StoredProcedure
                    MyCommand.Parameters.AddWithValue("pBillID", mpBillTransID)
                    MyCommand.Parameters.AddWithValue("pBill", mpBill)
                    MyCommand.Parameters.AddWithValue("pCompanyID", mpCompanyID)
                    MyCommand.Parameters.AddWithValue("pSlips", mpSlipNumber)
                    MyCommand.Parameters.AddWithValue("pTallied", mpTallied)
                    MyCommand.ExecuteNonQuery()
                    retStatus = True
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateSlipInBill")
        Finally

        End Try
        Return retStatus
    End Function

    ''' Function Name   :	UpdateSlipInBillAgency
    ''' Arguments       :	GARRETRATransID
    '''					:	Bill No
    '''					:	CompanyID
    '''					:	SlipNumber
    '''					:	Tallied or not
    ''' Return Type 	:	Boolean
    '''	Purpose			:	Updates Slips with Bill No for GARRETRA Agency
    Public Function UpdateSlipInBillAgency(mpBillTransID As Integer, mpBill As String, mpCompanyID As Integer, mpSlipNumber As String, mpTallied As Char) As Boolean
        Dim retStatus As Boolean = False
        Try
            Using MysqlConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                MysqlConn.Open()
                Using MyCommand As New MySqlCommand("Update_Slips_In_GARRETRA_Agency", MysqlConn)
                    MyCommand.CommandType = CommandType.StoredProcedure
                    MyCommand.Parameters.AddWithValue("pBillID", mpBillTransID)
                    MyCommand.Parameters.AddWithValue("pBill", mpBill)
                    MyCommand.Parameters.AddWithValue("pCompanyID", mpCompanyID)
                    MyCommand.Parameters.AddWithValue("pSlips", mpSlipNumber)
                    MyCommand.Parameters.AddWithValue("pTallied", mpTallied)
                    MyCommand.ExecuteNonQuery()
                    retStatus = True
                End Using
            End Using
        Catch ex As Exception
            ' Errors from this method are reported under the name UpdateSlipInBillGARRETRAAgency.
            Exceptions(ex.Message, "UpdateSlipInBillGARRETRAAgency")
        Finally
        End Try
        Return retStatus
    End Function

    ''' Function Name	:	SearchChequeNumber
    ''' Arguments		:	AccTransID - Account Number
    '''					:	chequeNum - Cheque Number
    '''					:	CompanyID -  Company ID
    '''					:	MysqlConn - MySqlConnection used for Database connectivity
    ''' Return Type 	:	String 
    '''	Purpose			:	Return Bill or cheque no
    Public Function SearchChequeNumber(AccTransID As Integer, ChequeNumber As String, CompanyID As Integer, SlipTransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As String
        ' The result is "SlipNo;MenuDesc" from the last row read, for example "R12;Receipt".
        ' Each row overwrites the one before. An empty string comes back when nothing matches,
        ' when SlipNo is NULL, or after a reported error.
        Dim retStr As String = ""
        Dim rd As MySqlDataReader = Nothing
        ' Only the cheque number is bound as a parameter; the three IDs are Integers and go
        ' into the SQL as digits. The test on recdtrn_trans.BillID keeps only slips that have
        ' a detail row with BillID -1 and this cheque number. The slip with SlipTransID is
        ' left out, so passing the current slip's ID keeps it from matching itself.
        Dim SqlStr As String = "SELECT recdtrn.SlipNo AS SlpNo, menumaster.MenuDesc as MenuDesc FROM recdtrn LEFT OUTER JOIN recdtrn_trans ON (recdtrn.TrnasID = recdtrn_trans.SlipID) INNER JOIN `menumaster` ON (recdtrn.mnuType = `menumaster`.MenuType) WHERE recdtrn.AcTransID = " & AccTransID & " AND recdtrn_trans.BillID = -1 AND recdtrn_trans.BillOrCheqNo = @ChequeNumber AND recdtrn.CompanyID =" & CompanyID & " AND recdtrn.TrnasID<>" & SlipTransID & ";"
        Try
            If IsNothing(mysqlConn) Then
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using MyCommand As New MySqlCommand(SqlStr, newConn)
                        MyCommand.Parameters.AddWithValue("@ChequeNumber", If(ChequeNumber, ""))
                        rd = MyCommand.ExecuteReader()
                        If (rd.HasRows) Then
                            While rd.Read()
                                If (Not rd.IsDBNull(0)) Then
                                    retStr = rd("SlpNo") & ";"
                                    retStr = retStr & rd("MenuDesc")
                                End If
                            End While
                        End If
                    End Using
                End Using
            Else
                ' The caller's connection must already be open, because ExecuteReader does not
                ' open it. It is left open for the caller.
                Using MyCommand As New MySqlCommand(SqlStr, mysqlConn)
                    MyCommand.Parameters.AddWithValue("@ChequeNumber", If(ChequeNumber, ""))
                    rd = MyCommand.ExecuteReader()
                    If rd.HasRows Then
                        While rd.Read()
                            If (Not rd.IsDBNull(0)) Then
                                retStr = rd("SlpNo") & ";"
                                retStr = retStr & rd("MenuDesc")
                            End If
                        End While
                    End If
                End Using
            End If
        Catch exp As Exception
            Exceptions(exp.Message, "SearchChequeNumber")
        Finally
            ' The reader is closed here on both paths. A MySQL connection allows only one open
            ' reader, so a caller's connection can run no other command until this close.
            If Not IsNothing(rd) Then rd.Close()
        End Try
        Return retStr
    End Function

    ''' Function Name	:	RemoveGARRETRATransactionAndGetID
    ''' Arguments		:	mVoucherNo - VoucherNo
    '''					:	mBillID - Bill ID
    '''					:	macTransID - Account Name
    '''					:	mRefAcTransID - Account Name
    '''					:	mCompanyID - CompanyID
    '''					:	mMenuType - Menu Type
    '''					:	mAcDate - Account Date
    ''' Return Type 	:	Integer
    '''	Purpose			:	Removes GARRETRA Transation and return ID
    Public Function RemoveGARRETRATransactionAndGetID(mVoucherNo As Integer, mBillID As Integer, mAcTransID As Integer, mRefAcTransID As Integer, mCompanyID As Integer, mMenuType As Integer, mAcDate As Date, mSlip As String) As Integer
        Dim retID As Integer = 0
        Try
            Using MysqlConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                MysqlConn.Open()
                Using mycommand As New MySqlCommand("Get_Garretra_Removed_TransactionID", MysqlConn)
                    mycommand.CommandType = CommandType.StoredProcedure
                    mycommand.Parameters.AddWithValue("pVoucherNo", mVoucherNo)
                    mycommand.Parameters.AddWithValue("pBillID", mBillID)
                    mycommand.Parameters.AddWithValue("pAcTrnasID", mAcTransID)
                    mycommand.Parameters.AddWithValue("pRefAcTrnasID", mRefAcTransID)
                    mycommand.Parameters.AddWithValue("pCompanyID", mCompanyID)
                    mycommand.Parameters.AddWithValue("pMenuType", mMenuType)
                    ' The date is formatted as in Update_ClearingDate_Into_GARRETRA, so the time of
                    ' day is dropped.
                    mycommand.Parameters.AddWithValue("pAcDate", Format(mAcDate, "yyyy-MM-dd"))
                    ' The slip text is passed whole here, unlike Update_Slips_Into_GARRETRA, which
                    ' cuts it to 15 characters.
                    mycommand.Parameters.AddWithValue("pSlips", mSlip)
                    ' oTransID starts at 0, and the value read back after the call becomes the
                    ' result.
                    mycommand.Parameters.AddWithValue("oTransID", retID).Direction = ParameterDirection.InputOutput
                    mycommand.ExecuteNonQuery()
                    ' The value read back is converted to Integer implicitly. If that
                    ' conversion fails, the exception is reported and 0 is returned, so 0
                    ' means both nothing found and failure.
                    retID = mycommand.Parameters("oTransID").Value
                End Using
            End Using
        Catch ex As Exception
            ' A stored procedure that fetches from an empty cursor, or selects into variables
            ' with no row, raises the MySQL "No data - zero rows fetched" error. That case
            ' counts as nothing removed and returns 0 without being reported. The test matches
            ' the message text, so the same error in other wording goes to the handler
            ' instead.
            If ex.Message.Contains("No data - zero rows fetched") Then
                retID = 0
            Else
                Exceptions(ex.Message, "RemoveGARRETRATransactionAndGetID")
            End If
        Finally

        End Try
        Return retID
    End Function

    ''' Function Name	:	SaveOptionValues
    ''' Arguments		:	sOptName - Option Name
    '''					:	sOptVal - OptionValue
    '''					:	sOptDesc - OptionDescription
    '''					:	sIsComp - IsCompany value has been given
    '''					:	 iCompanyID - CompanyID
    ''' Return Type 	:	Boolean
    '''	Purpose			:	Save the values provided into the database
    Public Function SaveOptionValues(sOptName As String, sOptVal As String, sOptDesc As String, sIsComp As String, iCompanyID As Integer) As Boolean
        Dim retflag As Boolean = False
        Try
            Using MysqlConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                MysqlConn.Open()
                Using MyCommand As New MySqlCommand("Insert_garretra_opt", MysqlConn)
                    MyCommand.CommandType = CommandType.StoredProcedure
                    MyCommand.Parameters.AddWithValue("poptname", sOptName)
                    MyCommand.Parameters.AddWithValue("poptval", sOptVal)
                    MyCommand.Parameters.AddWithValue("poptdesc", sOptDesc)
                    MyCommand.Parameters.AddWithValue("piscomp", sIsComp)
                    MyCommand.Parameters.AddWithValue("pcompanyid", iCompanyID)
                    MyCommand.ExecuteNonQuery()
                    retflag = True
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SaveOptionValues")
        Finally
        End Try
        Return retflag
    End Function

    ''' Function Name	:	LoadOptionValues
    ''' Arguments		:	 sOptName - Optionname
    '''					:    MysqlConn used for Database connectivity
    ''' Return Type 	:	DataSet
    '''	Purpose			:	Returns the dataset of values as specified
    Public Function LoadOptionValues(sOptName As String, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        ' If the query fails, the error is reported and the DataSet may hold no table. Callers
        ' should check Tables.Count before reading Tables(0).
        Dim retDS As New DataSet
        ' No company filter is applied, so rows for every company with this option name come
        ' back.
        Dim SQLstr As String = "SELECT * from garretra_opt WHERE optname = @optname;"
        Try
            If IsNothing(mysqlConn) Then
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using msdataadapter As New MySqlDataAdapter(SQLstr, newConn)
                        ' A Nothing option name is sent as an empty string rather than NULL.
                        msdataadapter.SelectCommand.Parameters.AddWithValue("@optname", If(sOptName, ""))
                        msdataadapter.Fill(retDS)
                    End Using
                End Using
            Else
                ' Fill opens a closed connection and closes it again afterwards. A connection
                ' that is already open is left open.
                Using msdataadapter As New MySqlDataAdapter(SQLstr, mysqlConn)
                    msdataadapter.SelectCommand.Parameters.AddWithValue("@optname", If(sOptName, ""))
                    msdataadapter.Fill(retDS)
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadOptionValues")
        Finally

        End Try
        Return retDS
    End Function

    ''' Function Name	:	SaveOpeningBalanceToGARRETRA
    ''' Arguments		:	RefAcCode -RefAcCode
    '''					:	CompanyID -CompanyID
    '''					:	AcPeriod -AcPeriod
    '''					:	OpBalanceAmt -OpBalanceAmt
    '''					:	IsthisDebitAmount -IsthisDebitAmount
    ''' Return Type 	:	Boolean
    '''	Purpose			:	Save the difference opening balance
    Public Function SaveOpeningBalanceToGARRETRA(RefAcCode As String, CompanyID As Integer, AcPeriod As String, OpBalanceAmt As Double, IsthisDebitAmount As Boolean) As Boolean
        Dim retbool As Boolean
        Return retbool
    End Function

#End Region

#Region "Update values from GARRETRA TABLES"
#Region "Get Values from SlipMaster Table"

    ''' Function Name	:	SearchSlipEntry
    ''' Arguments		:	vMnuTypeCode - Type of Entry
    '''					:	vSlipNo - Slip Number
    '''					:	vCompanyID - Company ID
    '''					:	MysqlConn - MySqlConnection used for Database connection
    '''	Returns 		:	Transaction ID, if found. 0 if not.
    '''	Purpose			:	Searches the Slip Entry in Slip Details Table
    Public Function SearchSlipEntry(mnuTypeCode As Integer, SlipNo As String, CompanyID As Integer, Optional mSlipID As Integer = 0, Optional mysqlConn As MySqlConnection = Nothing) As Integer

        ' Returns the transId of the last row read. It returns 0 when no row matches, when the
        ' ID is NULL, or when an error is reported.
        Dim RetVal As Integer = 0
        Dim rd As MySqlDataReader = Nothing
        Dim SQLstr As String = ""
        ' An mSlipID of 0 means no slip is excluded. Any other value leaves that slip out, so
        ' a slip is not found as a duplicate of itself.
        If mSlipID = 0 Then
            SQLstr = "SELECT transId FROM recdtrn WHERE mnuType=" & mnuTypeCode & " AND SlipNo=@SlipNo AND CoId=" & CompanyID & ";"
        Else
            SQLstr = "SELECT transId FROM recdtrn WHERE mnuType=" & mnuTypeCode & " AND SlipNo=@SlipNo AND CoId=" & CompanyID & " AND transId<>" & mSlipID & ";"
        End If
        Try
            If IsNothing(mysqlConn) Then
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using MyCommand As New MySqlCommand(SQLstr, newConn)
                        MyCommand.Parameters.AddWithValue("@SlipNo", If(SlipNo, ""))
                        rd = MyCommand.ExecuteReader()
                        If (rd.HasRows) Then
                            While rd.Read()
                                If (Not rd.IsDBNull(0)) Then
                                    RetVal = rd("transId")
                                End If
                            End While
                        End If
                    End Using
                End Using
            Else
                Using MyCommand As New MySqlCommand(SQLstr, mysqlConn)
                    MyCommand.Parameters.AddWithValue("@SlipNo", If(SlipNo, ""))
                    rd = MyCommand.ExecuteReader()
                    If rd.HasRows Then
                        While rd.Read()
                            If (Not rd.IsDBNull(0)) Then
                                RetVal = rd("transId")
                            End If
                        End While
                    End If
                End Using
            End If
        Catch ex As Exception
            ' Errors here are reported under the name GetSlipTransID.
            Exceptions(ex.Message, "GetSlipTransID")
        Finally
            ' Closing the reader frees a caller's connection for its next command.
            If Not IsNothing(rd) Then rd.Close()
        End Try
        Return RetVal
    End Function

    ''' Function Name	:	GetSlipMasterEntries
    ''' Arguments 		:	TransID - ID of the slip
    '''					:	MysqlConn - MySqlConnection used for Database connection
    ''' Return Type 	:	Dataset
    '''	Purpose			:	Searches the Master table for the slip entries. 
    Public Function GetSlipMasterEntries(TransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        ' An unknown TransID yields one empty table. An error raised before Fill can leave the
        ' DataSet with no table.
        Dim RetVal As New DataSet
        Dim SQLstr As String = "SELECT * FROM recdtrn WHERE transId=" & TransID & ";"
        Try
            If IsNothing(mysqlConn) Then
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using msdataadapter As New MySqlDataAdapter(SQLstr, newConn)
                        msdataadapter.Fill(RetVal)
                    End Using
                End Using
            Else
                Using msdataadapter As New MySqlDataAdapter(SQLstr, mysqlConn)
                    msdataadapter.Fill(RetVal)
                End Using
            End If
        Catch ex As Exception
            ' Errors here are reported under the name SlipMasterEntries.
            Exceptions(ex.Message, "SlipMasterEntries")
        Finally

        End Try
        Return RetVal
    End Function

    ''' Function Name	:	GetSlipTrasactions
    ''' Arguments 		:	SlipTransID - ID of the slip
    '''					:	MysqlConn - MySqlConnection used for Database connection
    ''' Return Type 	:	Dataset
    '''	Purpose			:	Searches the Slip details table for the slip entries. 
    Public Function GetSlipTrasactions(SlipTransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim RetVal As New DataSet
        ' Rows are ordered by SrNo, so row positions follow entry order.
        Dim SQLstr As String = "SELECT * FROM recdtrn_trans WHERE SlipID=" & SlipTransID & " ORDER BY SrNo;"
        Try
            If IsNothing(mysqlConn) Then
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using msdataadapter As New MySqlDataAdapter(SQLstr, newConn)
                        msdataadapter.Fill(RetVal)
                    End Using
                End Using
            Else
                Using msdataadapter As New MySqlDataAdapter(SQLstr, mysqlConn)
                    msdataadapter.Fill(RetVal)
                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetSlipTrasactions")
        Finally

        End Try
        Return RetVal
    End Function

    ''' Function Name	:	LoadSlipFromLedger
    ''' Arguments		:	SlipVoucherNo - Voucher number of the slip
    '''					:	MysqlConn - MySqlConnection used for Database connection
    ''' Return Type 	:	Dataset
    '''	Purpose			:	Searches the slip for the Voucher number. 
    Public Function LoadSlipFromLedger(SlipVoucherNo As Integer, mpMenuType As Integer, mpCompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim RetVal As New DataSet
        Dim GetPrefix As String = GetDBPrefix
        ' GetDBPrefix is placed in front of defaultsas to reach the user table in that
        ' database, so with prefix "ab_" the query names ab_defaultsas.usermster. The prefix
        ' goes into the SQL as raw text and must form a valid schema name. Every join is a
        ' left join, so a slip comes back even without a party account, reservation or user,
        ' with those columns DBNull. Each matching billreservation row gives its own result
        ' row.
        Dim SQLstr As String = "SELECT recdtrn.TrnasID,recdtrn.VoucherNo,recdtrn.SlipNo,recdtrn.mnuType,recdtrn.Amount,recdtrn.Remarks, recdtrn.mnuAcTransID AS MnuAcID,recdtrn.AcTransID AS PartyAcID,recdtrn.TransDate,recdtrn.PartEntry, partyacmaster.AcName AS PartyAcName,billreservation.PCName,billreservation.drvSerial," & GetPrefix & "defaultsas.usermster.uname as UserName, supgroup.AcName AS AcGRpName,supgroup.AcFlatNo AS AcGRpAddr1,supgroup.AcStreetRd AS AcGRpaddr2,supgroup.AcOthers AS AcGRpAddr3, supgroup.AcPhone AS AcGRpPhone FROM recdtrn left JOIN accountmaster partyacmaster ON (recdtrn.AcTransID = partyacmaster.TrnasID) LEFT OUTER JOIN billreservation ON (recdtrn.TrnasID = billreservation.BillID) LEFT OUTER JOIN " & GetPrefix & "defaultsas.usermster ON (billreservation.UserID = " & GetPrefix & "defaultsas.usermster.uid) left JOIN accountmaster supgroup ON (partyacmaster.AcGrpID = supgroup.TrnasID) WHERE (recdtrn.VoucherNo =" & SlipVoucherNo & " ) AND  (recdtrn.CompanyID = " & mpCompanyID & ") AND  (recdtrn.mnuType =" & mpMenuType & ");"
        Try
            If IsNothing(mysqlConn) Then
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using msdataadapter As New MySqlDataAdapter(SQLstr, newConn)
                        msdataadapter.Fill(RetVal)
                    End Using
                End Using
            Else
                Using msdataadapter As New MySqlDataAdapter(SQLstr, mysqlConn)
                    msdataadapter.Fill(RetVal)
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadSlipFromLedger")
        Finally

        End Try
        Return RetVal
    End Function

    ''' Function Name	:	LoadSlipFromLedger - this is the one without voucherno + menutype + companyid
    ''' Arguments		:	pslipid - ID of a slip
    '''					:	MysqlConn - MySqlConnection used for Database connection
    ''' Return Type 	:	Dataset
    '''	Purpose			:	Searches the slip for the id.
    Public Function LoadSlipFromLedger(pslipid As Integer, mysqlConn As MySqlConnection) As DataSet
        Dim RetVal As New DataSet
        Dim GetPrefix As String = GetDBPrefix
        ' The query matches the overload above but selects by slip ID alone, with no menu type
        ' or company test.
        Dim SQLstr As String = "SELECT recdtrn.TrnasID,recdtrn.VoucherNo,recdtrn.SlipNo,recdtrn.mnuType,recdtrn.Amount,recdtrn.Remarks, recdtrn.mnuAcTransID AS MnuAcID,recdtrn.AcTransID AS PartyAcID,recdtrn.TransDate,recdtrn.PartEntry, partyacmaster.AcName AS PartyAcName,billreservation.PCName,billreservation.drvSerial," & GetPrefix & "defaultsas.usermster.uname as UserName, supgroup.AcName AS AcGRpName,supgroup.AcFlatNo AS AcGRpAddr1,supgroup.AcStreetRd AS AcGRpaddr2,supgroup.AcOthers AS AcGRpAddr3, supgroup.AcPhone AS AcGRpPhone FROM recdtrn left JOIN accountmaster partyacmaster ON (recdtrn.AcTransID = partyacmaster.TrnasID) LEFT OUTER JOIN billreservation ON (recdtrn.TrnasID = billreservation.BillID) LEFT OUTER JOIN " & GetPrefix & "defaultsas.usermster ON (billreservation.UserID = " & GetPrefix & "defaultsas.usermster.uid) left JOIN accountmaster supgroup ON (partyacmaster.AcGrpID = supgroup.TrnasID) WHERE (recdtrn.TrnasID =" & pslipid & " );"
        Try
            ' This overload requires mysqlConn. Fill opens it if it is closed and closes it
            ' again afterwards.
            Using msdataadapter As New MySqlDataAdapter(SQLstr, mysqlConn)
                msdataadapter.Fill(RetVal)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "LoadSlipFromLedger")
        Finally

        End Try
        Return RetVal
    End Function

    ''' Function Name	:	GetJournalMaster
    ''' Arguments		:	SlipVoucherNo - Voucher number of the journal
    '''					:	mpMenuType - Menu Type of the entries in the journal
    '''					:	mpCompanyID - Company ID
    '''					:	MysqlConn - MySqlConnection used for Database connection
    ''' Return Type 	:	Dataset
    '''	Purpose			:	Searches the journal for the entries
    Public Function GetJournalMaster(SlipVoucherNo As Integer, mpMenuType As Integer, mpCompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim RetVal As New DataSet
        Dim SQLstr As String = "SELECT journaltrn.TrnasID,journaltrn.VoucherNo,journaltrn.SlipNo,journaltrn.TransDate FROM journaltrn WHERE journaltrn.VoucherNo =" & SlipVoucherNo & " AND journaltrn.mnuType = " & mpMenuType & " AND journaltrn.CompanyID = " & mpCompanyID & ";"
        Try
            If IsNothing(mysqlConn) Then
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using msdataadapter As New MySqlDataAdapter(SQLstr, newConn)
                        msdataadapter.Fill(RetVal)
                    End Using
                End Using
            Else
                Using msdataadapter As New MySqlDataAdapter(SQLstr, mysqlConn)
                    msdataadapter.Fill(RetVal)
                End Using
            End If
        Catch ex As Exception
            ' Errors from this method are reported under the name LoadSlipFromLedger.
            Exceptions(ex.Message, "LoadSlipFromLedger")
        Finally

        End Try
        Return RetVal
    End Function

    ''' Function Name	:	GetJournalTransactions
    ''' Arguments		:	jMasterTrID - Transaction ID of the journal
    '''					:	MysqlConn - MySqlConnection used for Database connection
    ''' Return Type 	:	Dataset
    '''	Purpose			:	Searches the journal details table for the entries
    Public Function GetJournalTransactions(jMasterTrID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim RetDS As New DataSet
        ' The inner joins drop any line whose MainAcID or PartyAcID has no accountmaster row.
        ' The two aliases of accountmaster supply FirstAcName and SecAcName.
        Dim SqlStr As String = "SELECT journaltrn_trans.*,MainAcMaster.AcName AS FirstAcName,PartyAcMaster.AcName AS SecAcName FROM journaltrn_trans INNER JOIN accountmaster MainAcMaster ON (journaltrn_trans.MainAcID = MainAcMaster.TrnasID) INNER JOIN accountmaster PartyAcMaster ON (journaltrn_trans.PartyAcID = PartyAcMaster.TrnasID) WHERE journaltrn_trans.MasterTransID = " & jMasterTrID & " order by journaltrn_trans.SrNo;"
        Try
            If IsNothing(mysqlConn) Then
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using msdataadapter As New MySqlDataAdapter(SqlStr, newConn)
                        msdataadapter.Fill(RetDS)
                    End Using
                End Using
            Else
                Using msdataadapter As New MySqlDataAdapter(SqlStr, mysqlConn)
                    msdataadapter.Fill(RetDS)
                End Using
            End If
        Catch ex As Exception
            ' Errors from this method are also reported under the name LoadSlipFromLedger.
            Exceptions(ex.Message, "LoadSlipFromLedger")
        Finally

        End Try
        Return RetDS
    End Function

    ''' Function Name	:	GetItemMaster
    ''' Arguments		:	CompanyID - Company ID
    '''					:	MysqlConn - MySqlConnection used for Database connection
    ''' Return Type 	:	Dataset
    '''	Purpose			:	Returns all items with their sub group and add/less details.
    Public Function GetItemMaster(CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim RetDS As New DataSet
        ' Missing sub groups and add/less entries come back as a single space, and ALid as 0,
        ' instead of NULL. Callers therefore test for " " or 0 rather than DBNull. Rows are
        ' sorted by ITEMNAME.
        Dim SQLstr As String = "SELECT itemmaster.*,ifnull(subitemgrp.SUBGPNAME,space(1)) as SUBGPNAME, IFNULL(`addless_master`.ALDescptn,SPACE(1)) AS ALDescptn,IFNULL(`addless_master`.TrnasID,0) AS ALid, ifnull(subitemgrp.GPNAME,space(1)) as iGPNAME FROM itemmaster LEFT OUTER JOIN `addless_master` ON (`itemmaster`.ADDLESS_ID = `addless_master`.TrnasID) LEFT OUTER JOIN `subitemgrp` ON (`itemmaster`.SUBGRPID = `subitemgrp`.TrnasID) ORDER BY itemmaster.`ITEMNAME`;"
        Try
            If IsNothing(mysqlConn) Then
                Using newConn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using msdataadapter As New MySqlDataAdapter(SQLstr, newConn)
                        msdataadapter.Fill(RetDS)
                    End Using
                End Using
            Else
                Using msdataadapter As New MySqlDataAdapter(SQLstr, mysqlConn)
                    msdataadapter.Fill(RetDS)
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemMaster")
        Finally

        End Try
        Return RetDS
    End Function

#End Region

#End Region

End Class
