' Reads master data and account balances from MySQL and works out the next voucher and bill
' numbers for billing, cutting, payment, receipt and journal screens. GenerateVoucherNumber drives
' the numbering. It picks a base number from the reservation table getvourcherno or from the
' document tables, and reads the last stored bill text through the GetTableMaxValue overloads and
' GetLastBillAlfPart. GenerateNextBill then builds the next text before the allotment is recorded.
' Many methods accept an optional open connection: when one is given they run on it and leave it
' open, otherwise they open and dispose their own. Errors are mostly reported through Exceptions
' with a method tag, and the method returns whatever it had built, usually an empty value.
Imports MySql.Data.MySqlClient
Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "PrivateVariables"

#End Region

#Region "GetMasterValues"

    ''' <summary>
    ''' Returns a DataSet whose first table holds the description, rate and VAT fields of the
    ''' itemmaster rows whose TrnasID equals ItemCode. With no match that table has no rows. On a
    ''' database error the error is reported and the DataSet comes back without data.
    ''' </summary>
    Public Function GetItemInfo(ItemCode As Int32) As System.Data.DataSet

        Dim ds As New DataSet
        Dim strsql As String = "SELECT ItemDesc,ItemRate,ItemVatPer,RateIncOfVAT,ItemSaleRate " _
            & "FROM itemmaster where TrnasID=" & ItemCode & ";"

        Try

            ' The Using blocks dispose the adapter and then the connection even when Fill throws,
            ' so no connection is left open after the call.
            Using Con As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                Con.Open()

                Using cmdG As New MySqlDataAdapter(strsql, Con)
                    cmdG.Fill(ds)
                End Using

            End Using

        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetItemMaster")
        Finally

        End Try

        Return ds

    End Function

    ''' <summary>
    ''' Returns MAX(fieldName) of tableName as text. It returns "" when the table has no rows, the
    ''' column holds only NULLs or the query fails. Table and field names go into the SQL text
    ''' exactly as given, so they must be valid identifiers.
    ''' </summary>
    Public Function GetTableMaxValue(ByVal tableName As String, ByVal fieldName As String, _
                                     Optional mysqlConn As MySqlConnection = Nothing) As String
        Dim ReturningString As String = ""
        Dim mysqlReader As MySqlDataReader = Nothing
        Dim QueryText As String = "SELECT MAX(" & fieldName & ") AS FIELDMAX FROM " & tableName & ";"

        Try
            'Fix to Resolve Deadlock
            'If connection is passed execute command on the basis of parameter 
            If Not IsNothing(mysqlConn) Then
                ' With a caller connection the query runs in the caller's session, and the
                ' connection is left open for the caller to manage; only the reader is closed, in
                ' Finally.
                Using mySqlCmd As New MySqlCommand(QueryText, mysqlConn)
                    mysqlReader = mySqlCmd.ExecuteReader()
                    If mysqlReader.HasRows Then
                        ' An aggregate query yields a single row, so the loop runs once, and the
                        ' IsDBNull check keeps "" when MAX finds no values.
                        While mysqlReader.Read()
                            If Not mysqlReader.IsDBNull(0) Then
                                ReturningString = mysqlReader("FIELDMAX")
                            End If
                        End While
                    End If

                End Using

            Else
                Using Con As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    Con.Open()
                    Using cmdW As New MySqlCommand(QueryText, Con)

                        mysqlReader = cmdW.ExecuteReader()
                        If mysqlReader.HasRows Then
                            While mysqlReader.Read()
                                If Not mysqlReader.IsDBNull(0) Then
                                    ReturningString = mysqlReader("FIELDMAX")
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If

        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetTableMaxValue : Constructor 1")
        Finally
            ' The reader is closed here on every path, including after an exception thrown while
            ' reading.
            If Not IsNothing(mysqlReader) Then mysqlReader.Close()
        End Try

        Return ReturningString

    End Function

    ''' <summary>
    ''' Runs any query supplied by the caller and returns the first column of the last row read, as
    ''' text. It returns "" when there are no rows, the value is NULL or the query fails.
    ''' GenerateVoucherNumber uses it for the max(billno) and max(cardno) lookups.
    ''' </summary>
    Public Function GetTableMaxValue(ByVal Qury As String, Optional mysqlConn As MySqlConnection = Nothing) As String

        Dim ReturningString As String = ""
        Dim mysqlReader As MySqlDataReader = Nothing

        Try
            'Fix to Resolve Deadlock
            'If connection is passed execute command on the basis of parameter
            If Not IsNothing(mysqlConn) Then
                Using mySqlCmd As New MySqlCommand(Qury, mysqlConn)
                    mysqlReader = mySqlCmd.ExecuteReader()
                    If mysqlReader.HasRows Then
                        While mysqlReader.Read()
                            If Not mysqlReader.IsDBNull(0) Then
                                ' For a multi-row query each row overwrites ReturningString, so
                                ' only the last non-null value survives.
                                ReturningString = mysqlReader(0)
                            End If
                        End While
                    End If
                End Using
            Else
                Using Con As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    Con.Open()

                    Using cmdW As New MySqlCommand(Qury, Con)

                        mysqlReader = cmdW.ExecuteReader()
                        If mysqlReader.HasRows Then
                            While mysqlReader.Read()
                                If Not mysqlReader.IsDBNull(0) Then
                                    ReturningString = mysqlReader(0)
                                End If
                            End While
                        End If

                    End Using

                End Using
            End If

        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetTableMaxValue : Constructor 2")
        Finally
            If Not IsNothing(mysqlReader) Then mysqlReader.Close()
        End Try
        Return ReturningString

    End Function

    ''' <summary>
    ''' Returns the BILL value of the last row inside the LIMIT window for the company and menu
    ''' type. Limit1 is the MySQL row offset and Limit2 the row count, so Limit1 = 9 with Limit2 = 1
    ''' returns the tenth bill in BILL order. A window past the end of the data returns "". Ordering
    ''' is on the BILL column as stored text.
    ''' </summary>
    Public Function GetLimitedBill(ByVal MenuType As Integer, _
                                   ByVal CompanyID As Integer, ByVal Limit1 As Integer, _
                                   ByVal Limit2 As Integer) As String

        Dim mRet As String = ""

        Dim MysqlReader As MySqlDataReader = Nothing

        Dim QueryText As String = "Select billmaster.BILL FROM billmaster " _
            & "WHERE billmaster.CoID =" & CompanyID & " AND billmaster.MenuType = " & MenuType & " ORDER BY billmaster.BILL,billmaster.MenuType " _
            & "LIMIT " & Limit1 & "," & Limit2 & ";"

        Try

            Using Con As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                Con.Open()
                Using cmdW As New MySqlCommand(QueryText, Con)
                    MysqlReader = cmdW.ExecuteReader()
                    If MysqlReader.HasRows Then
                        Do While MysqlReader.Read
                            If Not MysqlReader.IsDBNull(0) Then mRet = MysqlReader("BILL")
                        Loop
                    End If
                End Using
            End Using

        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetLimitedBill")
        Finally
            If Not IsNothing(MysqlReader) Then MysqlReader.Close()
        End Try
        Return mRet
    End Function

    ''' <summary>
    ''' Returns every recdtrn row for one slip and menu type as a DataSet. The slip number is bound
    ''' as a parameter, and a Nothing slip is sent as "", which matches only rows whose SlipNo is
    ''' empty.
    ''' </summary>
    Public Function GetJournalEntries(ByVal SlipNo As String, ByVal mnuType As Integer) As DataSet

        Dim ds As New DataSet
        Dim strsql As String = "SELECT * FROM recdtrn WHERE SlipNo=@SlipNo AND mnuType=" & mnuType & ";"

        Try

            Using Con As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                Con.Open()

                Using cmdG As New MySqlDataAdapter(strsql, Con)
                    cmdG.SelectCommand.Parameters.AddWithValue("@SlipNo", If(SlipNo, ""))
                    cmdG.Fill(ds)
                End Using

            End Using

        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetJournalEntries")
        Finally

        End Try

        Return ds

    End Function

    ''' <summary>
    ''' Returns "" both when the row is missing and when PostInGARRETRA is NULL.
    ''' </summary>
    Public Function GetAddLessAcPostingStatus(ByVal TransID As Integer) As String

        Dim mRet As String = ""

        Dim MysqlReader As MySqlDataReader = Nothing

        Dim QueryText As String = "SELECT PostInGARRETRA from tax_addless where TrnasID=" & TransID & ";"

        Try

            Using Con As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                Con.Open()
                Using cmdW As New MySqlCommand(QueryText, Con)
                    MysqlReader = cmdW.ExecuteReader()
                    If MysqlReader.HasRows Then
                        Do While MysqlReader.Read
                            ' If several tax_addless rows share the TrnasID, each non-null value
                            ' overwrites the previous one, so the last row read decides the
                            ' result.
                            If Not MysqlReader.IsDBNull(0) Then mRet = MysqlReader("PostInGARRETRA")
                        Loop
                    End If
                End Using
            End Using

        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetAddLessAcPostingStatus")
        Finally
            If Not IsNothing(MysqlReader) Then MysqlReader.Close()
        End Try

        Return mRet

    End Function

    ''' <summary>
    ''' Builds a one-row table with OPBAL, BAL and CLBAL for one account in one company, each a
    ''' garretra debit-minus-credit sum. It needs an already open connection from the caller and
    ''' neither opens nor closes it. OPBAL sums only rows with BillID = -100, BAL sums all rows of
    ''' the account, and CLBAL adds the two.
    ''' </summary>
    Public Function GetAccountCurrentBalances(ByVal AcTransID As Integer, _
                                              ByVal CompanyID As Integer, mysqlConn As MySqlConnection) As DataTable

        Dim dt As New DataTable
        Dim OpeningBalance As Double = 0
        Dim CompanyBalance As Double = 0
        Dim CurrentBalance As String = ""
        Dim Mysqlreader As MySqlDataReader = Nothing
        Dim QryString As String = ""

        Try
            ' Example: opening rows with Dr 500 and Cr 0 give OPBAL 500, and all rows with Dr 1500
            ' and Cr 700 give BAL 800, so CLBAL is 1300. With no matching rows GROUP BY returns no
            ' row, the loop never runs and the balance stays 0.
            QryString = "SELECT IFNULL(SUM(`garretra`.DrAmount)-SUM(`garretra`.CrAmount),0) AS OPBALANCE FROM `garretra` " _
                & "WHERE (`garretra`.AcTrnasID =" & AcTransID & ") AND (`garretra`.CompanyID =" & CompanyID & ") AND (GARRETRA.`BillID`=-100) " _
                & "GROUP BY AcTrnasID,CompanyID;"
            Using cmdW As New MySqlCommand(QryString, mysqlConn)
                Mysqlreader = cmdW.ExecuteReader()
                While Mysqlreader.Read
                    OpeningBalance = Mysqlreader.GetDouble("OPBALANCE")
                End While
            End Using
            ' The first reader must be closed before the second command runs, because a MySQL
            ' connection allows only one open reader at a time.
            Mysqlreader.Close()

            QryString = "SELECT IFNULL(SUM(`garretra`.DrAmount)-SUM(`garretra`.CrAmount),0) AS BALANCE FROM `garretra` WHERE (`garretra`.AcTrnasID =" & AcTransID & ") AND (`garretra`.CompanyID =" & CompanyID & ") GROUP BY AcTrnasID,CompanyID;"
            Using cmdW As New MySqlCommand(QryString, mysqlConn)
                Mysqlreader = cmdW.ExecuteReader()
                While Mysqlreader.Read
                    CompanyBalance = Mysqlreader.GetDouble("BALANCE")
                End While
            End Using
            ' Columns are added only after both queries succeed, so if either query fails the
            ' returned table has no columns and no rows.
            With dt
                .Columns.Add("OPBAL", GetType(Double))
                .Columns.Add("BAL", GetType(Double))
                .Columns.Add("CLBAL", GetType(Double))
                Dim row1 As DataRow = .NewRow
                row1.Item("OPBAL") = OpeningBalance
                row1.Item("BAL") = CompanyBalance
                row1.Item("CLBAL") = OpeningBalance + CompanyBalance
                .Rows.Add(row1)
            End With

        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetAccountCurrentBalances")
        Finally
            ' This closes the second reader; the first one was already closed above.
            If Not IsNothing(Mysqlreader) Then Mysqlreader.Close()
        End Try
        Return dt
    End Function

#End Region

#Region "Voucher No Generation"

    ''' <summary>
    ''' Works out the next voucher number and the next bill or slip text for a screen and company.
    ''' It returns them as FoundMax, tmpBill and the value of _VoucherNumberReservationID, joined
    ''' with ";". When parantMenu is positive, the lookups cover every menu type that shares the
    ''' parent's mtype. Any exception is swallowed, and the values computed up to that point are
    ''' returned.
    ''' </summary>
    Public Function GenerateVoucherNumber(ByVal VoucherFor As VoucherFor, ByVal DrvSerial As String, _
                                          ByVal mnuType As Integer, _
                                          ByVal CompanyId As Integer, _
                                          Optional ByVal mysqlConn As MySqlConnection = Nothing, _
                                          Optional parantMenu As Integer = 0) As String

        Dim FoundMax As Integer = 0

        Dim tmpBill As String = ""
        Dim LastChallan As String = ""
        Dim LastBill As String = ""
        Dim MaxVoucherBill As String = ""
        Dim MaxChallanBill As String = ""
        Dim maxSlip As String = ""

        Dim MysqlReader As MySqlDataReader = Nothing

        Dim BillExit As Boolean = True

        Dim blnIsNewConnection As Boolean = False
        Dim mysql_Conn As MySqlConnection = Nothing

        Dim qury As String = ""

        ' m_mnutype starts as the single menu type and becomes a comma list, used inside IN (...)
        ' clauses, when a parent menu is given.
        Dim m_mnutype As String = mnuType

        ' The flag is reset on each call; the bill text is regenerated near the end only while it
        ' is still False.
        _Do_Not_Generate_New_Slip = False

        Try

            ' The reservation check filters on mnuType alone, not on the child menu list.
            qury = "select vouchrno,billno from getvourcherno where menutype in ((" & mnuType & ")) and (coid=" & CompanyId & ");"

            If parantMenu > 0 Then
                m_mnutype = GetChildMenuTypes(parantMenu, mysql_Conn)
            End If

            ' blnIsNewConnection records ownership, so Finally closes only a connection that was
            ' opened here.
            If Not IsNothing(mysqlConn) Then
                mysql_Conn = mysqlConn
                blnIsNewConnection = False
            Else
                mysql_Conn = New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                mysql_Conn.Open()
                blnIsNewConnection = True
            End If

            Using cmdW As New MySqlCommand(qury, mysql_Conn)
                MysqlReader = cmdW.ExecuteReader()
                ' BillExit becomes False as soon as any reservation row has a non-null vouchrno;
                ' it stays True when no rows come back.
                If MysqlReader.HasRows Then
                    Do While MysqlReader.Read
                        If Not MysqlReader.IsDBNull(0) Then
                            BillExit = False
                        End If
                    Loop
                End If
                ' The reader is closed before the helper calls below, which run their own commands
                ' on the same connection.
                MysqlReader.Close()

                If Not BillExit Then
                    ' When reservations exist, FoundMax starts from GetMaxNo over positive
                    ' vouchrno values in getvourcherno. If billmaster already holds a voucher
                    ' number at or above that value, the billmaster figure from GetMaxNo replaces
                    ' it.
                    FoundMax = GetMaxNo("getvourcherno", "vouchrno", "coid=" & CompanyId & " and menutype in (" & m_mnutype & ") and vouchrno>0", mysql_Conn)

                    If EntryExist("billmaster", "voucherno>=" & FoundMax & " and menutype in (" & m_mnutype & ")" & " and coid=" & CompanyId, mysql_Conn, False) > 0 Then
                        FoundMax = GetMaxNo("billmaster", "voucherno", "menutype in (" & m_mnutype & ")" & " and coid=" & CompanyId, mysql_Conn)
                    End If

                    Select Case VoucherFor
                        Case RaldaDor.Services.VoucherFor.Bill

                            LastBill = GetTableMaxValue("select max(billno) from billmaster where menutype in (" & m_mnutype & ")" & " and coid=" & CompanyId & ";", mysql_Conn)

                            MaxChallanBill = GetTableMaxValue("select max(billno) from getvourcherno where menutype in (" & m_mnutype & ")" & " and coid=" & CompanyId & ";", mysql_Conn)
                            ' Val reads only a leading number, so "0045" gives 45, "12A" gives 12
                            ' and "A12" gives 0. Example: LastBill "0041" and MaxChallanBill
                            ' "0045" select "0045". On a tie the billmaster value is kept.
                            If Val(LastBill) < Val(MaxChallanBill) Then
                                tmpBill = MaxChallanBill
                            Else
                                tmpBill = LastBill
                            End If

                        Case RaldaDor.Services.VoucherFor.CuttingReport
                            ' Cutting reports compare the last card number with the reserved bill
                            ' number in the same way bills do.
                            LastBill = GetTableMaxValue("select max(cardno) from cutting where menutype in (" & m_mnutype & ")" & " and coid=" & CompanyId & ";", mysql_Conn)

                            MaxChallanBill = GetTableMaxValue("select max(billno) from getvourcherno where menutype in (" & m_mnutype & ")" & " and coid=" & CompanyId & ";", mysql_Conn)
                            If Val(LastBill) < Val(MaxChallanBill) Then
                                tmpBill = MaxChallanBill
                            Else
                                tmpBill = LastBill
                            End If

                        Case RaldaDor.Services.VoucherFor.Payments, RaldaDor.Services.VoucherFor.Receipts, RaldaDor.Services.VoucherFor.Journal

                            ' Payment, receipt and journal screens take their base text from
                            ' GetLastSlip, passing FoundMax - 1.
                            tmpBill = GetLastSlip(mnuType, CompanyId, FoundMax - 1, mysql_Conn)

                    End Select
                Else

                    ' When there are no reservations, FoundMax comes from the document table for
                    ' that voucher kind. The base text comes from GetLastBill or GetLastSlip with
                    ' FoundMax - 1. Payments and receipts read recdtrn and journals read
                    ' journaltrn, and both filter on the single mnuType.
                    Select Case VoucherFor

                        Case RaldaDor.Services.VoucherFor.Bill
                            FoundMax = GetMaxNo("billmaster", "voucherno", "(menutype in (" & m_mnutype & ")) and (coid=" & CompanyId & ") and (voucherno>0);", mysql_Conn)
                            tmpBill = GetLastBill(VoucherFor, FoundMax - 1, m_mnutype, CompanyId, mysql_Conn)

                        Case RaldaDor.Services.VoucherFor.CuttingReport
                            FoundMax = GetMaxNo("cutting", "vhno", "menutype in (" & m_mnutype & ") and coid=" & CompanyId, mysql_Conn)
                            tmpBill = GetLastBill(VoucherFor, FoundMax - 1, m_mnutype, CompanyId, mysql_Conn)

                        Case RaldaDor.Services.VoucherFor.Payments, RaldaDor.Services.VoucherFor.Receipts

                            FoundMax = GetMaxNo("recdtrn", "voucherno", "mnutype=" & mnuType & " and companyid=" & CompanyId, mysql_Conn)
                            tmpBill = GetLastSlip(mnuType, CompanyId, FoundMax - 1, mysql_Conn)

                        Case RaldaDor.Services.VoucherFor.Journal

                            FoundMax = GetMaxNo("journaltrn", "voucherno", "mnutype=" & mnuType & " and companyid=" & CompanyId, mysql_Conn)
                            tmpBill = GetLastSlip(mnuType, CompanyId, FoundMax - 1, mysql_Conn)

                    End Select
                End If
            End Using

            ' iBillNo stays 0 unless GenerateNextBill sets it, which happens only for bill texts
            ' without "/".
            Dim iBillNo As Integer = 0

            If _Do_Not_Generate_New_Slip = False Then

                Dim pAlfabet As String = ""

                ' The return value is ignored. pAlfabet receives the full last stored bill or slip
                ' text through the ByRef argument, not just its letters, and GenerateNextBill uses
                ' that text as its pattern.
                GetLastBillAlfPart(m_mnutype, CompanyId, VoucherFor, pAlfabet, mysql_Conn)

                ' Example: tmpBill "A0041" with stored text "A0041" produces "A0042" and sets
                ' iBillNo to 42.
                tmpBill = GenerateNextBill(tmpBill, pAlfabet, iBillNo)

            End If

            ' The allotment is recorded under the parent menu when one was given, otherwise under
            ' mnuType, and in both cases only when FoundMax is non-zero.
            If parantMenu > 0 Then
                If FoundMax <> 0 Then
                    KeepAllotedVourcher(DrvSerial, parantMenu, CompanyId, FoundMax, iBillNo, mysql_Conn)
                End If
            Else
                If FoundMax <> 0 Then
                    KeepAllotedVourcher(DrvSerial, mnuType, CompanyId, FoundMax, iBillNo, mysql_Conn)
                End If
            End If

        Catch ex As Exception
        Finally
            ' Only a connection opened by this method is closed here; a connection supplied by the
            ' caller stays open.
            If blnIsNewConnection Then
                If mysql_Conn.State = ConnectionState.Open Then
                    mysql_Conn.Close()
                End If
            End If

            If Not IsNothing(MysqlReader) Then MysqlReader.Close()
        End Try
        ' If an exception occurs before the first lookup, FoundMax is 0 and tmpBill is empty in
        ' the returned string.
        Return FoundMax & ";" & tmpBill & ";" & _VoucherNumberReservationID

    End Function

    ''' <summary>
    ''' Returns a comma-separated list of the menu types that share the mtype of parantmenu, for use
    ''' inside SQL IN clauses. Example: if menu 12 has mtype 3 and menus 10, 12 and 14 all have
    ''' mtype 3, the result is "10,12,14". If the menu is not found, its mtype is 0, or a query
    ''' fails, the result is just the parent number, such as "12".
    ''' </summary>
    Private Function GetChildMenuTypes(ByVal parantmenu As Integer, ByVal conn As MySqlConnection) As String
        Dim childmenus As String = parantmenu
        Dim str As String = ""
        Dim dt As New DataTable
        Dim Buffer As String = ""
        Dim mTypeLevelUp As Integer = 0

        Try

            '1. Get Current Menu's Report Type as Major Type
            ''2.From Major Type one level UP all Menu Type 

            str = "select mtype from menumaster where (menutype=" & parantmenu & ") order by menutype;"
            ' ExecuteQuery runs on the given connection, and only the first table of its result is
            ' used.
            dt = ExecuteQuery(str, conn).Tables(0)

            If dt.Rows.Count > 0 Then

                mTypeLevelUp = dt.Rows(0).Item("mtype")

            End If

            If mTypeLevelUp > 0 Then

                str = "select menutype from menumaster where (mtype=" & mTypeLevelUp & ") order by menutype;"

                ' Reset clears the previous schema and rows before the table is replaced by the
                ' second result.
                dt.Reset()

                dt = ExecuteQuery(str, conn).Tables(0)

                For Each dr As DataRow In dt.Rows()
                    ' Every value is followed by a comma, so the trailing comma is stripped below
                    ' with Mid.
                    Buffer = Buffer & dr("MenuType").ToString & ","
                Next


                If Buffer.Trim.Length > 0 Then

                    childmenus = Mid(Buffer, 1, Buffer.Length - 1)

                End If

            End If

        Catch ex As Exception
            childmenus = parantmenu
            Me.Exceptions(ex.Message, "GetChildMenuTypes")
        Finally
            dt.Dispose()
        End Try

        Return childmenus

    End Function

    ''' <summary>
    ''' Returns a DataTable with the string columns VOUCHER, BILL, BILL_INT and SLIP and no rows.
    ''' </summary>
    Public Function GenerateVoucher(ByVal companyid As Integer, ByVal menutype As Integer) As DataTable


        Dim dt As New DataTable

        Dim qury As String = ""


        Try

            dt.Columns.Add("VOUCHER", GetType(String))
            dt.Columns.Add("BILL", GetType(String))
            dt.Columns.Add("BILL_INT", GetType(String))
            dt.Columns.Add("SLIP", GetType(String))


        Catch ex As Exception
            Exceptions(ex.Message, "GenerateVoucher")
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Proposes the next challan number from the Challn text of the bill with voucher number one
    ''' below the value GetMaxNo returns for the menu type and company. It runs on the caller's open
    ''' connection. When GetMaxNo returns 1 it returns "" straight away.
    ''' </summary>
    Public Function GenerateNewChallan(ByVal pmenuType As Integer, ByVal pcoid As Integer, ByVal mysqlconn As MySqlConnection) As String

        Dim newChallan As String = ""
        Dim QueryString As String = ""
        Dim challanNo As Integer = 0
        Dim mysqlReader As MySqlDataReader = Nothing
        Dim challanBill As String = ""
        Dim tmp As String = ""

        Try

            challanNo = GetMaxNo("billmaster", "VoucherNo", "MenuType=" & pmenuType & " AND CoID=" & pcoid, mysqlconn)

            '» If First Bill Being Entered

            If challanNo = 1 Then
                Return newChallan
            End If

            ' IFNULL turns a NULL challan into a single space; Val of a space is 0, so such a
            ' bill, or a missing row, yields "1".
            QueryString = "SELECT IFNULL(Challn,SPACE(1)) FROM billmaster WHERE (VoucherNo=" & challanNo - 1 & ") " _
                      & "AND (MenuType=" & pmenuType & ") AND (CoID=" & pcoid & ");"
            Using cmdW As New MySqlCommand(QueryString, mysqlconn)
                mysqlReader = cmdW.ExecuteReader()
                Do While mysqlReader.Read
                    challanBill = mysqlReader(0)
                Loop
            End Using

            ' Examples: "5,7" takes the part after the first comma and gives "8". "9*2" takes the
            ' part before the star and gives "10". A plain "4" gives "5". For "5,7,9" only "7" is
            ' used.
            If challanBill.Contains(",") Then

                tmp = challanBill.Split(",")(1)
                newChallan = (Val(tmp) + 1).ToString

            ElseIf challanBill.Contains("*") Then

                tmp = challanBill.Split("*")(0)
                newChallan = (Val(tmp) + 1).ToString

            Else

                tmp = challanBill
                newChallan = (Val(tmp) + 1).ToString

            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GenerateNewChallan")
        Finally
            If Not IsNothing(mysqlReader) Then mysqlReader.Close()
        End Try

        Return newChallan

    End Function

    ''' <summary>
    ''' Reads the bill or slip text stored under the highest voucher number for the voucher kind,
    ''' menu types and company. It returns the non-digit characters of that text and passes the full
    ''' text back through mLastBill. Example: "A0042" returns "A" and sets mLastBill to "A0042".
    ''' When no row is found, mLastBill keeps the caller's value.
    ''' </summary>
    Private Function GetLastBillAlfPart(ByVal MenuType As String, ByVal CompanyID As Integer, _
                                        ByVal emumVoucher As VoucherFor, ByRef mLastBill As String, Optional mysqlConn As MySqlConnection = Nothing) As String

        Dim Alfabet As String = ""
        Dim MysqlReader As MySqlDataReader = Nothing
        Dim QueryText As String = ""

        ' Bill and cutting queries accept a comma list in MenuType through IN, while the journal,
        ' payment and receipt queries compare mnuType with equals.
        Select Case emumVoucher
            Case Is = RaldaDor.Services.VoucherFor.Bill
                QueryText = "Select Bill FROM billmaster WHERE (VoucherNo = (SELECT MAX(VoucherNo) AS FIELD_1 FROM billmaster " _
                    & "WHERE (MenuType in (" & MenuType & ")) AND (CoID =" & CompanyID & "))) AND (MenuType in (" & MenuType & ")) " _
                    & "AND (CoID =" & CompanyID & ");"

            Case Is = RaldaDor.Services.VoucherFor.CuttingReport
                QueryText = "Select CARDNO FROM cutting WHERE (VHNO = (SELECT MAX(VHNO) AS FIELD_1 FROM cutting " _
                    & "WHERE (MenuType in (" & MenuType & ")) AND (CoID =" & CompanyID & "))) AND (MenuType in (" & MenuType & ")) " _
                    & "AND (CoID =" & CompanyID & ");"

            Case Is = RaldaDor.Services.VoucherFor.Journal
                QueryText = "Select SlipNo FROM journaltrn WHERE (VoucherNo = (SELECT MAX(VoucherNo) AS FIELD_1 FROM journaltrn " _
                    & "WHERE (mnuType =" & MenuType & ") AND (CompanyID =" & CompanyID & "))) AND (mnuType =" & MenuType & ") " _
                    & "AND (CompanyID =" & CompanyID & ");"

            Case Is = RaldaDor.Services.VoucherFor.Payments, RaldaDor.Services.VoucherFor.Receipts
                QueryText = "Select SlipNo FROM recdtrn WHERE (VoucherNo = (SELECT MAX(VoucherNo) AS FIELD_1 FROM recdtrn " _
                    & "WHERE (mnuType =" & MenuType & ") AND (CompanyID =" & CompanyID & "))) AND (mnuType =" & MenuType & ") " _
                    & "AND (CompanyID =" & CompanyID & ");"

        End Select

        Try

            If IsNothing(mysqlConn) = False Then

                Using cmdW As New MySqlCommand(QueryText, mysqlConn)
                    MysqlReader = cmdW.ExecuteReader()
                    If MysqlReader.HasRows Then
                        Do While MysqlReader.Read
                            If MysqlReader.IsDBNull(0) = False Then
                                mLastBill = MysqlReader.GetString(0)
                                ' Each character that IsNumeric rejects, such as a letter, is
                                ' appended to Alfabet in its original order.
                                For ctr As Integer = 1 To mLastBill.Length()
                                    If IsNumeric(Mid(mLastBill, ctr, 1)) = False Then
                                        Alfabet = Alfabet + Mid(mLastBill, ctr, 1)
                                    End If
                                Next
                            End If
                        Loop
                    End If
                End Using

            Else

                Using Con As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    Con.Open()
                    Using cmdW As New MySqlCommand(QueryText, Con)
                        MysqlReader = cmdW.ExecuteReader()
                        If MysqlReader.HasRows Then
                            Do While MysqlReader.Read
                                If MysqlReader.IsDBNull(0) = False Then
                                    mLastBill = MysqlReader.GetString(0)
                                    For ctr As Integer = 1 To mLastBill.Length()
                                        If IsNumeric(Mid(mLastBill, ctr, 1)) = False Then
                                            Alfabet = Alfabet + Mid(mLastBill, ctr, 1)
                                        End If
                                    Next
                                End If
                            Loop
                        End If
                    End Using
                End Using

            End If

        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetLastBillAlfPart")
        Finally
            If Not IsNothing(MysqlReader) Then MysqlReader.Close()
        End Try

        Return Alfabet

    End Function

    ''' <summary>
    ''' Builds the next bill text from the digits of CurrentBill and the layout of pLastBill, the
    ''' last stored bill text. Letters from pLastBill are upper-cased and placed in front when
    ''' pLastBill starts with a non-digit, otherwise after the number. The number is zero-padded to
    ''' the digit count of pLastBill, and iBillNo receives the new number. Exceptions are swallowed
    ''' and whatever was built is returned.
    ''' </summary>
    Private Function GenerateNextBill(ByVal CurrentBill As String, ByVal pLastBill As String, _
                                      ByRef iBillNo As Long) As String

        Dim LastAlfabet As String = ""
        Dim iNumber As String = ""
        Dim NumFormat As String = ""
        Dim NewBill As String = ""

        Dim upperPrpt As Boolean = False

        Try

            ' Example: "12/B" gives "13/B". Only the first two "/" segments are used, and iBillNo
            ' is left unchanged on this path.
            If pLastBill.Contains("/") = True Then

                NewBill = (Val(pLastBill.Split("/")(0)) + 1)
                NewBill = NewBill & "/" & pLastBill.Split("/")(1)

            Else

                For ctr3 As Integer = 1 To pLastBill.Length()
                    If IsNumeric(Mid(pLastBill, ctr3, 1)) = False Then
                        ' upperPrpt is set only when the first character is a non-digit, and it
                        ' decides whether the letters go before or after the number.
                        If ctr3 = 1 Then
                            upperPrpt = True
                        End If
                        LastAlfabet = LastAlfabet + Mid(pLastBill, ctr3, 1).ToUpper
                    End If
                Next

                For ctr As Integer = 1 To CurrentBill.Length()
                    If IsNumeric(Mid(CurrentBill, ctr, 1)) Then
                        iNumber = iNumber & Mid(CurrentBill, ctr, 1)
                    End If
                Next

                ' NumFormat holds one "0" per digit, so "A0041" gives "0000". A number that needs
                ' more digits than the pattern is printed in full, such as 10000.
                For ctr2 As Integer = 1 To pLastBill.Length
                    If IsNumeric(Mid(pLastBill, ctr2, 1)) Then
                        NumFormat = NumFormat & "0"
                    End If
                Next

                ' With no digits in pLastBill the format "0" prints the number unpadded, so "INV"
                ' with CurrentBill "7" gives "INV8".
                If NumFormat.Length = 0 Then NumFormat = "0"

                If upperPrpt = True Then
                    ' Example: CurrentBill "A0041" with pLastBill "A0041" gives "A0042", while
                    ' pLastBill "105x" with CurrentBill "105" gives "106X".
                    NewBill = LastAlfabet & Format((Val(iNumber) + 1), NumFormat)
                Else
                    NewBill = Format((Val(iNumber) + 1), NumFormat) & LastAlfabet
                End If

                iBillNo = (Val(iNumber) + 1)

            End If


        Catch ex As Exception

        End Try

        Return NewBill

    End Function

    ''' <summary>
    ''' Splits a bill text into its non-digit and digit characters, each group kept in original
    ''' order, and returns them as letters, ";", digits. Example: "INV0042" gives "INV;0042" and
    ''' "A1B2" gives "AB;12". An empty string gives ";".
    ''' </summary>
    Public Function SetBillStyleOrder(ByVal CurrentBill As String) As String
        Dim IAlfa As String = ""
        Dim INumber As String = ""

        For ctr1 As Integer = 1 To CurrentBill.Length()
            If IsNumeric(Mid(CurrentBill, ctr1, 1)) Then
                INumber = INumber & Mid(CurrentBill, ctr1, 1)
            Else
                IAlfa = IAlfa & Mid(CurrentBill, ctr1, 1)
            End If
        Next
        Return (IAlfa & ";" & INumber)

    End Function

#End Region

End Class
