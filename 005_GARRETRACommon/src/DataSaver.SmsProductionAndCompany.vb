' Inserts single rows into three MySQL tables, `smsfrm`, `yarnproduction` and `companymaster`, by
' building INSERT text from the live column list returned by _Services.GetSchema. Each function
' walks the schema rows twice in the same order, once for the column names and once for the
' values. Known columns take a parameter and the rest take GetDefaultColumnValue, so every column
' of the table gets a value. For the production and company tables, an id passed as 0 is replaced
' with the next number from GetMaxNo. Exceptions are shown in a message box and turn into a False
' return, and the schema DataTable is disposed in Finally on every path.
Imports System.Data
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports MySql.Data.MySqlClient


Partial Public Class DataSaver : Inherits DtaSaverDispose

    Public Function SaveSMSFormat(ByVal DTYPE As String, ByVal TEXT1 As String, ByVal DCOL As String, ByVal TEXT2 As String, ByVal LFEED As String, ByVal mysqlconn As MySqlConnection, ByVal iRows As Integer) As Boolean
        ' Inserts one SMS format row and returns the result of ExecuteQuery. When iRows is 1,
        ' existing rows for the same DTYPE are deleted first. Passing 1 for the first row of a set
        ' therefore replaces that set, while other values of iRows add to it.
        Dim Status As Boolean = False
        Dim Query As String = ""
        Dim Data As New DataTable()
        Dim FieldStr As String = ""
        Dim ValueStr As String = ""
        Try

            Data = _Services.GetSchema("smsfrm", mysqlconn.Database, mysqlconn).Tables(0)

            If iRows = 1 Then
                ' DTYPE is escaped with MySqlHelper.EscapeString, and a Nothing value becomes an
                ' empty string before it is quoted into the DELETE.
                Query = "delete from smsfrm where (DTYPE='" & MySqlHelper.EscapeString(If(DTYPE, "")) & "'); commit;"
                Dim sts As Boolean = _Services.ExecuteQuery(Query, True, mysqlconn)
                ' If the delete fails, the function returns False without inserting; the Finally
                ' block still disposes Data.
                If sts = False Then
                    Return Status
                End If
            End If
            Query = ""
            ValueStr = ""

            FieldStr = "insert into `smsfrm` ("
            For Each dr As DataRow In Data.Rows
                ' Column names are lowercased in the SQL, while the Select below compares them
                ' upper-cased; MySQL column names are not case-sensitive.
                FieldStr += "`" & dr("colname").ToString().ToLower() + "`,"
            Next
            ' Mid removes the trailing comma before the list is closed.
            FieldStr = Mid(FieldStr, 1, FieldStr.Length - 1) + ")"

            FieldStr += " values ("
            For Each dr As DataRow In Data.Rows
                Select Case dr("colname").ToString().ToUpper()
                    Case "DTYPE" : ValueStr += "" & GetValueToSave(dr("colname"), DTYPE, Data) & ","
                    Case "TEXT1" : ValueStr += "" & GetValueToSave(dr("colname"), TEXT1, Data) & ","
                    Case "DCOL" : ValueStr += "" & GetValueToSave(dr("colname"), DCOL, Data) & ","
                    Case "TEXT2" : ValueStr += "" & GetValueToSave(dr("colname"), TEXT2, Data) & ","
                    ' Only the exact text "YES" stores "1"; "yes", an empty string or any other
                    ' value stores "0".
                    Case "LFEED" : ValueStr += "" & GetValueToSave(dr("colname"), IIf(LFEED = "YES", "1", "0"), Data) & ","
                    Case Else : ValueStr += "" & GetDefaultColumnValue(dr("colname").ToString, Data) & ","
                End Select
            Next
            ' Drops the last comma, so "'A','B',1," becomes "'A','B',1", then closes the list and
            ' appends a commit.
            ValueStr = Mid(ValueStr, 1, ValueStr.Length - 1) + "); commit;"

            Query = FieldStr + vbCr + ValueStr

            Status = _Services.ExecuteQuery(Query, True, mysqlconn)

        Catch ex As Exception

            Status = False

            XtraMessageBox.Show("[DataSaver : SaveSMSFormat]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Data.Dispose()
        End Try

        Return Status
    End Function

    Public Function SaveProductionMaster(ByVal TRNASID As Integer, ByVal EDATE As Date, ByVal VOUCHER As Integer, ByVal SRNO As Integer, ByVal SHADENO As String,
                                         ByVal NETWT As Double, ByVal MACHINE As String, ByVal PARTYID As Integer, ByVal DANIERID As Integer, ByVal COLORID As Integer,
                                         ByVal COMPANYID As Integer, ByVal CHEASE As Double, ByVal mysqlconn As MySqlConnection) As Boolean
        ' Inserts one yarnproduction row from the given fields and returns the ExecuteQuery
        ' result, or False on any exception.
        Dim Status As Boolean = False
        Dim Query As String = ""
        Dim Data As New DataTable()
        Dim FieldStr As String = ""
        Dim ValueStr As String = ""
        Try

            Data = _Services.GetSchema("yarnproduction", mysqlconn.Database, mysqlconn).Tables(0)

            Query = ""
            ValueStr = ""

            ' A TRNASID of 0 asks GetMaxNo for a new id. The parameter is ByVal and the function
            ' returns only a Boolean, so the generated id is not passed back to the caller.
            If TRNASID = 0 Then TRNASID = _Services.GetMaxNo("yarnproduction", "TRNASID", "", mysqlconn)

            FieldStr = "insert into `yarnproduction` ("
            For Each dr As DataRow In Data.Rows
                FieldStr += "`" & dr("colname").ToString().ToLower() + "`,"
            Next
            FieldStr = Mid(FieldStr, 1, FieldStr.Length - 1) + ")"

            FieldStr += " values ("
            ' Every schema column is covered: named ones take their parameter and the rest take
            ' GetDefaultColumnValue. This keeps the values aligned with the column list built
            ' above.
            For Each dr As DataRow In Data.Rows
                Select Case dr("colname").ToString().ToUpper()
                    Case "TRNASID" : ValueStr += "" & GetValueToSave(dr("colname"), TRNASID, Data) & ","
                    Case "EDATE" : ValueStr += "" & GetValueToSave(dr("colname"), EDATE, Data) & ","
                    Case "VOUCHER" : ValueStr += "" & GetValueToSave(dr("colname"), VOUCHER, Data) & ","
                    Case "SRNO" : ValueStr += "" & GetValueToSave(dr("colname"), SRNO, Data) & ","
                    Case "SHADENO" : ValueStr += "" & GetValueToSave(dr("colname"), SHADENO, Data) & ","
                    Case "NETWT" : ValueStr += "" & GetValueToSave(dr("colname"), NETWT, Data) & ","
                    Case "MACHINE" : ValueStr += "" & GetValueToSave(dr("colname"), MACHINE, Data) & ","
                    Case "PARTYID" : ValueStr += "" & GetValueToSave(dr("colname"), PARTYID, Data) & ","
                    Case "DANIERID" : ValueStr += "" & GetValueToSave(dr("colname"), DANIERID, Data) & ","
                    Case "COLORID" : ValueStr += "" & GetValueToSave(dr("colname"), COLORID, Data) & ","
                    Case "COMPANYID" : ValueStr += "" & GetValueToSave(dr("colname"), COMPANYID, Data) & ","
                    Case "CHEASE" : ValueStr += "" & GetValueToSave(dr("colname"), CHEASE, Data) & ","
                    Case Else : ValueStr += "" & GetDefaultColumnValue(dr("colname").ToString, Data) & ","
                End Select
            Next
            ' Drops the trailing comma and closes the value list with ");".
            ValueStr = Mid(ValueStr, 1, ValueStr.Length - 1) + ");"

            Query = FieldStr + vbCr + ValueStr

            Status = _Services.ExecuteQuery(Query, True, mysqlconn)

        Catch ex As Exception

            Status = False

            XtraMessageBox.Show("[DataSaver : SaveCuttingData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Data.Dispose()
        End Try

        Return Status
    End Function

    Public Function SaveCompanyMaster(ByVal TRNASID As Integer, ByVal CONAME As String, ByVal COSHTNAME As Object, ByVal COTYPE As Integer,
          ByVal COSHOPNO As Object, ByVal COSTREETRD As Object, ByVal COOTHERS As Object, ByVal COCITYCODE As Object, ByVal COSTATE As Object,
          ByVal COPHONE As Object, ByVal CONATUREBUSS As Integer, ByVal COPAN As Object, ByVal COTAN As Object, ByVal COSTATETIN As Object,
          ByVal COCENTRALTIN As Object, ByVal COEXCISENO As Object, ByVal COAYEAR As Object, ByVal COPERSON As Object, ByVal COMOBILE As Object,
          ByVal COEMAIL As Object, ByVal FROMDT As Date, ByVal TODATE As Date, ByVal CITYNAME As Object, ByVal GROUPNAME As Object,
          ByVal CIN As Object, ByVal DECIMALS As Integer, ByVal MYSQLCONN As MySqlConnection) As Boolean
        ' Inserts one companymaster row and returns the result of ExecuteQuery. Before building
        ' the SQL, it fills in the period dates, the COAYEAR text and, when needed, the city code.
        Dim Status As Boolean = False
        Dim Query As String = ""
        Dim Data As New DataTable()
        Dim FieldStr As String = ""
        Dim ValueStr As String = ""
        Dim THEYEAR As String = ""
        Try
            ' When neither date is given, the period is derived from the database name. "garretra"
            ' is removed, the first four characters become the start year and the characters from
            ' the fifth onward the end year. For a database named garretra20232024, this gives
            ' "2023-2024", FROMDT 1 April 2023 and TODATE 31 March 2024.
            If FROMDT = Date.MinValue And TODATE = Date.MinValue Then
                THEYEAR = MYSQLCONN.Database.Replace("garretra", "")
                THEYEAR = Mid(THEYEAR, 1, 4) + "-" + Mid(THEYEAR, 5, 8)
                ' Date.Parse reads these strings with the current culture, so "31/03/..." parses
                ' only where the day comes first.
                FROMDT = Date.Parse("01/04/" + THEYEAR.Split("-")(0))
                TODATE = Date.Parse("31/03/" + THEYEAR.Split("-")(1))
            End If

            ' A blank COAYEAR is built from the two years, so FROMDT 2023-04-01 and TODATE
            ' 2024-03-31 give "2023-2024".
            If COAYEAR.ToString.Trim.Length = 0 Then
                COAYEAR = FROMDT.Year & "-" & TODATE.Year
            End If
            Data = _Services.GetSchema("companymaster", MYSQLCONN.Database, MYSQLCONN).Tables(0)

            Query = ""
            ValueStr = ""

            ' A TRNASID of 0 is replaced with the next number from GetMaxNo.
            If TRNASID = 0 Then TRNASID = _Services.GetMaxNo("companymaster", "TRNASID", "", MYSQLCONN)

            FieldStr = "insert into `companymaster` ("
            For Each dr As DataRow In Data.Rows
                FieldStr += "`" & dr("colname").ToString().ToLower() + "`,"
            Next
            FieldStr = Mid(FieldStr, 1, FieldStr.Length - 1) + ")"

            FieldStr += " values ("
            For Each dr As DataRow In Data.Rows
                Select Case dr("colname").ToString().ToUpper()
                    Case "TRNASID"
                        ValueStr += "" & GetValueToSave(dr("colname"), TRNASID, Data) & ","
                    Case "CONAME"
                        ValueStr += "" & GetValueToSave(dr("colname"), CONAME, Data) & ","
                    Case "COSHTNAME"
                        ValueStr += "" & GetValueToSave(dr("colname"), COSHTNAME, Data) & ","
                    Case "COTYPE"
                        ValueStr += "" & GetValueToSave(dr("colname"), COTYPE, Data) & ","
                    Case "COSHOPNO"
                        ValueStr += "" & GetValueToSave(dr("colname"), COSHOPNO, Data) & ","
                    Case "COSTREETRD"
                        ValueStr += "" & GetValueToSave(dr("colname"), COSTREETRD, Data) & ","
                    Case "COOTHERS"
                        ValueStr += "" & GetValueToSave(dr("colname"), COOTHERS, Data) & ","
                    Case "COCITYCODE"
                        ' A city code of 0 is looked up from CITYNAME through GetCityCode. This
                        ' runs only when the schema has a COCITYCODE column.
                        If COCITYCODE = 0 Then
                            COCITYCODE = GetCityCode(CITYNAME, MYSQLCONN)
                        End If
                        ValueStr += "" & GetValueToSave(dr("colname"), COCITYCODE, Data) & ","
                    Case "COSTATE"
                        ValueStr += "" & GetValueToSave(dr("colname"), COSTATE, Data) & ","
                    Case "COPHONE"
                        ValueStr += "" & GetValueToSave(dr("colname"), COPHONE, Data) & ","
                    Case "CONATUREBUSS"
                        ValueStr += "" & GetValueToSave(dr("colname"), CONATUREBUSS, Data) & ","
                    Case "COPAN"

                        ' A DBNull value is stored as a single space. Otherwise all spaces are
                        ' removed, so "AB 12 C" is saved as "AB12C".
                        If IsDBNull(COPAN) = False Then
                            ValueStr += "" & GetValueToSave(dr("colname"), COPAN.ToString.Replace(" ", ""), Data) & ","
                        Else
                            ValueStr += "" & GetValueToSave(dr("colname"), " ", Data) & ","
                        End If
                    Case "COTAN"
                        ' COTAN follows the same rule as COPAN above.
                        If IsDBNull(COTAN) = False Then
                            ValueStr += "" & GetValueToSave(dr("colname"), COTAN.ToString.Replace(" ", ""), Data) & ","
                        Else
                            ValueStr += "" & GetValueToSave(dr("colname"), " ", Data) & ","
                        End If
                    Case "COSTATETIN"
                        ValueStr += "" & GetValueToSave(dr("colname"), COSTATETIN, Data) & ","
                    Case "COCENTRALTIN"
                        ValueStr += "" & GetValueToSave(dr("colname"), COCENTRALTIN, Data) & ","
                    Case "COEXCISENO"
                        ValueStr += "" & GetValueToSave(dr("colname"), COEXCISENO, Data) & ","
                    Case "COAYEAR"
                        ValueStr += "" & GetValueToSave(dr("colname"), COAYEAR, Data) & ","
                    Case "COPERSON"
                        ValueStr += "" & GetValueToSave(dr("colname"), COPERSON, Data) & ","
                    Case "COMOBILE"
                        ValueStr += "" & GetValueToSave(dr("colname"), COMOBILE, Data) & ","
                    Case "COEMAIL"
                        ValueStr += "" & GetValueToSave(dr("colname"), COEMAIL, Data) & ","
                    Case "FROMDT"
                        ValueStr += "" & GetValueToSave(dr("colname"), FROMDT, Data) & ","
                    Case "TODATE"
                        ValueStr += "" & GetValueToSave(dr("colname"), TODATE, Data) & ","
                    Case "CITYNAME"
                        ValueStr += "" & GetValueToSave(dr("colname"), CITYNAME, Data) & ","
                    Case "GROUPNAME"
                        ValueStr += "" & GetValueToSave(dr("colname"), GROUPNAME, Data) & ","


                    Case "CIN"
                        ValueStr += "" & GetValueToSave(dr("colname"), CIN, Data) & ","

                    Case "DECIMALS"
                        ValueStr += "" & GetValueToSave(dr("colname"), DECIMALS, Data) & ","

                    Case Else : ValueStr += "" & GetDefaultColumnValue(dr("colname").ToString, Data) & ","
                End Select
            Next
            ' Drops the last comma, closes the list and appends a commit to the same statement
            ' text.
            ValueStr = Mid(ValueStr, 1, ValueStr.Length - 1) + "); commit;"

            Query = FieldStr + vbCr + ValueStr
            Status = _Services.ExecuteQuery(Query, True, MYSQLCONN)

        Catch ex As Exception
            ' Any exception, from the date parsing onward, returns False after the message is
            ' shown.
            Status = False
            XtraMessageBox.Show("[DataSaver : SaveCompanyMaster]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Data.Dispose()
        End Try

        Return Status
    End Function

End Class
