' Reads company, company-type and company-nature records from MySQL, and removes an account
' together with the rows that reference it, as part of the partial Fetch class. Most methods
' follow one pattern. When the caller passes a MySqlConnection the query runs on it; otherwise a
' new connection is built from dbConnBuildr.ConnectionString and disposed at the end. Exceptions
' are caught and passed to Exceptions with a method label, and the method then returns the default
' it started with, such as an empty DataSet, 0 or "". RemoveAccountMaster calls the private
' removers in a fixed order, deleting child rows before their parents and the account row before
' regrouping.
Option Explicit On

Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports System.Data
Imports GARRETRA.Core
Imports System.Data.Common
Imports RaldaDor
Imports RaldaDor.Utility

Partial Public Class Fetch : Inherits ObjectDisposeClass


    ''' <summary>
    ''' Returns the next MenuType inside the hundred-block of HeadValue, for transaction ('T') or
    ''' inventory ('I') menus. For a non-negative HeadValue the block runs from HeadValue*100 to
    ''' HeadValue*100+99, built by appending "00" and "99" as text. For HeadValue 3 the range is 300
    ''' to 399. If the highest existing MenuType there is 305 the result is 306; if there is none,
    ''' MAX yields NULL and the result is 301. A block already holding 399 yields 400, which lies
    ''' outside the block.
    ''' </summary>
    Public Function GenerateMenuType(ByVal HeadValue As Integer, ByVal enumMenuFor As MenuForEnum, ByVal mysqlconn As MySqlConnection) As Integer

        ' Stays empty unless a row is read, and is parsed into the return value at the end.
        Dim MaxNumberStr As String = ""
        Dim LimitStr As String = ""
        Dim sqlString As String = ""
        Dim mysqldreader As MySqlDataReader = Nothing

        ' Only these two enum values build a query; any other value leaves sqlString empty.
        Select Case enumMenuFor
            Case MenuForEnum.Transactions
                LimitStr = HeadValue.ToString & "00 AND " & HeadValue.ToString & "99"
                sqlString = "SELECT max(menumaster.MenuType) AS MaxNumber FROM menumaster WHERE menu_for= 'T' AND menumaster.MenuType BETWEEN " & LimitStr & ";"

            Case MenuForEnum.Inventories
                LimitStr = HeadValue.ToString & "00 AND " & HeadValue.ToString & "99"
                sqlString = "SELECT max(menumaster.MenuType) AS MaxNumber FROM menumaster WHERE menu_for= 'I' AND menumaster.MenuType BETWEEN " & LimitStr & ";"

        End Select

        Try
            ' A supplied connection is used as it stands, so it must already be open for
            ' ExecuteReader. The other branch opens and disposes its own connection.
            If Not IsNothing(mysqlconn) Then
                Using mysqlcmd As New MySqlCommand(sqlString, mysqlconn)
                    mysqldreader = mysqlcmd.ExecuteReader
                    If mysqldreader.HasRows Then
                        While mysqldreader.Read
                            ' MAX over no matching rows still returns one row holding NULL, so
                            ' this branch is where the first number of an empty block is chosen.
                            If Not mysqldreader.IsDBNull(0) Then
                                MaxNumberStr = ((mysqldreader.GetInt32("MaxNumber")) + 1).ToString
                            Else
                                ' Both cases give the same first number, HeadValue followed by
                                ' "01", e.g. 301 for HeadValue 3.
                                Select Case enumMenuFor
                                    Case MenuForEnum.Transactions
                                        MaxNumberStr = HeadValue.ToString & "01"

                                    Case MenuForEnum.Inventories
                                        MaxNumberStr = HeadValue.ToString & "01"

                                End Select
                            End If

                        End While

                    End If
                End Using
            Else
                ' Same read as the branch above, on a connection created and opened here and
                ' disposed when the Using ends.
                Using mysqlconn2 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlconn2.Open()
                    Using mysqlcmd As New MySqlCommand(sqlString, mysqlconn2)
                        mysqldreader = mysqlcmd.ExecuteReader
                        If mysqldreader.HasRows Then
                            While mysqldreader.Read
                                If Not mysqldreader.IsDBNull(0) Then
                                    MaxNumberStr = ((mysqldreader.GetInt32("MaxNumber")) + 1).ToString
                                Else
                                    Select Case enumMenuFor
                                        Case MenuForEnum.Transactions
                                            MaxNumberStr = HeadValue.ToString & "01"

                                        Case MenuForEnum.Inventories
                                            MaxNumberStr = HeadValue.ToString & "01"

                                    End Select
                                End If

                            End While

                        End If
                    End Using
                End Using
            End If



        Catch exp As Exception
            Exceptions(exp.Message, "GenerateMenuType")
        Finally
            ' The reader is closed here rather than inside the Using blocks, so it is released on
            ' both branches and after a caught exception.
            If Not IsNothing(mysqldreader) Then mysqldreader.Close()
        End Try

        ' The parse sits outside the Try, so if MaxNumberStr is still empty (no row read, or a
        ' caught exception), Int32.Parse throws to the caller.
        Return Int32.Parse(MaxNumberStr)


    End Function


    ''' <summary>
    ''' Returns existedcompanyinfo rows: all of them when dbString is empty, otherwise only rows
    ''' whose DatabaseNme equals dbString. After a caught exception the DataSet comes back empty or
    ''' partly filled.
    ''' </summary>
    Public Function GetExistedCompanies(Optional dbString As String = "", Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim rsCompanies As New DataSet
        Dim strQuery As String = ""

        If dbString = "" Then
            strQuery = "SELECT * FROM existedcompanyinfo;"
        Else
            strQuery = "SELECT * FROM existedcompanyinfo Where DatabaseNme=@DatabaseNme;"
        End If
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlcmd As New MySqlDataAdapter(strQuery, mysqlConn)
                    ' The parameter is added for both query forms; the unfiltered query simply has
                    ' no placeholder for it.
                    mysqlcmd.SelectCommand.Parameters.AddWithValue("@DatabaseNme", dbString)
                    mysqlcmd.Fill(rsCompanies)
                End Using
            Else
                ' DataAdapter.Fill would open a closed connection by itself; opening it here keeps
                ' it open until the Using disposes it.
                Using mysqlconn2 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlconn2.Open()
                    Using mysqlcmd As New MySqlDataAdapter(strQuery, mysqlconn2)
                        mysqlcmd.SelectCommand.Parameters.AddWithValue("@DatabaseNme", dbString)
                        mysqlcmd.Fill(rsCompanies)
                    End Using
                End Using
            End If
        Catch exp As Exception
            Exceptions(exp.Message, "GetExistedCompanies")
        Finally

        End Try
        Return rsCompanies

    End Function


    ''' <summary>
    ''' Lists CoName and TrnasID of companymaster rows whose MasterCoID is 0, always on a new
    ''' connection from dbConnBuildr.
    ''' </summary>
    Public Function GetExistedCompaniesINCurrentDataBase() As DataSet
        Dim rsCmpny As New DataSet
        Dim strQuery As String = "SELECT CoName,TrnasID FROM companymaster where MasterCoID=0;"
        Try
            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                ' The connection is never opened here; DataAdapter.Fill opens a closed connection
                ' for the call and closes it afterwards.
                Using mysqlcmd As New MySqlDataAdapter(strQuery, mysqlconn)
                    mysqlcmd.Fill(rsCmpny)
                End Using
            End Using
        Catch exp As Exception
            Exceptions(exp.Message, "GetExistedCompaniesINCurrentDataBase")
        End Try

        Return rsCmpny

    End Function


    ''' <summary>
    ''' Returns company rows with a one-line ADDRESS joined from shop number, street, other line,
    ''' city name and state name. CoID 0 returns every company; any other value returns all
    ''' companies except the one with that TrnasID. mysqlconn is required here, since there is no
    ''' fallback connection.
    ''' </summary>
    Public Function GetCompanies(ByVal mysqlconn As MySqlConnection, Optional ByVal CoID As Integer = 0) As DataSet
        Dim rsCompany As New DataSet
        Dim strQuery As String = ""

        If CoID = 0 Then
            ' The left outer joins keep companies with no matching state or city. However, MySQL
            ' CONCAT returns NULL when any argument is NULL, so ADDRESS is NULL for such rows and
            ' for any NULL address part.
            strQuery = "SELECT companymaster.*,CONCAT(companymaster.CoShopNo, ' ', companymaster.CoStreetRd, ' ', companymaster.CoOthers, ' ', citymaster.CityName, ' ', statemaster.StName) AS ADDRESS, companymaster.CoPAN FROM companymaster LEFT OUTER JOIN statemaster ON (companymaster.CoState = statemaster.TrnasID) LEFT OUTER JOIN citymaster ON (companymaster.CoCityCode = citymaster.TrnasID);"
        Else
            ' Same query with a WHERE that leaves out one company; for example, CoID 7 lists every
            ' company except TrnasID 7.
            strQuery = "SELECT companymaster.*,CONCAT(companymaster.CoShopNo, ' ', companymaster.CoStreetRd, ' ', companymaster.CoOthers, ' ', citymaster.CityName, ' ', statemaster.StName) AS ADDRESS, companymaster.CoPAN FROM companymaster LEFT OUTER JOIN statemaster ON (companymaster.CoState = statemaster.TrnasID) LEFT OUTER JOIN citymaster ON (companymaster.CoCityCode = citymaster.TrnasID) WHERE companymaster.TrnasID<>" & CoID & ";"
        End If
        Try
            Using mysqlcmd As New MySqlDataAdapter(strQuery, mysqlconn)
                mysqlcmd.Fill(rsCompany)
            End Using
        Catch exp As Exception
            Exceptions(exp.Message, "GetCompanies")
        Finally
        End Try
        Return rsCompany

    End Function


    ''' <summary>
    ''' Returns one company by TrnasID, in a short bill form or a full form, as a DataSet whose
    ''' first table holds that row or is empty.
    ''' </summary>
    Public Function GetCompany(ByVal CompanyID As Integer, Optional ByVal ForBills As Boolean = False, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim rsCompany As New DataSet
        Dim strQuery As String = ""

        ' The bill form holds only CoName, the joined ADDRESS and CoPAN.
        If ForBills = True Then
            strQuery = "SELECT companymaster.CoName,CONCAT(companymaster.CoShopNo, ' ', companymaster.CoStreetRd, ' ', companymaster.CoOthers, ' ', citymaster.CityName, ' ', statemaster.StName) AS ADDRESS,companymaster.CoPAN FROM companymaster LEFT OUTER JOIN statemaster ON (companymaster.CoState = statemaster.TrnasID) LEFT OUTER JOIN citymaster ON (companymaster.CoCityCode = citymaster.TrnasID) WHERE companymaster.TrnasID =" & CompanyID & ";"
        Else
            ' The full form holds every companymaster column, plus CityName, StName and CITYSTATE
            ' (city and state names separated by a space).
            strQuery = "SELECT companymaster.*, citymaster.CityName, statemaster.StName ,concat(citymaster.CityName, ' ',statemaster.StName) as CITYSTATE FROM companymaster LEFT OUTER JOIN statemaster ON (companymaster.CoState = statemaster.TrnasID) LEFT OUTER JOIN citymaster ON (companymaster.CoCityCode = citymaster.TrnasID) WHERE companymaster.TrnasID =" & CompanyID & ";"
        End If
        Try
            ' Uses the caller's connection when one is given; otherwise a new one that is disposed
            ' after the fill.
            If Not IsNothing(mysqlConn) Then
                Using mysqlcmd As New MySqlDataAdapter(strQuery, mysqlConn)
                    mysqlcmd.Fill(rsCompany)
                End Using
            Else
                Using mysqlconn2 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlconn2.Open()
                    Using mysqlcmd As New MySqlDataAdapter(strQuery, mysqlconn2)
                        mysqlcmd.Fill(rsCompany)
                    End Using
                End Using
            End If

        Catch exp As Exception
            Exceptions(exp.Message, "GetCompany")
        Finally

        End Try

        Return rsCompany

    End Function

    ''' <summary>
    ''' Deletes an account and everything posted against it: garretra rows, bills, receipts and
    ''' payments, journal vouchers, then the accountmaster row. Last, it regroups accounts that
    ''' used it as their group. Returns True once the sequence runs without an exception
    ''' reaching this method. The helper calls catch their own errors, and their results are not
    ''' checked here.
    ''' </summary>
    Public Function RemoveAccountMaster(ByVal iAcID As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        ' Becomes True only after every step has run without an exception reaching this method.
        Dim success As Boolean = False
        Try
            ' The ledger rows in garretra are removed both where this account is the main account
            ' and where it is the referenced account. This happens before the account row
            ' itself is deleted at the end.
            ExecuteQuery("DELETE FROM garretra WHERE AcTrnasID=" & iAcID & ";commit;", True, mysqlconn)
            ExecuteQuery("DELETE FROM garretra WHERE RefAcTrnasID=" & iAcID & ";commit;", True, mysqlconn)
            ' Each remover runs twice. For bills and receipts, True matches the account in the
            ' mnuAcTransID column and False matches it in the account column, so rows referencing
            ' it either way are removed.
            RemoveBillEntries(iAcID, True, mysqlconn)
            RemoveBillEntries(iAcID, False, mysqlconn)
            RemoveReceiptPayments(iAcID, True, mysqlconn)
            RemoveReceiptPayments(iAcID, False, mysqlconn)
            ' For journals, True matches lines whose MainAcID is the account and False matches
            ' lines whose PartyAcID is.
            RemoveJournal(iAcID, True, mysqlconn)
            RemoveJournal(iAcID, False, mysqlconn)
            ' The accountmaster row is deleted only after the rows that reference it.
            ExecuteQuery("DELETE FROM accountmaster WHERE TrnasID=" & iAcID, True, mysqlconn)
            ' Runs last, once the account row is gone; it only touches accounts whose AcGrpID
            ' still names the removed ID.
            CheckACGroup(iAcID, mysqlconn)

            success = True

        Catch exp As Exception
            Exceptions(exp.Message, "RemoveAccountMaster")
        Finally
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Repoints every account grouped under pAccID so that it becomes its own group, giving each
    ''' such row its own TrnasID as AcGrpID. For example, account 12 with AcGrpID 5 gets AcGrpID 12
    ''' when account 5 is removed.
    ''' </summary>
    Private Sub CheckACGroup(ByVal pAccID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing)
        Dim rsAcGroup As New DataSet

        rsAcGroup = ExecuteQuery("SELECT * FROM accountmaster WHERE AcGrpID=" & pAccID, mysqlConn)

        ' Iterates the first table of the DataSet returned by the select; each row needs its own
        ' UPDATE because the new AcGrpID differs per row.
        For Each dRow As DataRow In rsAcGroup.Tables(0).Rows
            ExecuteQuery("UPDATE accountmaster SET AcGrpID=" & dRow.Item("TrnasID") & " WHERE TrnasID=" & dRow.Item("TrnasID"), mysqlConn)
        Next
    End Sub

    ''' <summary>
    ''' Deletes the bills that reference iAcID, along with their btrans lines. RemoveMenuTransaction
    ''' picks the column: mnuAcTransID when True, AcTrnasID when False. Returns True if the read
    ''' loop finishes without an exception.
    ''' </summary>
    Private Function RemoveBillEntries(ByVal iAcID As Integer, ByVal RemoveMenuTransaction As Boolean, ByVal mysqlconn As MySqlConnection)
        Dim success As Boolean = False
        Dim mysqlreader As MySqlDataReader = Nothing
        Dim SqlStr As String = ""

        If RemoveMenuTransaction Then
            SqlStr = "SELECT TrnasID FROM billmaster WHERE mnuAcTransID = " & iAcID & ";"
        Else
            SqlStr = "SELECT TrnasID FROM billmaster WHERE AcTrnasID = " & iAcID & ";"
        End If

        Try
            Using mysqlcmd As New MySqlCommand(SqlStr, mysqlconn)
                mysqlreader = mysqlcmd.ExecuteReader
                If mysqlreader.HasRows Then
                    While mysqlreader.Read
                        ' Each bill's btrans lines are deleted by the bill's TrnasID. These
                        ' deletes pass Nothing instead of mysqlconn, which is still held by the
                        ' open reader.
                        ExecuteQuery("DELETE FROM btrans WHERE BillTransID=" & mysqlreader.GetInt32("TrnasID") & ";commit;", True, Nothing)
                        ' This delete removes all of the account's billmaster rows on the first
                        ' row read; on each later row it matches nothing further.
                        If RemoveMenuTransaction Then
                            ExecuteQuery("DELETE FROM billmaster WHERE mnuAcTransID=" & iAcID & ";commit;", True, Nothing)
                        Else
                            ExecuteQuery("DELETE FROM billmaster WHERE AcTrnasID=" & iAcID & ";commit;", True, Nothing)
                        End If

                    End While
                End If
            End Using

            success = True
        Catch exp As Exception
            Exceptions(exp.Message, "RemoveBillEntries")
        Finally
            If Not IsNothing(mysqlreader) Then mysqlreader.Close()
        End Try
        Return success
    End Function

    ''' <summary>
    ''' Same pattern for receipts and payments. recdtrn slips are matched on mnuAcTransID when True
    ''' or AcTransID when False, and each slip's recdtrn_trans lines are deleted by SlipID.
    ''' </summary>
    Private Function RemoveReceiptPayments(ByVal iAcID As Integer, ByVal RemoveMenuTransaction As Boolean, ByVal mysqlconn As MySqlConnection)
        Dim success As Boolean = False
        Dim mysqlreader As MySqlDataReader = Nothing
        Dim SqlStr As String = ""

        If RemoveMenuTransaction Then
            SqlStr = "SELECT TrnasID FROM recdtrn WHERE mnuAcTransID = " & iAcID & ";"
        Else
            SqlStr = "SELECT TrnasID FROM recdtrn WHERE AcTransID = " & iAcID & ";"
        End If

        Try
            Using mysqlcmd As New MySqlCommand(SqlStr, mysqlconn)
                mysqlreader = mysqlcmd.ExecuteReader
                If mysqlreader.HasRows Then
                    While mysqlreader.Read
                        ' Lines are removed by the slip's TrnasID. As with bills, the recdtrn
                        ' delete that follows clears every matching slip on the first row read.
                        ExecuteQuery("DELETE FROM recdtrn_trans WHERE SlipID=" & mysqlreader.GetInt32("TrnasID") & ";commit;", True, Nothing)
                        If RemoveMenuTransaction Then
                            ExecuteQuery("DELETE FROM recdtrn WHERE mnuAcTransID=" & iAcID & ";commit;", True, Nothing)
                        Else
                            ExecuteQuery("DELETE FROM recdtrn WHERE AcTransID=" & iAcID & ";commit;", True, Nothing)
                        End If
                    End While
                End If
            End Using

            success = True
        Catch exp As Exception
            Exceptions(exp.Message, "RemoveReceiptPayments")
        Finally
            If Not IsNothing(mysqlreader) Then mysqlreader.Close()
        End Try
        Return success
    End Function

    ''' <summary>
    ''' Removes whole journal vouchers that involve iAcID, matching lines on MainAcID when True or
    ''' PartyAcID when False. For each matching line, every line sharing its MasterTransID and then
    ''' the journaltrn header with that TrnasID are deleted. A voucher is therefore removed in full,
    ''' including its lines for other accounts.
    ''' </summary>
    Private Function RemoveJournal(ByVal iAcID As Integer, ByVal RemoveMenuTransaction As Boolean, ByVal mysqlconn As MySqlConnection)
        Dim success As Boolean = False
        Dim mysqlreader As MySqlDataReader = Nothing
        Dim SqlStr As String = ""

        If RemoveMenuTransaction Then
            SqlStr = "SELECT MasterTransID FROM journaltrn_trans WHERE MainAcID = " & iAcID & ";"
        Else
            SqlStr = "SELECT MasterTransID FROM journaltrn_trans WHERE PartyAcID = " & iAcID & ";"
        End If

        Try
            Using mysqlcmd As New MySqlCommand(SqlStr, mysqlconn)
                mysqlreader = mysqlcmd.ExecuteReader
                If mysqlreader.HasRows Then
                    While mysqlreader.Read
                        ' A voucher with several matching lines is returned once per line; after
                        ' the first, the repeated deletes match nothing.
                        ExecuteQuery("DELETE FROM journaltrn_trans WHERE MasterTransID=" & mysqlreader.GetInt32("MasterTransID") & ";commit;", True, Nothing)
                        ExecuteQuery("DELETE FROM journaltrn WHERE TrnasID=" & mysqlreader.GetInt32("MasterTransID") & ";commit;", True, Nothing)
                    End While
                End If
            End Using

            success = True
        Catch exp As Exception
            Exceptions(exp.Message, "RemoveJournal")
        Finally
            If Not IsNothing(mysqlreader) Then mysqlreader.Close()
        End Try

        Return success

    End Function

    ''' <summary>
    ''' Looks up the comapnytypemaster TrnasID for an exact CoTypeName through a bound parameter.
    ''' Returns 0 when no row matches or an exception is caught; with several matches, the last row
    ''' read wins.
    ''' </summary>
    Public Function GetCompanyTypeInfo(ByVal CoTypeName As String) As Integer
        Dim CoTypeCode As Integer = 0
        Dim mysqlReader As MySqlDataReader = Nothing

        Dim SqlStr As String = "SELECT TrnasID FROM comapnytypemaster WHERE CoTypeName=@CoTypeName;"

        Try
            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlcmd As New MySqlCommand(SqlStr, mysqlconn)
                    mysqlcmd.Parameters.AddWithValue("@CoTypeName", CoTypeName)
                    mysqlReader = mysqlcmd.ExecuteReader
                    If mysqlReader.HasRows Then
                        While mysqlReader.Read
                            If Not mysqlReader.IsDBNull(0) Then
                                CoTypeCode = CType(mysqlReader("TrnasID"), Integer)
                            End If
                        End While
                    End If
                End Using
            End Using
        Catch exp As Exception
            Exceptions(exp.Message, "GetCompanyTypeInfo")
        Finally
            If Not IsNothing(mysqlReader) Then mysqlReader.Close()
        End Try
        Return CoTypeCode
    End Function

    ''' <summary>
    ''' Reverse lookup: returns the CoTypeName for a TrnasID, or "" when none matches or an
    ''' exception is caught.
    ''' </summary>
    Public Function GetCompanyTypeInfo(ByVal CoTypeCode As Integer) As String
        Dim CoTypeName As String = ""
        Dim mysqlReader As MySqlDataReader = Nothing
        ' CoTypeCode is an Integer, so the concatenated value is always a plain number.
        Dim SqlStr As String = "SELECT CoTypeName FROM comapnytypemaster WHERE TrnasID=" & CoTypeCode & ";"

        Try
            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlcmd As New MySqlCommand(SqlStr, mysqlconn)
                    mysqlReader = mysqlcmd.ExecuteReader
                    If mysqlReader.HasRows Then
                        While mysqlReader.Read
                            If Not mysqlReader.IsDBNull(0) Then
                                CoTypeName = CType(mysqlReader.Item("CoTypeName"), String)
                            End If
                        End While
                    End If
                End Using
            End Using
        Catch exp As Exception
            Exceptions(exp.Message, "GetCompanyTypeInfo")
        Finally
            If Not IsNothing(mysqlReader) Then mysqlReader.Close()
        End Try
        Return CoTypeName
    End Function

    ''' <summary>
    ''' Returns every company type with its TrnasID, CoTypeName and TypeDescptn, on the given
    ''' connection or a new one.
    ''' </summary>
    Public Function GetCompanyTypeMaster(Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim rsCoType As New DataSet
        Dim SqlStr As String = "SELECT TrnasID,CoTypeName,TypeDescptn FROM comapnytypemaster;"
        Try
            If Not IsNothing(mysqlConn) Then

                Using mysqlcmd As New MySqlDataAdapter(SqlStr, mysqlConn)
                    mysqlcmd.Fill(rsCoType)
                End Using
            Else
                Using mysqlconn2 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlconn2.Open()

                    Using mysqlcmd As New MySqlDataAdapter(SqlStr, mysqlconn2)
                        mysqlcmd.Fill(rsCoType)
                    End Using
                End Using
            End If


        Catch exp As Exception
            Exceptions(exp.Message, "GetCompanyTypeMaster")
        Finally

        End Try

        Return rsCoType
    End Function

    ''' <summary>
    ''' Maps a nature text to its TrnasID in conature, returning 0 when none is found or an
    ''' exception is caught. The schema name is GetDBPrefix followed by "defaultsas", read once into
    ''' dbString.
    ''' </summary>
    Public Function GetCompanyNatureInfo(ByVal CoNature As String) As Integer
        Dim CoNatureCode As Integer = 0
        Dim dbString As String = GetDBPrefix
        Dim mysqlReader As MySqlDataReader = Nothing
        Dim SqlStr As String = "SELECT TrnasID FROM " & dbString & "defaultsas.conature WHERE " & dbString & "defaultsas.conature.nature=@Nature;"

        Try
            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlcmd As New MySqlCommand(SqlStr, mysqlconn)
                    mysqlcmd.Parameters.AddWithValue("@Nature", CoNature)
                    mysqlReader = mysqlcmd.ExecuteReader
                    If mysqlReader.HasRows Then
                        While mysqlReader.Read
                            If Not mysqlReader.IsDBNull(0) Then
                                CoNatureCode = CType(mysqlReader("TrnasID"), Integer)
                            End If
                        End While
                    End If
                End Using
            End Using

        Catch exp As Exception
            Exceptions(exp.Message, "GetCompanyNatureInfo")
        Finally
            If Not IsNothing(mysqlReader) Then mysqlReader.Close()
        End Try

        Return CoNatureCode
    End Function

    ''' <summary>
    ''' Reverse lookup: returns the nature text for a TrnasID in conature, or "" when none is found.
    ''' </summary>
    Public Function GetCompanyNatureInfo(ByVal CoNatureCode As Integer) As String
        Dim CoNature As String = ""
        Dim dbString As String = GetDBPrefix
        Dim mysqlReader As MySqlDataReader = Nothing
        Dim SqlStr As String = "SELECT " & dbString & "defaultsas.conature.nature as nature FROM " & dbString & "defaultsas.conature WHERE " & dbString & "defaultsas.conature.TrnasID=" & CoNatureCode & ";"

        Try
            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlcmd As New MySqlCommand(SqlStr, mysqlconn)
                    mysqlReader = mysqlcmd.ExecuteReader
                    If mysqlReader.HasRows Then
                        While mysqlReader.Read
                            If Not mysqlReader.IsDBNull(0) Then
                                CoNature = CType(mysqlReader.Item("Nature"), String)
                            End If
                        End While
                    End If
                End Using
            End Using
        Catch exp As Exception
            Exceptions(exp.Message, "GetCompanyNatureInfo")
        Finally
            If Not IsNothing(mysqlReader) Then mysqlReader.Close()
        End Try
        Return CoNature

    End Function

    ''' <summary>
    ''' Returns every conature row (TrnasID and nature); a caught exception is reported under the
    ''' label "GetCompanyNatureMaster_SFT".
    ''' </summary>
    Public Function GetCompanyNatureMaster(Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim rsCoNature As New DataSet
        Dim dbString As String = GetDBPrefix
        Dim SqlStr As String = "SELECT TrnasID,nature FROM " & dbString & "defaultsas.conature;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlcmd As New MySqlDataAdapter(SqlStr, mysqlConn)
                    mysqlcmd.Fill(rsCoNature)
                End Using
            Else
                Using mysqlconn2 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlconn2.Open()
                    Using mysqlcmd As New MySqlDataAdapter(SqlStr, mysqlconn2)
                        mysqlcmd.Fill(rsCoNature)
                    End Using
                End Using
            End If

        Catch exp As Exception
            Exceptions(exp.Message, "GetCompanyNatureMaster_SFT")
        Finally

        End Try

        Return rsCoNature
    End Function


    ''' <summary>
    ''' Same lookup as GetCompanyNatureInfo(String), but it can run on a caller's open connection.
    ''' Returns 0 when not found; if several rows match, the last one read wins.
    ''' </summary>
    Public Function GetCompanyNatureCode(ByVal sNature As String, Optional mysqlconn As MySqlConnection = Nothing) As Integer
        Dim iNatureCode As Integer = 0
        Dim myReader As MySqlDataReader = Nothing
        Dim dbString As String = GetDBPrefix
        Dim strQuery As String = "select trnasid from " & dbString & "defaultsas.conature where " & dbString & "defaultsas.conature.nature=@Nature;"

        Try
            If Not IsNothing(mysqlconn) Then
                Using mysqlcmd As New MySqlCommand(strQuery, mysqlconn)
                    mysqlcmd.Parameters.AddWithValue("@Nature", sNature)
                    myReader = mysqlcmd.ExecuteReader
                    If myReader.HasRows Then
                        While myReader.Read
                            If Not myReader.IsDBNull(0) Then
                                iNatureCode = CType(myReader("TrnasID"), Integer)
                            End If
                        End While
                    End If
                End Using
            Else
                Using mysqlconn2 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlconn2.Open()
                    Using mysqlcmd As New MySqlCommand(strQuery, mysqlconn2)
                        mysqlcmd.Parameters.AddWithValue("@Nature", sNature)
                        myReader = mysqlcmd.ExecuteReader
                        If myReader.HasRows Then
                            While myReader.Read
                                If Not myReader.IsDBNull(0) Then
                                    iNatureCode = CType(myReader("TrnasID"), Integer)
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch exp As Exception
            Exceptions(exp.Message, "GetCompanyNatureCode : Construction 1")
        Finally
            If Not IsNothing(myReader) Then myReader.Close()
        End Try
        Return iNatureCode

    End Function

    ''' <summary>
    ''' Returns a DataTable rather than a code. It holds one row with trnasid and nature for company
    ''' pCompanyid, or no rows when no company has that TrnasID.
    ''' </summary>
    Public Function GetCompanyNatureCode(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim sNatureCode As New DataTable
        Dim dbString As String = GetDBPrefix
        ' The left join keeps a company whose conaturebuss is unset or has no match in
        ' conature. The IFNULL defaults of 3 and 'traders' then apply to that row, as they do
        ' to NULL columns in a matched row.
        Dim sqlQuery As String = "select ifnull(" & dbString & "defaultsas.conature.trnasid,3) as trnasid,ifnull(" & dbString & "defaultsas.conature.nature,'traders') as nature from companymaster left join " & dbString & "defaultsas.conature on (companymaster.conaturebuss = " & dbString & "defaultsas.conature.trnasid) where (companymaster.trnasid =" & pCompanyid & ");"
        Try

            ' Fills the DataTable directly; mysqlconn must not be Nothing, and Fill opens it if it
            ' is closed.
            Using mysqlcmd As New MySqlDataAdapter(sqlQuery, mysqlconn)
                mysqlcmd.Fill(sNatureCode)
            End Using
        Catch exp As Exception
            Exceptions(exp.Message, "GetCompanyNatureCode : Construction 2")
        End Try
        Return sNatureCode
    End Function


End Class
