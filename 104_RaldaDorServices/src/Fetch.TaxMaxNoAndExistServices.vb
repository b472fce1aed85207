' These methods run read-only lookups against a MySQL database: add/less charge definitions in
' addless_master, units, the next free number for a numeric column, existence and single-value
' checks, lot-number searches on btrans joined to billmaster, a sysparam row check and a voucher
' lookup. Several methods take an optional MySqlConnection; when one is passed they run on it and
' do not close it, otherwise they open a short-lived connection from dbConnBuildr.ConnectionString
' and dispose it through Using. Reader loops overwrite their result on every row, so when several
' rows match, the last row read wins. Exceptions are caught and handed to Exceptions with a label
' naming the method, after which the method returns its starting value or the DataTable as it
' stands.
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient


Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "TAX SERVICES"
    ''' <summary>
    ''' Returns the TrnasID of the addless_master row whose ALDescptn equals the given text, or 0
    ''' when nothing matches, the id is NULL or the query fails. CompanyID is accepted but never
    ''' used in the query.
    ''' </summary>
    Public Function GetAddLessDescriptionInfo(AddLessDescription As String, CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As Integer
        Dim AddLessID As Integer = 0
        Dim mySqlReader As MySqlDataReader = Nothing

        Dim SqlString As String = "Select addless_master.TrnasID FROM addless_master WHERE (addless_master.ALDescptn = @AddLessDescription);"

        Try
            If Not IsNothing(mysqlConn) Then
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand(SqlString, mysqlConn)
                    ' A Nothing description is bound as an empty string rather than DBNull, so it
                    ' matches rows with an empty ALDescptn instead of matching no rows.
                    cmd.Parameters.AddWithValue("@AddLessDescription", If(AddLessDescription, ""))
                    ' The reader is kept in the outer variable so that Finally can close it even
                    ' if reading throws. A caller's connection cannot run another command while
                    ' this reader is still open.
                    mySqlReader = cmd.ExecuteReader
                    If mySqlReader.HasRows Then
                        Do While mySqlReader.Read
                            ' Item returns Object, and assigning it to an Integer relies on
                            ' implicit conversion; a non-numeric TrnasID would throw and land in
                            ' the Catch.
                            If mySqlReader.IsDBNull(0) = False Then AddLessID = mySqlReader.Item("TrnasID")
                        Loop
                    End If
                End Using
            Else
                ' No connection was supplied, so one is opened here. The Using closes it when the
                ' lookup ends, whether it succeeds or fails.
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using scmd1 As New MySql.Data.MySqlClient.MySqlCommand(SqlString, mysqlConn1)
                        scmd1.Parameters.AddWithValue("@AddLessDescription", If(AddLessDescription, ""))
                        mySqlReader = scmd1.ExecuteReader
                        If mySqlReader.HasRows Then
                            Do While mySqlReader.Read
                                If mySqlReader.IsDBNull(0) = False Then
                                    AddLessID = mySqlReader.Item("TrnasID")
                                End If
                            Loop
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDescriptionInfo : Constructor 2")
        Finally
            If Not IsNothing(mySqlReader) Then mySqlReader.Close()
        End Try
        Return AddLessID
    End Function

    ''' <summary>
    ''' Returns the full definition of one add/less row by its TrnasID, with an extra acname column.
    ''' The column holds the linked account formatted as name, space, code in brackets, so AcName
    ''' "Freight" with accode "F01" gives "Freight [F01]". The LEFT JOIN keeps rows that have no
    ''' account. There CONCAT yields NULL and ifnull turns it into a single space. CompanyID is
    ''' unused.
    ''' </summary>
    Public Function GetAddLessDescriptionInfo(AddLessTransID As Integer, CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim pDT As New DataTable
        ' The id is inlined as text through CStr. Because it is an Integer, only digits and a
        ' minus sign can reach the SQL.
        Dim SqlString As String = "SELECT addless_master.TrnasID,addless_master.ALDescptn,addless_master.RateAmount, " &
            "addless_master.ALOutput,addless_master.ALBehavior,addless_master.AcTrnasID, " &
                "addless_master.ALRemark,addless_master.ALAcPosting,addless_master.ALCalWithBillAmt, " &
                "addless_master.ALFormula,addless_master.ALSourceVal,addless_master.rndmode,addless_master.rmddesml, ifnull(CONCAT(accountmaster.AcName, ' [', accountmaster.accode,']'),space(1))  AS acname " &
                "FROM addless_master LEFT OUTER JOIN accountmaster ON (addless_master.AcTrnasID = accountmaster.TrnasID) WHERE (addless_master.TrnasID = " & CStr(AddLessTransID) & ");"
        Try
            If Not IsNothing(mysqlConn) Then
                ' A data adapter opens a closed connection for Fill and closes it again
                ' afterwards, so the caller's connection may be passed either open or closed.
                Using DtAdapter As New MySqlDataAdapter(SqlString, mysqlConn)
                    DtAdapter.Fill(pDT)
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using DtAdapter As New MySqlDataAdapter(SqlString, mysqlConn1)
                        DtAdapter.Fill(pDT)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDescriptionInfo : Constructor 3")
        Finally

        End Try
        Return pDT
    End Function
    ''' <summary>
    ''' Selects the add/less rows that post to an account: posting flag '1', a linked account id
    ''' above 0, and a behaviour not ending in "GST". LIKE '%GST' excludes values such as 'CGST' or
    ''' 'IGST' but keeps values where GST appears earlier in the text. Rows come back in showorder.
    ''' </summary>
    Public Function GetAddLessACPostingItems(mysqlConn As MySqlConnection) As DataTable
        Dim pDT As New DataTable
        Dim SqlString As String = "select * from addless_master where (albehavior not like '%GST') and (alacposting='1') and (actrnasid > 0) order by addless_master.showorder;"
        Try
            Using DtAdapter As New MySqlDataAdapter(SqlString, mysqlConn)
                DtAdapter.Fill(pDT)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessACPostingItems")
        End Try
        Return pDT
    End Function


    ''' <summary>
    ''' Uses the same posting filters as GetAddLessACPostingItems but keeps only rows whose
    ''' behaviour is exactly 'VAT', ordered by ShowOrder.
    ''' </summary>
    Public Function GetOnlyVATAddLess(mysqlConn As MySqlConnection) As DataTable
        Dim pDT As New DataTable
        Dim SqlString As String = "SELECT * FROM addless_master WHERE (ALAcPosting='1') AND (AcTrnasID > 0) AND (ALBehavior='VAT') ORDER BY `addless_master`.ShowOrder;"
        Try
            Using DtAdapter As New MySqlDataAdapter(SqlString, mysqlConn)
                DtAdapter.Fill(pDT)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetOnlyVATAddLess")
        Finally

        End Try
        Return pDT
    End Function

    ''' <summary>
    ''' Returns every unitmst row sorted by UNIT. With no rows the result is an empty table, not an
    ''' error.
    ''' </summary>
    Public Function GetUnits(mysqlConn As MySqlConnection) As DataTable
        Dim pDT As New DataTable
        Dim SqlString As String = "SELECT * FROM unitmst ORDER BY UNIT;"
        Try
            Using DtAdapter As New MySqlDataAdapter(SqlString, mysqlConn)
                DtAdapter.Fill(pDT)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetOnlyVATAddLess")
        Finally

        End Try
        Return pDT
    End Function

    ''' <summary>
    ''' Finds the account id linked to an add/less entry, but only through imp_addlesstrans rows for
    ''' the given company. An entry with no import link for that company gives 0. This method always
    ''' opens its own connection.
    ''' </summary>
    Public Function GetAddLessDescriptionConnectedACID(mAddLessTransID As Integer, CompanyID As Integer) As Integer
        Dim AcID As Integer = 0
        Dim mySqlReader As MySqlDataReader = Nothing
        Dim SqlString As String = "Select addless_master.AcTrnasID FROM  imp_addlesstrans INNER JOIN addless_master ON (imp_addlesstrans.AddLessID = addless_master.TrnasID) WHERE imp_addlesstrans.CompanyID =" & CompanyID & " AND  imp_addlesstrans.AddLessID = " & mAddLessTransID & ";"
        Try
            Using mysqlConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlConn.Open()
                Using scmd1 As New MySql.Data.MySqlClient.MySqlCommand(SqlString, mysqlConn)
                    mySqlReader = scmd1.ExecuteReader
                    If mySqlReader.HasRows Then
                        Do While mySqlReader.Read
                            If mySqlReader.IsDBNull(0) = False Then
                                AcID = mySqlReader.Item("AcTrnasID")
                            End If
                        Loop
                    End If
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDescriptionConnectedACID")
        Finally
            If Not IsNothing(mySqlReader) Then mySqlReader.Close()
        End Try
        Return AcID
    End Function

#End Region

#Region "MAX NO SERVICES"
    ''' <summary>
    ''' Returns one more than the largest value of fldName, starting from 1. On an empty table MAX
    ''' gives NULL, the IsDBNull check skips it, and the result stays 1. With values 3 and 7 it
    ''' returns 8.
    ''' </summary>
    Public Function GetMaxNo(tableName As String, fldName As String, Optional WhereCondition_WITHOUT_WHERE As String = "", Optional mysqlConn As MySqlConnection = Nothing) As Long
        Dim maxno As Long = 1
        Dim mySqlReader As MySqlDataReader = Nothing
        Dim SqlString As String = ""
        ' Without a condition only positive values count, so rows holding 0 or negative numbers
        ' never affect the result. A caller-supplied condition replaces that filter entirely and
        ' is appended as given, without parentheses.
        If WhereCondition_WITHOUT_WHERE = "" Then
            SqlString = "select max(" & fldName & ") as maxnum from " & tableName & " where (" & fldName & ">0);"
        Else
            SqlString = "select max(" & fldName & ") as maxnum from " & tableName & " where " & WhereCondition_WITHOUT_WHERE
        End If
        Try
            If Not IsNothing(mysqlConn) Then
                Using scmd As New MySqlCommand(SqlString, mysqlConn)
                    mySqlReader = scmd.ExecuteReader
                    If mySqlReader.HasRows Then
                        Do While mySqlReader.Read
                            ' maxnum comes back as Object, and adding 1 converts it implicitly.
                            ' The loop sees one row, because an aggregate without GROUP BY returns
                            ' exactly one row.
                            If mySqlReader.IsDBNull(0) = False Then maxno = mySqlReader.Item("maxnum") + 1
                        Loop
                    End If
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using scmd1 As New MySqlCommand(SqlString, mysqlConn1)
                        mySqlReader = scmd1.ExecuteReader
                        If mySqlReader.HasRows Then
                            Do While mySqlReader.Read
                                If mySqlReader.IsDBNull(0) = False Then maxno = mySqlReader.Item("maxnum") + 1
                            Loop
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetMaxNo")
        Finally
            If Not IsNothing(mySqlReader) Then mySqlReader.Dispose()
        End Try
        Return maxno
    End Function

#End Region
#Region "EXIST SERVICES"
    ''' <summary>
    ''' Returns the id of a row whose fieldName equals the trimmed value, or -1 when none exists.
    ''' Callers therefore test for -1, unlike the condition-based overload below, which signals "not
    ''' found" with 0.
    ''' </summary>
    Public Function EntryExist(tableName As String, fieldName As String, value As String, Optional mysqlConn As MySqlConnection = Nothing, Optional pCheckInUserMst As Boolean = False) As Integer
        Dim pId As Integer = -1
        Dim mySqlReader As MySqlDataReader = Nothing
        Dim sqlstring As String = ""
        Try
            ' The id column is either uid or TrnasID depending on pCheckInUserMst. Both are
            ' aliased to ID so the reading code below serves both cases.
            If pCheckInUserMst = True Then
                sqlstring = "SELECT uid AS ID FROM " & tableName.Trim & " WHERE " & fieldName.Trim & "=@value;"
            Else
                sqlstring = "SELECT TrnasID AS ID FROM " & tableName.Trim & " WHERE " & fieldName.Trim & "=@value;"

            End If
            If Not IsNothing(mysqlConn) Then
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand(sqlstring, mysqlConn)
                    ' value.Trim is called without a null check, so a Nothing value throws here
                    ' and the method returns -1 from the Catch path.
                    cmd.Parameters.AddWithValue("@value", value.Trim)
                    mySqlReader = cmd.ExecuteReader
                    If mySqlReader.HasRows Then
                        Do While mySqlReader.Read
                            If mySqlReader.IsDBNull(0) = False Then pId = mySqlReader.Item("ID")
                        Loop
                    End If
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using scmd1 As New MySql.Data.MySqlClient.MySqlCommand(sqlstring, mysqlConn1)
                        scmd1.Parameters.AddWithValue("@value", value.Trim)
                        mySqlReader = scmd1.ExecuteReader
                        If mySqlReader.HasRows Then
                            Do While mySqlReader.Read
                                If mySqlReader.IsDBNull(0) = False Then
                                    pId = mySqlReader.Item("ID")
                                End If
                            Loop
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "EntryExist : Constructor 1")
        Finally
            If Not IsNothing(mySqlReader) Then mySqlReader.Close()
        End Try
        Return pId
    End Function
    ''' <summary>
    ''' Returns one column, retFieldName, from the row matching fieldName = value, typed as Object.
    ''' The starting empty string is returned on no match, a NULL value or an error, so callers must
    ''' allow for a String even when the column is numeric.
    ''' </summary>
    Public Function EntryExist(tableName As String, retFieldName As String, fieldName As String, value As String, Optional mysqlConn As MySqlConnection = Nothing) As Object
        Dim pValue As Object = ""
        Dim mySqlReader As MySqlDataReader = Nothing
        ' Only the compared value is a parameter. The table, the returned column and the compared
        ' column are spliced into the SQL text and must be valid identifiers or expressions.
        Dim sqlstring As String = "SELECT " & retFieldName & " AS RETRNFLD FROM " & tableName & " WHERE (" & fieldName & "=@value);"
        Try
            If Not IsNothing(mysqlConn) Then
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand(sqlstring, mysqlConn)
                    cmd.Parameters.AddWithValue("@value", If(value, ""))
                    mySqlReader = cmd.ExecuteReader
                    If mySqlReader.HasRows Then
                        Do While mySqlReader.Read
                            If mySqlReader.IsDBNull(0) = False Then pValue = mySqlReader.Item("RETRNFLD")
                        Loop
                    End If
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using scmd1 As New MySql.Data.MySqlClient.MySqlCommand(sqlstring, mysqlConn1)
                        scmd1.Parameters.AddWithValue("@value", If(value, ""))
                        mySqlReader = scmd1.ExecuteReader
                        If mySqlReader.HasRows Then
                            Do While mySqlReader.Read
                                If mySqlReader.IsDBNull(0) = False Then
                                    pValue = mySqlReader.Item("RETRNFLD")
                                End If
                            Loop
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "EntryExist : Constructor 2")
        Finally
            If Not IsNothing(mySqlReader) Then mySqlReader.Close()
        End Try
        Return pValue
    End Function
    ''' <summary>
    ''' Runs a caller-built WHERE clause and returns the matching uid or TrnasID, or 0 when nothing
    ''' matches. The WhereCondition is inserted verbatim, so any quoting of literals inside it is
    ''' the caller's job.
    ''' </summary>
    Public Function EntryExist(tableName As String, WhereCondition As String, Optional mysqlConn As MySqlConnection = Nothing, Optional pCheckInUserMst As Boolean = False) As Integer
        Dim pId As Integer = 0
        Dim mySqlReader As MySqlDataReader = Nothing
        Dim sqlstring As String = ""
        Try
            If pCheckInUserMst = True Then
                sqlstring = "select uid as id from " & tableName.Trim & " where " & WhereCondition & ";"
            Else
                sqlstring = "select trnasid as id from " & tableName.Trim & " where " & WhereCondition & ";"
            End If
            If Not IsNothing(mysqlConn) Then
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand(sqlstring, mysqlConn)
                    ' The command timeout is copied from the connection's connect timeout, both in
                    ' seconds. A connection string with a 15-second connect timeout therefore also
                    ' limits this query to 15 seconds, instead of the command default.
                    cmd.CommandTimeout = mysqlConn.ConnectionTimeout
                    mySqlReader = cmd.ExecuteReader
                    If mySqlReader.HasRows Then
                        Do While mySqlReader.Read
                            If mySqlReader.IsDBNull(0) = False Then pId = mySqlReader.Item("ID")
                        Loop
                    End If
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using scmd1 As New MySql.Data.MySqlClient.MySqlCommand(sqlstring, mysqlConn1)
                        scmd1.CommandTimeout = mysqlConn1.ConnectionTimeout
                        mySqlReader = scmd1.ExecuteReader
                        If mySqlReader.HasRows Then
                            Do While mySqlReader.Read
                                If mySqlReader.IsDBNull(0) = False Then
                                    pId = mySqlReader.Item("ID")
                                End If
                            Loop
                        End If
                    End Using
                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "EntryExist Constructor 3")
        Finally
            If Not IsNothing(mySqlReader) Then mySqlReader.Close()
        End Try
        Return pId
    End Function

    ''' <summary>
    ''' Reports whether the lot number is already used for the same mill account
    ''' (billmaster.AcTrnasID) within the company on any other bill. Rows belonging to bill transid
    ''' are excluded, so the bill being checked never matches itself.
    ''' </summary>
    Public Function SearchLOTNo(pmillid As Integer, plotno As String, transid As Integer, companyid As Integer, mysqlconn As MySqlConnection, Optional fromSaleChallan As Boolean = False) As Boolean
        Dim pFound As Boolean = False
        Dim pDT As New DataTable

        Dim SqlString As String = ""
        ' When called from a sale challan, only btrans rows with MENU_TYPE from 1100 to 1199
        ' inclusive are considered. BETWEEN includes both ends.
        If fromSaleChallan = True Then
            SqlString = "Select btrans.TRNASID FROM btrans INNER JOIN billmaster ON (btrans.BILLTRANSID = billmaster.TrnasID) WHERE (billmaster.AcTrnasID =" & pmillid & ") AND (btrans.LOTNO =@plotno) AND (btrans.MENU_TYPE between 1100 and 1199) and (btrans.BILLTRANSID <>" & transid & ") AND (btrans.COMPANYID =" & companyid & ");"
        Else
            SqlString = "Select btrans.TRNASID FROM btrans INNER JOIN billmaster ON (btrans.BILLTRANSID = billmaster.TrnasID) WHERE (billmaster.AcTrnasID =" & pmillid & ") AND (btrans.LOTNO =@plotno) AND (btrans.BILLTRANSID <>" & transid & ") AND (btrans.COMPANYID =" & companyid & ");"
        End If
        Try
            Using DtAdapter As New MySqlDataAdapter(SqlString, mysqlconn)
                DtAdapter.SelectCommand.Parameters.AddWithValue("@plotno", If(plotno, ""))
                DtAdapter.Fill(pDT)
            End Using
            If pDT.Rows.Count > 0 Then
                pFound = True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchLOTNo")
        Finally
            ' Only the row count is needed, so the table is disposed before returning.
            pDT.Dispose()
        End Try
        Return pFound
    End Function

    ''' <summary>
    ''' Returns every column of the btrans and billmaster rows for a mill account and lot number.
    ''' The company is filtered by billmaster.CoID, whereas SearchLOTNo uses btrans.COMPANYID. No
    ''' bill is excluded here.
    ''' </summary>
    Public Function GetLOTEntries(pmillid As Integer, plotno As String, pcoid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim pFound As Boolean = False
        Dim pDT As New DataTable
        Dim SqlString As String = ""
        SqlString = "SELECT * FROM btrans INNER JOIN billmaster ON (btrans.BILLTRANSID = billmaster.TrnasID) WHERE (billmaster.AcTrnasID = " & pmillid & ") AND (btrans.LOTNO = @plotno) AND (billmaster.CoID = " & pcoid & ");"
        Try
            Using DtAdapter As New MySqlDataAdapter(SqlString, mysqlconn)
                ' The lot number is bound as a parameter, with Nothing sent as an empty string, so
                ' lots with an empty LOTNO are returned for a null input.
                DtAdapter.SelectCommand.Parameters.AddWithValue("@plotno", If(plotno, ""))
                DtAdapter.Fill(pDT)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetLOTEntries")
        Finally

        End Try
        Return pDT
    End Function

    ''' <summary>
    ''' Returns True as soon as sysparam has at least one row. The parname values are never read,
    ''' only their existence counts. It always uses its own connection.
    ''' </summary>
    Public Function ProductRegistered() As Boolean
        Dim pValue As Boolean = False
        Dim mySqlReader As MySqlDataReader = Nothing
        Dim SqlString As String = "SELECT parname FROM sysparam;"
        Try
            Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlConn1.Open()
                Using scmd1 As New MySql.Data.MySqlClient.MySqlCommand(SqlString, mysqlConn1)
                    mySqlReader = scmd1.ExecuteReader
                    If mySqlReader.HasRows Then
                        ' HasRows is checked without calling Read, so no row data is ever fetched.
                        ' The reader is closed in Finally.
                        pValue = True
                    End If
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "ProductRegistered")
        Finally
            If Not IsNothing(mySqlReader) Then mySqlReader.Close()
        End Try
        Return pValue
    End Function

    ''' <summary>
    ''' Returns the AccID of the billmaster row matching voucher number, menu type, account code and
    ''' company, or 0 when there is no match, the value is NULL or an error occurs. If several rows
    ''' match, the last one read is returned.
    ''' </summary>
    Public Function SearchVoucher(VoucherNo As Integer, mnuType As Integer, AcCode As String, CoID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As Integer
        Dim pValue As Integer = 0
        Dim mySqlReader As MySqlDataReader = Nothing
        ' The three Integer arguments are concatenated into the SQL as digits, while AcCode is the
        ' only value bound as a parameter.
        Dim SqlString As String = "SELECT AccID FROM billmaster WHERE VoucherNo=" & VoucherNo & " AND MenuType=" & mnuType & " AND  AcCode=@AcCode AND CoID=" & CoID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                Using scmd As New MySql.Data.MySqlClient.MySqlCommand(SqlString, mysqlConn)
                    scmd.Parameters.AddWithValue("@AcCode", If(AcCode, ""))
                    mySqlReader = scmd.ExecuteReader
                    If mySqlReader.HasRows Then
                        Do While mySqlReader.Read
                            If mySqlReader.IsDBNull(0) = False Then pValue = mySqlReader.Item("AccID")
                        Loop
                    End If
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using scmd1 As New MySql.Data.MySqlClient.MySqlCommand(SqlString, mysqlConn1)
                        scmd1.Parameters.AddWithValue("@AcCode", If(AcCode, ""))
                        mySqlReader = scmd1.ExecuteReader
                        If mySqlReader.HasRows Then
                            Do While mySqlReader.Read
                                If mySqlReader.IsDBNull(0) = False Then pValue = mySqlReader.Item("AccID")
                            Loop
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchVoucher")
        Finally
            If Not IsNothing(mySqlReader) Then mySqlReader.Close()
        End Try


        Return pValue
    End Function
#End Region
End Class
