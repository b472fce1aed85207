' Reads bill, bill-line, taka, company and opening-balance data from a MySQL database for the
' partial Fetch class, and returns it as DataSet or DataTable objects. Most readers follow one
' pattern: build a SQL string, then fill through a MySqlDataAdapter, using the caller's connection
' if one is given or else opening and disposing a fresh one built from
' dbConnBuildr.ConnectionString. Failures go to Exceptions with a method label, and the method
' still returns whatever it had filled, which may be an empty DataSet. GetOpeningBalance calls a
' stored procedure and turns its output parameters into a one-row table.
' AccountingDateVerification checks a date against an April-to-March accounting year without
' touching the database.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface
Imports C1.Win.C1FlexGrid
Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "Bill Information Loading"
    ''' <summary>
    ''' Returns the header row of one bill, chosen by both its TrnasID and its MenuType, so a
    ''' matching ID under a different menu type yields an empty table. The row carries account,
    ''' haste, transporter, broker, salesman, mill and user details looked up through joins.
    ''' </summary>
    Public Function LoadBillMaster(ByVal BillTransID As Integer, ByVal MenuType As Integer, ByVal Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim ds As New DataSet
        ' The prefix is joined to "defaultsas" to name a second database on the same server, and
        ' the user name (uname) is read from its usermster table.
        Dim DBPrefix As String = Me.GetDBPrefix

        ' Most lookups are LEFT JOINs wrapped in IFNULL, so a missing master row gives a space or
        ' 0 instead of dropping the bill. Mainaccountmaster is an INNER JOIN, though, so a bill
        ' whose mnuAcTransID matches no account returns no row at all. DeliveryAC and DeliveryID
        ' fall back to the bill's own account when Delivery matches nothing. Because MySQL CONCAT
        ' returns NULL if any part is NULL, ACNAME_CODE for AcName "X" and accode "7" is "X [7]",
        ' but party_address becomes '' as soon as any one of its four address parts is NULL.
        Dim SQLSt = "SELECT billmaster.*,IFNULL(accountmaster.AcName,'ACCOUNT NOT FOUND') AS AcName,IFNULL(accountmaster.accode,SPACE(1)) AS accode, IFNULL(accountmaster.AcGSTTIN,SPACE(1)) AS AcGSTTIN,IFNULL(concat(accountmaster.AcName,' [',accountmaster.accode,']'),SPACE(1)) as ACNAME_CODE, IFNULL(hastemaster.HasteDesc,SPACE(1)) AS HasteDesc,IFNULL(hastemaster.TrnasID,0) AS Hasteid, IFNULL(transportermaster.TrnsName,space(1)) as TrnsName,IFNULL(transportermaster.TrnasID,0) as Trnspid, " &
        DBPrefix & "defaultsas.usermster.uname,Mainaccountmaster.AcName AS MnuAcName,concat(Mainaccountmaster.AcName,' [',Mainaccountmaster.accode,']') as MENU_ACNAME_CODE,ifnull(Acdelivery.AcName,accountmaster.AcName) AS DeliveryAC, ifnull(Acdelivery.TrnasID,accountmaster.TrnasID) AS DeliveryID,IFNULL(BROKER.AcName,SPACE(1)) as brokername,IFNULL(BROKER.TrnasID,0) as brokerid, IFNULL(salesman.SNAME,SPACE(1)) as SALE_MAN,IFNULL(salesman.TrnasID,0) as SALE_MAN_ID, ifnull(dyeingmstr.mname,SPACE(1)) as MILMSTER,IFNULL(AGPUR.Bill,SPACE(1)) AS AG_PBILL,accountmaster.PACKRATE,ifnull(concat(accountmaster.AcFlatNo,' ',accountmaster.AcStreetRd,' ',accountmaster.AcOthers,' ',accountmaster.CityName),'') as party_address,ifnull(concat('GSTIN: ',accountmaster.AcExiseNO,' | Phone: ',accountmaster.mobile,' ',accountmaster.AcPhone),'') as party_other_info " &
        "FROM billmaster LEFT JOIN hastemaster ON (billmaster.HasteCode = hastemaster.TrnasID) LEFT JOIN salesman ON (billmaster.scode = salesman.TrnasID) LEFT JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
        "LEFT JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " &
        "LEFT JOIN " & DBPrefix & "defaultsas.usermster ON (billmaster.UpdatedUser = " & DBPrefix & "defaultsas.usermster.uid) INNER JOIN accountmaster Mainaccountmaster ON (billmaster.mnuAcTransID = Mainaccountmaster.TrnasID) LEFT JOIN accountmaster Acdelivery ON (billmaster.Delivery = Acdelivery.TrnasID) " &
        "LEFT JOIN accountmaster BROKER ON (billmaster.BrokerCode= BROKER.TrnasID) LEFT JOIN dyeingmstr ON (billmaster.BRKCHLNID=dyeingmstr.TrnasID) LEFT JOIN billmaster AGPUR ON (billmaster.BRKCHLNID=AGPUR.TrnasID) WHERE (billmaster.TrnasID =" & BillTransID & ") and (billmaster.MenuType=" & MenuType & ");"
        Try
            ' A supplied connection is used as it is and is left for the caller to manage; only
            ' the connection opened below is owned and disposed here.
            If Not IsNothing(mysqlConn) Then    'If MysqlConn supplied
                Using oAdp As New MySqlDataAdapter(SQLSt, mysqlConn)
                    oAdp.Fill(ds)
                End Using
            Else                    'Fresh connection to be opened
                ' The Using blocks close and dispose the fresh connection and adapter, even when
                ' Fill throws into the catch.
                Using oConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    oConn.Open()
                    Using oAdp As New MySqlDataAdapter(SQLSt, oConn)
                        oAdp.Fill(ds)
                    End Using 'oAdp
                End Using 'oConn
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        Finally

        End Try
        ' After a caught failure this is an empty DataSet with no tables, so callers should check
        ' Tables.Count before reading Tables(0).
        Return ds
    End Function

    ''' <summary>
    ''' Reads every line of one bill from a detail table, in TrnasID order. Unlike the other
    ''' readers, it always needs a supplied connection and has no fresh-connection fallback.
    ''' </summary>
    Public Function LoadBillTransactions(ByVal BillTransID As Integer, ByVal mysqlConn As MySqlConnection, Optional ByVal datagettingtble As String = "") As DataSet
        Dim ds As New DataSet, SQLSt As String = ""
        ' A blank or whitespace-only table name falls back to btrans. Any other text is placed
        ' directly into the SQL as the table name.
        Dim mtbl As String = IIf(datagettingtble.Trim.Length = 0, "btrans", datagettingtble)
        Try
            ' The left join to billmaster adds no selected columns. Rows are filtered only on the
            ' detail table's billtransid.
            SQLSt = "select " & mtbl & ".* from " & mtbl & " left join billmaster on (billmaster.trnasid=" & mtbl & ".billtransid) where (" & mtbl & ".billtransid=" & BillTransID & ") order by trnasid;"
            Using oAdp As New MySqlDataAdapter(SQLSt, mysqlConn)
                oAdp.Fill(ds)
            End Using 'oAdp
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns one flat table with a row per btrans line of the bill, each repeating the header's
    ''' broker, transport, LR and destination fields. Because btrans is INNER JOINed, a bill with no
    ''' lines gives zero rows.
    ''' </summary>
    Public Function LoadFullBill(ByVal BillTransID As Integer, ByVal mysqlConn As MySqlConnection, Optional ByVal datagettingtble As String = "") As DataTable
        Dim dt As New DataTable, SQLSt As String = ""
        ' A broker or transporter code that matches no master row shows as 'NOT SELECTED' instead
        ' of NULL.
        SQLSt = "SELECT IFNULL(BROKER.AcName,'NOT SELECTED') AS BROKER," & _
        "IFNULL(`transportermaster`.TrnsName,'NOT SELECTED') AS TRANSPORT, billmaster.LRNumber AS LR,`billmaster`.LRDate AS LRDT,`billmaster`.CaseNo AS CASENO," & _
        "`btrans`.*,billmaster.Destination AS DEVL_TO FROM billmaster INNER JOIN btrans ON (billmaster.TrnasID = btrans.BILLTRANSID) LEFT JOIN accountmaster BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " & _
        "LEFT JOIN accountmaster DELV ON (billmaster.Delivery = DELV.TrnasID) LEFT JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) WHERE (billmaster.TrnasID = " & BillTransID.ToString & ");"

        Try
            Using oAdp As New MySqlDataAdapter(SQLSt, mysqlConn)
                oAdp.Fill(dt)
            End Using 'oAdp
        Catch ex As Exception
            Exceptions(ex.Message, "LoadFullBill")
        Finally

        End Try
        Return dt
    End Function
