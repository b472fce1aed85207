' Reads job-card and clearing data from MySQL through a connection the caller supplies, returning
' a DataTable or a semicolon-joined string. GetJOBCards lists a party's bills whose takas are not
' yet cleared. GetJOBTAKAs lists the outward takas of one lot that still have pieces left to
' clear. The three GetGARRETRAClearingData overloads pick GARRETRA rows by different keys and
' flatten the date, slips and tallied fields into one string. Every method sends errors to
' Exceptions and still returns, giving an empty table or the default fields.
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface

Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "GetJOB_Data_Grid"
    ''' <summary>
    ''' Lists bills for the party (ppartyid), the menu account (prefac) and the company whose
    ''' takacleared is '0'; poutbillid is not read. The LEFT JOIN keeps bills that have no matching
    ''' account, with AcName left null.
    ''' </summary>
    Public Function GetJOBCards(ByVal ppartyid As Integer, ByVal prefac As Integer, ByVal pcoid As Integer, ByVal poutbillid As Integer,
                                ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable()
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT accountmaster.AcName,billmaster.TrnasID AS outbillid,billmaster.VoucherNo,billmaster.Bill, billmaster.BillDate,billmaster.`lotno` AS LOTNO " &
                "FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                "WHERE (billmaster.AcTrnasID =" & ppartyid & ") " &
                "AND (billmaster.mnuAcTransID =" & prefac & ") AND (billmaster.CoID =" & pcoid & ") AND (billmaster.`takacleared` LIKE '0');"
            ' Fill opens the connection if it is closed and returns it to that state afterwards.
            Using da As New MySqlDataAdapter(sSQL, mysqlconn)
                da.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetJOBCards")
        Finally

        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Uses the job number as a bound parameter, while the ids are written straight into the SQL
    ''' text.
    ''' </summary>
    Public Function GetJOBTAKAs(ByVal pJOBNO As String, ByVal ppartyid As Integer, ByVal pcoid As Integer,
                                ByVal inwardid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable()
        Dim sSQL As String = ""
        Try
            ' dpcs is the outward dpcs less the summed cpcs of inward takas that point back
            ' through contakarow, leaving out rows of bill inwardid. For example, outward 10 with
            ' inward 4 and 3 from other bills gives 3. HAVING then drops takas with nothing left.
            ' btrans is matched on characters 17–19 of takarow read as a number, so "007" matches
            ' TAKA 7.
            sSQL = "SELECT IFNULL(OUTWARD.dpcs, 0) - IFNULL(SUM(INWARD.cpcs), 0) AS dpcs, OUTWARD.trnasid,OUTWARD.trtype,OUTWARD.takarow,OUTWARD.ubillid," &
            " OUTWARD.uid,OUTWARD.contakarow,OUTWARD.taka, OUTWARD.itemcode, OUTWARD.billid,OUTWARD.lotno,OUTWARD.cpcs, OUTWARD.ppcs,OUTWARD.spcs, OUTWARD.pcs,OUTWARD.rate,OUTWARD.amount, OUTWARD.tp," &
            " btrans.`DESC1` AS DESC1, btrans.`JCL`,btrans.`JFRESH`,btrans.`JPLAIN`,btrans.`JRANGE`, btrans.`JRF`,btrans.WASTE, btrans.`JRREMARK`,btrans.`JSECOND`, btrans.`JTYPE`, btrans.`JWORK` " &
             "FROM billmaster INNER JOIN takas OUTWARD ON (billmaster.TrnasID = OUTWARD.billid)" &
             " LEFT OUTER JOIN takas INWARD ON (INWARD.contakarow = OUTWARD.takarow AND INWARD.billid <>" & inwardid & ")" &
             " LEFT OUTER JOIN  btrans ON (btrans.`BILLTRANSID` = OUTWARD.`billid` AND btrans.`TAKA`=CAST(SUBSTRING(OUTWARD.`takarow`,17,3) as UNSIGNED))" &
             " WHERE (billmaster.CoID =" & pcoid & ") AND (billmaster.AcTrnasID =" & ppartyid & ")" &
            " AND (OUTWARD.lotno = @jobno) AND (OUTWARD.trtype = 'JOUT') GROUP BY OUTWARD.takarow HAVING (dpcs) <>0 ORDER BY takarow ;"
            Using da As New MySqlDataAdapter(sSQL, mysqlconn)
                ' If pJOBNO is Nothing, "" is bound instead.
                da.SelectCommand.Parameters.AddWithValue("@jobno", If(pJOBNO, ""))
                da.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetJOBTAKAs")
        Finally

        End Try
        Return dt
    End Function
#End Region

#Region "GetClearingData"

    ''' <summary>
    ''' Returns "date;slips;tallied;date;slips;tallied". The first three fields come from the
    ''' RecType 1 row and the last three from the RecType 2 row. If a row is missing, its fields
    ''' keep the defaults below.
    ''' </summary>
    Public Function GetGARRETRAClearingData(ByVal vhno As Integer, ByVal menutype As Integer, ByVal coid As Integer, ByVal mysqlconn As MySqlConnection) As String
        Dim tmpStr As String = "26/05/1979; ;0;26/05/1979; ;0"
        Dim slipsDate As String = "26/05/1979"
        Dim slips As String = ""
        Dim tallied As String = "0"
        Dim talliedDate As String = "26/05/1979"
        Dim tallied2 As String = ""
        Dim tallied3 As String = "0"
        Dim mReader As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim sSQL As String = ""
        ' ExecuteReader needs an open connection, unlike Fill.
        Try
            sSQL = "SELECT ClearingDate,Slips,Tallied FROM GARRETRA WHERE (VoucherNo=" & vhno & ") AND (MenuType=" & menutype &
                     ") AND (CompanyID=" & coid & ") AND (RecType=1);"
            Using mySQLCmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, mysqlconn)
                mReader = mySQLCmd.ExecuteReader()
                ' If several rows match, the last one read wins.
                Do While mReader.Read
                    ' Keeps the first 10 characters of the date text. For example, "26/05/1979
                    ' 00:00:00" becomes "26/05/1979". The result depends on how the date converts
                    ' to a string.
                    slipsDate = Mid$(mReader.Item("ClearingDate").ToString(), 1, 10)
                    slips = mReader.Item("Slips").ToString()
                    tallied = mReader.Item("Tallied").ToString()
                Loop
            End Using
            ' The Using block disposes the command but not the reader. A connection allows only
            ' one open reader, so this one must be closed before the second command runs.
            If IsNothing(mReader) = False Then mReader.Close()
            sSQL = "SELECT ClearingDate,Slips,Tallied FROM GARRETRA WHERE (VoucherNo=" & vhno & ") AND (MenuType=" & menutype &
                   ") AND (CompanyID=" & coid & ") AND (RecType=2);"
            Using mySQLCmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, mysqlconn)
                mReader = mySQLCmd.ExecuteReader()
                Do While mReader.Read
                    talliedDate = Mid$(mReader.Item("ClearingDate").ToString(), 1, 10)
                    tallied2 = mReader.Item("Slips").ToString()
                    tallied3 = mReader.Item("Tallied").ToString()
                Loop
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetGARRETRAClearingData : Construction 1")
        Finally
            ' Runs even after an error, so any fields read before the failure are kept.
            tmpStr = slipsDate & ";" & slips & ";" & tallied & ";" & talliedDate & ";" & tallied2 & ";" & tallied3
            If IsNothing(mReader) = False Then mReader.Close()
        End Try
        Return tmpStr
    End Function
    ''' <summary>
    ''' Finds the row by bill, company and menu type. The Finally block always rebuilds tmpStr, so
    ''' the result has three fields, not the four in its first value.
    ''' </summary>
    Public Function GetGARRETRAClearingData(ByVal billid As Integer, ByVal coid As Integer, ByVal mysqlconn As MySqlConnection, ByVal pMenuType As Integer) As String
        Dim tmpStr As String = "26/05/1979;0;26/05/1979;0"
        Dim slipsDate As String = "26/05/1979"
        Dim slips As String = ""
        Dim tallied As String = "0"
        Dim mReader As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT ClearingDate,Slips,Tallied FROM GARRETRA WHERE (BillID=" & billid & ") AND (CompanyID=" & coid & ") AND (MenuType=" & pMenuType & ");"
            Using mySQLCmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, mysqlconn)
                mReader = mySQLCmd.ExecuteReader()
                Do While mReader.Read
                    slipsDate = Mid$(mReader.Item("ClearingDate").ToString(), 1, 10)
                    slips = mReader.Item("Slips").ToString()
                    tallied = mReader.Item("Tallied").ToString()
                Loop
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetGARRETRAClearingData : Construction 2")
        Finally
            ' With no matching row, the result is "26/05/1979;;0".
            tmpStr = slipsDate & ";" & slips & ";" & tallied
            If IsNothing(mReader) = False Then mReader.Close()
        End Try

        Return tmpStr
    End Function
    ''' <summary>
    ''' Finds the single row by its TrnasID and returns "date;slips;tallied", with empty slips if no
    ''' row is found.
    ''' </summary>
    Public Function GetGARRETRAClearingData(ByVal trnsid As Integer, ByVal mysqlconn As MySqlConnection) As String
        Dim tmpStr As String = "26/05/1979; ;0"
        Dim slipsDate As String = "26/05/1979"
        Dim slips As String = ""
        Dim tallied As String = "0"
        Dim mReader As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT ClearingDate,Slips,Tallied FROM GARRETRA WHERE (TrnasID=" & trnsid & ");"
            Using mySQLCmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, mysqlconn)
                mReader = mySQLCmd.ExecuteReader()
                Do While mReader.Read
                    slipsDate = Mid$(mReader.Item("ClearingDate").ToString(), 1, 10)
                    slips = mReader.Item("Slips").ToString()
                    tallied = mReader.Item("Tallied").ToString()
                Loop
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetGARRETRAClearingData : Construction 3")
        Finally
            tmpStr = slipsDate & ";" & slips & ";" & tallied
            ' Closes the reader even when the query fails, which leaves the connection free for
            ' the next reader.
            If IsNothing(mReader) = False Then mReader.Close()
        End Try

        Return tmpStr
    End Function

#End Region

End Class