#End Region

    ''' <summary>
    ''' Returns the takatrans rows linked to pID, where the enum chooses which link column is
    ''' matched. Rows come back in TrnasID order.
    ''' </summary>
    Public Function GetTakaEntries(ByVal EnumTakaOf As Fetch.TakaOf, ByVal pID As Integer, ByVal Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim ds As New DataSet, SQLSt As String = ""

        ' If EnumTakaOf is none of these six values, SQLSt stays empty.
        Select Case EnumTakaOf
            Case TakaOf.Weaver
                SQLSt = "SELECT * FROM takatrans WHERE weaverid=" & pID & " ORDER BY TrnasID;"
            Case TakaOf.Purchase
                SQLSt = "SELECT * FROM takatrans WHERE pur_billid=" & pID & " ORDER BY TrnasID;"
            Case TakaOf.Outward
                ' With a single integer, IN (pID) matches exactly as equality would, so Outward
                ' and Inward behave like the other cases.
                SQLSt = "SELECT * FROM takatrans WHERE out_billid IN (" & pID & ") ORDER BY TrnasID;"
            Case TakaOf.Inward
                SQLSt = "SELECT * FROM takatrans WHERE in_billid IN (" & pID & ") ORDER BY TrnasID;"
            Case TakaOf.Outward_Mill
                SQLSt = "SELECT * FROM takatrans WHERE out_millid=" & pID & " ORDER BY TrnasID;"
            Case TakaOf.Inward_Mill
                SQLSt = "SELECT * FROM takatrans WHERE in_millid=" & pID & " ORDER BY TrnasID;"
        End Select
        Try
            If Not IsNothing(mysqlConn) Then    'If MysqlConn supplied
                Using oAdp As New MySqlDataAdapter(SQLSt, mysqlConn)
                    oAdp.Fill(ds)
                End Using
            Else                    'Fresh connection to be opened
                Using oConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    oConn.Open()
                    Using oAdp As New MySqlDataAdapter(SQLSt, oConn)
                        oAdp.Fill(ds)
                    End Using 'oAdp
                End Using 'oConn
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTakaEntries")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Reads all btrans rows whose BillID column equals mBillID. This column differs from the
    ''' billtransid that LoadBillTransactions filters on.
    ''' </summary>
    Public Function GetItemsFromBill(ByVal mBillID As Integer, ByVal Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim ds As New DataSet, SQLSt As String = "SELECT * FROM btrans WHERE BillID=" & mBillID & ";"
        Try
            If Not IsNothing(mysqlConn) Then    'If MysqlConn supplied
                Using oAdp As New MySqlDataAdapter(SQLSt, mysqlConn)
                    oAdp.Fill(ds)
                End Using
            Else                    'Fresh connection to be opened
                Using oConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    oConn.Open()
                    Using oAdp As New MySqlDataAdapter(SQLSt, oConn)
                        oAdp.Fill(ds)
                    End Using 'oAdp
                End Using 'oConn
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemsFromBill")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Reads the add/less rows for one bill from btransaddless, keyed on BillID, for either a
    ''' supplied or a fresh connection.
    ''' </summary>
    Public Function GetAddLessDescriptionFromBill(ByVal mBillID As Integer, ByVal Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim ds As New DataSet, SQLSt As String = "SELECT * FROM btransaddless WHERE BillID=" & mBillID & ";"
        Try
            If Not IsNothing(mysqlConn) Then    'If MysqlConn supplied
                Using oAdp As New MySqlDataAdapter(SQLSt, mysqlConn)
                    oAdp.Fill(ds)
                End Using
            Else                    'Fresh connection to be opened
                Using oConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    oConn.Open()
                    Using oAdp As New MySqlDataAdapter(SQLSt, oConn)
                        oAdp.Fill(ds)
                    End Using 'oAdp
                End Using 'oConn
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDescriptionFromBill")
        Finally

        End Try
        Return ds
    End Function

    Public Function GetExistedBills(ByVal AcCode As String, ByVal CoID As Integer, ByVal Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        ' AcCode goes through the @AcCode parameter, while CoID, an Integer, is placed directly
        ' into the text.
        Dim ds As New DataSet, SQLSt As String = "SELECT Bill, BillID, VoucherNo FROM billmaster WHERE AcCode=@AcCode AND CoID=" & CoID & ";"
        Try
            If Not IsNothing(mysqlConn) Then    'If MysqlConn supplied
                Using oAdp As New MySqlDataAdapter(SQLSt, mysqlConn)
                    ' A Nothing AcCode is sent as an empty string, so it matches only bills whose
                    ' AcCode is empty and never NULL ones.
                    oAdp.SelectCommand.Parameters.AddWithValue("@AcCode", If(AcCode, ""))
                    oAdp.Fill(ds)
                End Using
            Else                    'Fresh connection to be opened
                Using oConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    oConn.Open()
                    Using oAdp As New MySqlDataAdapter(SQLSt, oConn)
                        oAdp.SelectCommand.Parameters.AddWithValue("@AcCode", If(AcCode, ""))
                        oAdp.Fill(ds)
                    End Using 'oAdp
                End Using 'oConn
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetExistedBills")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns True when pDate falls within the accounting year named by AcYear. Otherwise it
    ''' returns False and, unless SupressMsg is set, shows a warning that names DateFieldName.
    ''' </summary>
    Public Function AccountingDateVerification(ByVal AcYear As String, ByVal pDate As DateTime, ByVal DateFieldName As String, ByVal Optional SupressMsg As Boolean = False) As Boolean
        Dim AcYrSplt() As String, frmDate As Integer = 0, toDate As Integer = 0

        Try

            ' AcYear is expected as two numeric years joined by "-". Text with no "-" fails when
            ' reading the second part, and non-numeric text fails in CInt; both land in the catch
            ' and return False.
            AcYrSplt = Split(AcYear, "-")
            frmDate = CInt(AcYrSplt(0))
            toDate = CInt(AcYrSplt(1))

            ' For AcYear "A-B", the valid range is 1 April of year A through 31 March of year B.
            Dim fDate As Date = New Date(frmDate, 4, 1)
            Dim tDate As Date = New Date(toDate, 3, 31)

            ' Comparing pDate.Date ignores the time of day, and both ends are inclusive, so 31
            ' March at 23:59 still passes.
            If pDate.Date >= fDate And pDate.Date <= tDate Then
                Return True
            Else
                If SupressMsg = False Then MessageBox.Show("Invalid date of " & DateFieldName & " as per the accounting period/year." & vbNewLine & "Keep the Date should be within " & AcYear & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Catch ex As Exception
            ' Parse failures are reported through Exceptions rather than the message box, whatever
            ' SupressMsg says.
            Exceptions(ex.Message, "AccountingDateVerification - " & DateFieldName)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns companymaster rows (TrnasID, CoName) for a company picker: every company ordered by
    ''' name when CompanyID is 0, otherwise only the row with that ID.
    ''' </summary>
    Public Function GetCompanyForMultipleCompanyLedger(ByVal AcTransactionID As Integer, ByVal Optional CompanyID As Integer = 0, ByVal Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim ds As New DataSet, SQLSt As String = ""
        If CompanyID = 0 Then
            SQLSt = "Select DISTINCT companymaster.TrnasID as TrnasID,companymaster.CoName as CoName FROM companymaster ORDER BY companymaster.CoName;"
        Else
            SQLSt = "Select DISTINCT companymaster.TrnasID as TrnasID,companymaster.CoName as CoName FROM companymaster WHERE TrnasID=" & CompanyID
        End If

        Try
            If Not IsNothing(mysqlConn) Then    'If MysqlConn supplied
                Using oAdp As New MySqlDataAdapter(SQLSt, mysqlConn)
                    oAdp.Fill(ds)
                End Using
            Else                    'Fresh connection to be opened
                Using oConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    oConn.Open()
                    Using oAdp As New MySqlDataAdapter(SQLSt, oConn)
                        oAdp.Fill(ds)
                    End Using 'oAdp
                End Using 'oConn
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyForMultipleCompanyLedger")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Works like GetCompanyForMultipleCompanyLedger but without DISTINCT. It also adds ORDER BY to
    ''' the single-company query, which changes nothing when at most one row matches.
    ''' </summary>
    Public Function GetCompanyForMultipleCompanyITEMLedger(Optional CompanyID As Integer = 0, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim ds As New DataSet, SQLSt As String = ""

        If CompanyID = 0 Then
            SQLSt = "Select companymaster.TrnasID as TrnasID, companymaster.CoName as CoName FROM companymaster ORDER BY companymaster.CoName;"
        Else
            SQLSt = "Select companymaster.TrnasID as TrnasID, companymaster.CoName as CoName FROM companymaster WHERE TrnasID=" & CompanyID & " ORDER BY companymaster.CoName;"
        End If

        Try
            If Not IsNothing(mysqlConn) Then    'If MysqlConn supplied
                Using oAdp As New MySqlDataAdapter(SQLSt, mysqlConn)
                    oAdp.Fill(ds)
                End Using
            Else                    'Fresh connection to be opened
                Using oConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    oConn.Open()
                    Using oAdp As New MySqlDataAdapter(SQLSt, oConn)
                        oAdp.Fill(ds)
                    End Using 'oAdp
                End Using 'oConn
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyForMultipleCompanyITEMLedger")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Calls the GetOpeningBalance stored procedure for one account, company and start year as of
    ''' mFromDate. It returns its six outputs as a single-row table named OpTable, with columns
    ''' RefAccount, Value, Company, CoShrtName, Remarks, Tallied, PartyStatus and TransID.
    ''' </summary>
    Public Function GetOpeningBalance(ByVal mFromDate As Date, ByVal mAccountID As Integer, ByVal mStartingYear As Integer, ByVal mCompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim mOpening As Double = 0, mCompanyName As String = "", mCompanyShrt As String = "", mTallied As String = "", mStatus As String = "", mTransID As Integer = 0
        Dim OpDt As New DataTable("OpTable"), mConn As MySqlConnection = Nothing, mCMD As MySqlCommand = Nothing

        ' mConn is set only when this method opens its own connection, and the Finally block uses
        ' that to decide what to close.
        Try
            If Not IsNothing(mysqlConn) Then 'If Connection is supplied from calling location
                mCMD = New MySqlCommand("GetOpeningBalance", mysqlConn)
            Else
                mConn = New MySqlConnection(dbConnBuildr.ConnectionString)
                mConn.Open()
                mCMD = New MySqlCommand("GetOpeningBalance", mConn)
            End If
            mCMD.CommandType = CommandType.StoredProcedure
            ' The date is sent as yyyy-MM-dd text, so the result does not depend on the client's
            ' regional date format.
            mCMD.Parameters.AddWithValue("pFromDate", Format(mFromDate, "yyyy-MM-dd"))
            mCMD.Parameters.AddWithValue("pAcTrnasID", mAccountID)
            mCMD.Parameters.AddWithValue("pStartYr", mStartingYear)
            mCMD.Parameters.AddWithValue("pCompanyID", mCompanyID)
            ' The outputs are declared InputOutput with seed values. AddWithValue infers each
            ' parameter's type from its seed: Double for the opening balance, String for the four
            ' text outputs, and Integer for the transaction ID.
            mCMD.Parameters.AddWithValue("oOpening", mOpening).Direction = ParameterDirection.InputOutput
            mCMD.Parameters.AddWithValue("oCompanyName", mCompanyName).Direction = ParameterDirection.InputOutput
            mCMD.Parameters.AddWithValue("oCompanyShrt", mCompanyShrt).Direction = ParameterDirection.InputOutput
            mCMD.Parameters.AddWithValue("oTallied", mTallied).Direction = ParameterDirection.InputOutput
            mCMD.Parameters.AddWithValue("oStatus", mStatus).Direction = ParameterDirection.InputOutput
            mCMD.Parameters.AddWithValue("oTransID", mTransID).Direction = ParameterDirection.InputOutput
            ' ExecuteNonQuery fills the output parameters. They are read back into the local
            ' variables only after it returns.
            mCMD.ExecuteNonQuery()
            mOpening = mCMD.Parameters("oOpening").Value
            mCompanyName = mCMD.Parameters("oCompanyName").Value
            mCompanyShrt = mCMD.Parameters("oCompanyShrt").Value
            mTallied = mCMD.Parameters("oTallied").Value
            mStatus = mCMD.Parameters("oStatus").Value
            mTransID = mCMD.Parameters("oTransID").Value
            ' Columns are added only after the procedure has returned. This is why the "no data"
            ' branch in the catch can add the same columns without a duplicate-name clash.
            OpDt.Columns.Add("RefAccount", Type.GetType("System.String")).ColumnName = "RefAccount"
            OpDt.Columns.Add("Value", Type.GetType("System.Double")).ColumnName = "Value"
            OpDt.Columns.Add("Company", Type.GetType("System.String")).ColumnName = "Company"
            OpDt.Columns.Add("CoShrtName", Type.GetType("System.String")).ColumnName = "CoShrtName"
            OpDt.Columns.Add("Remarks", Type.GetType("System.String")).ColumnName = "Remarks"
            OpDt.Columns.Add("Tallied", Type.GetType("System.String")).ColumnName = "Tallied"
            OpDt.Columns.Add("PartyStatus", Type.GetType("System.String")).ColumnName = "PartyStatus"
            OpDt.Columns.Add("TransID", GetType(Integer)).ColumnName = "TransID"
            Dim mRow As DataRow = OpDt.NewRow
            mRow("RefAccount") = "Opening Balance"
            mRow("Value") = mOpening
            mRow("Company") = mCompanyName
            mRow("CoShrtName") = mCompanyShrt
            ' The date is joined with Visual Basic's default Date-to-String conversion, so this
            ' remark follows the current culture, unlike the yyyy-MM-dd parameter above.
            mRow("Remarks") = "Opening Balance [ " & mFromDate & " ]"
            mRow("Tallied") = mTallied
            mRow("PartyStatus") = mStatus
            mRow("TransID") = mTransID
            OpDt.Rows.Add(mRow)
            mRow = Nothing
        Catch ex As Exception
            ' This MySQL message appears when the procedure's query finds no row. That case
            ' becomes a valid zero-balance row instead of an error, and the match ignores letter
            ' case.
            If ex.Message.ToUpper = "No data - zero rows fetched, selected, or processed".ToUpper Then
                OpDt.Columns.Add("RefAccount", Type.GetType("System.String")).ColumnName = "RefAccount"
                OpDt.Columns.Add("Value", Type.GetType("System.Double")).ColumnName = "Value"
                OpDt.Columns.Add("Company", Type.GetType("System.String")).ColumnName = "Company"
                OpDt.Columns.Add("CoShrtName", Type.GetType("System.String")).ColumnName = "CoShrtName"
                OpDt.Columns.Add("Remarks", Type.GetType("System.String")).ColumnName = "Remarks"
                OpDt.Columns.Add("Tallied", Type.GetType("System.String")).ColumnName = "Tallied"
                OpDt.Columns.Add("PartyStatus", Type.GetType("System.String")).ColumnName = "PartyStatus"
                OpDt.Columns.Add("TransID", GetType(Integer)).ColumnName = "TransID"
                Dim mRow As DataRow = OpDt.NewRow
                mRow("RefAccount") = "Opening Balance"
                mRow("Value") = 0
                ' Without procedure output, the company name and short name are looked up
                ' separately, each with no connection passed.
                mRow("Company") = GetCompanyName(mCompanyID, Nothing, "")
                mRow("CoShrtName") = GetCompanyShortName(mCompanyID, "", Nothing)
                mRow("Remarks") = "Opening Balance"
                mRow("Tallied") = "0"
                mRow("PartyStatus") = "0"
                mRow("TransID") = 0
                OpDt.Rows.Add(mRow)
                mRow = Nothing
            Else
                ' For any other failure, OpDt is returned without the opening row. It has no
                ' columns if the failure came before the column block.
                Exceptions(ex.Message, "GetOpeningBalance")
            End If
        Finally
            ' Only a connection opened here is closed; a caller's connection keeps its state. The
            ' command is disposed in both cases.
            If Not IsNothing(mConn) Then
                If mConn.State = ConnectionState.Open Then mConn.Close()
            End If
            If Not IsNothing(mCMD) Then mCMD.Dispose()
        End Try
        ' Callers normally get one row, with Value 0 when the procedure found no data. An empty
        ' table means some other failure was reported through Exceptions.
        Return OpDt
    End Function


End Class
