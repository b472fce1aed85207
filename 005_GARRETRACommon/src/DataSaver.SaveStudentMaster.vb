' Inserts one student record by building a MySQL INSERT statement whose column list is read at run
' time from the `student` table's schema rather than fixed in code. Each schema column is matched
' by name to one of the method's parameters, and unmatched columns get a default value. The column
' list and the value list come from two passes over the same schema rows, so they stay in the same
' order. The caller gets back the key written into the trnasid column, or 0 when anything fails.
Imports System
Imports System.Xml.Serialization
Imports GARRETRA.Core
Imports System.Security
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors.DXErrorProvider
Imports sysmanage
Imports RaldaDor
Imports notificationDll
Imports System.Drawing.Printing
Imports GARRETRA.Validator.Interface
Imports MySql.Data.MySqlClient

Partial Public Class DataSaver
    Inherits DtaSaverDispose

    ''' <summary>
    ''' Returns the trnasid key used for the new row on success and 0 on any failure. Because
    ''' columns are driven by the schema, a new table column needs no change here unless it must
    ''' take a caller-supplied value, in which case it needs its own Case below.
    ''' </summary>
    Public Function SaveStudentMaster(ByVal CODE As String, ByVal GR_NO As Integer, _
                                      ByVal GENDER As String, ByVal ST_NAME As String, _
                                      ByVal SURNAME As String, ByVal FATHR_NAME As String, _
                                      ByVal MOTHR_NAME As String, ByVal GURDN_NAME As String, _
                                      ByVal RELATION As String, ByVal ADD1 As String, _
                                      ByVal ADD2 As String, ByVal CITY As String, _
                                      ByVal PHONE As String, ByVal MOB As String, _
                                      ByVal MOTHR_TNG As String, ByVal DATE_O_BRT As String, _
                                      ByVal PLACE_BRTH As String, ByVal RELIGION As String, _
                                      ByVal CASTE As String, ByVal SUB_CASTE As String, _
                                      ByVal FR_OCCUPTN As String, ByVal FR_QUALFCN As String, _
                                      ByVal MTR_QUALFC As String, ByVal MTR_OCCUPTN As String, _
                                      ByVal ADMN_STRD As String, ByVal LST_SCHL As String, _
                                      ByVal DATE_O_ADM As String, ByVal ROLL_NO As String, _
                                      ByVal PR_STD As String, ByVal DIVISION As String, _
                                      ByVal ACGROUP As String, _
                                      ByVal EMAIL As String, ByVal VH_TYPE As String, _
                                      ByVal mysqlConn As MySqlConnection) As Integer

        ' Holds the key for the new row, and doubles as the return value, so every failure path
        ' resets it to 0.
        Dim mkey As Integer = 0
        Dim sqlstr As String = ""
        Dim dt As New DataTable

        Dim dataValues As String = ""
        Dim SaveFieldNames As String = ""

        Try
            ' The schema rows must expose a "colname" field, since both loops below read column
            ' names from it.
            dt = _Services.GetSchema("student", mysqlConn.Database, mysqlConn).Tables(0)
            ' Computed before the statement is built, so the same number is written into the row
            ' and returned to the caller.
            mkey = CInt(_Services.GetMaxNo("student", "trnasid", "", mysqlConn))
            sqlstr = ""
            dataValues = ""
            ' Column names are wrapped in backticks so that names clashing with MySQL keywords
            ' still parse.
            SaveFieldNames = "insert into `student` ("

            For Each drow As DataRow In dt.Rows
                SaveFieldNames &= "`" & (drow.Item("colname").ToString().ToLower) & "`,"
            Next
            ' Drops the trailing comma left by the loop. For example, columns trnasid, code and
            ' gr_no give "insert into `student` (`trnasid`,`code`,`gr_no`) values (".
            SaveFieldNames = Mid(SaveFieldNames, 1, SaveFieldNames.Length - 1) & ") values ("

            ' Walks the schema rows in the same order as the loop above, which keeps each value in
            ' the same position as its column.
            For Each dr As DataRow In dt.Rows
                ' Names are upper-cased before matching, so schema names in any letter case still
                ' reach the right Case.
                Select Case dr.Item("colname").ToString().ToUpper
                    Case "TRNASID"
                        ' The trnasid column gets the key from GetMaxNo, not a caller value. The
                        ' table is passed along with each value so GetValueToSave can format it
                        ' for that column.
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), mkey, dt) & ","
                    Case "CODE"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), CODE, dt) & ","
                    Case "GR_NO"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), GR_NO, dt) & ","
                    Case "GENDER"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), GENDER, dt) & ","
                    Case "ST_NAME"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), ST_NAME, dt) & ","
                    Case "SURNAME"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), SURNAME, dt) & ","
                    Case "FATHR_NAME"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), FATHR_NAME, dt) & ","
                    Case "MOTHR_NAME"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), MOTHR_NAME, dt) & ","
                    Case "GURDN_NAME"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), GURDN_NAME, dt) & ","
                    Case "RELATION"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), RELATION, dt) & ","
                    Case "ADD1"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), ADD1, dt) & ","
                    Case "ADD2"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), ADD2, dt) & ","
                    Case "CITY"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), CITY, dt) & ","
                    Case "PHONE"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), PHONE, dt) & ","
                    Case "MOB"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), MOB, dt) & ","
                    Case "MOTHR_TNG"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), MOTHR_TNG, dt) & ","
                    Case "DATE_O_BRT"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), DATE_O_BRT, dt) & ","
                    Case "PLACE_BRTH"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), PLACE_BRTH, dt) & ","
                    Case "RELIGION"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), RELIGION, dt) & ","
                    Case "CASTE"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), CASTE, dt) & ","
                    Case "SUB_CASTE"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), SUB_CASTE, dt) & ","
                    Case "FR_OCCUPTN"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), FR_OCCUPTN, dt) & ","
                    Case "FR_QUALFCN"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), FR_QUALFCN, dt) & ","
                    Case "MTR_QUALFC"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), MTR_QUALFC, dt) & ","
                    Case "MTR_OCCUPTN"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), MTR_OCCUPTN, dt) & ","
                    Case "ADMN_STRD"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), ADMN_STRD, dt) & ","
                    Case "LST_SCHL"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), LST_SCHL, dt) & ","
                    Case "DATE_O_ADM"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), DATE_O_ADM, dt) & ","
                    Case "ROLL_NO"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), ROLL_NO, dt) & ","
                    Case "PR_STD"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), PR_STD, dt) & ","
                    Case "DIVISION"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), DIVISION, dt) & ","
                    Case "ACTYPEGRPID"
                        ' This is the only column not named after its parameter. The caller passes
                        ' the group as ACGROUP, and GetAccountGroupID turns it into the value
                        ' stored here, using the same connection.
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), GetAccountGroupID(ACGROUP, mysqlConn), dt) & ","
                    Case "VH_TYPE"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), VH_TYPE, dt) & ","
                    Case "EMAIL"
                        dataValues &= GetValueToSave(CStr(dr.Item("colname")), EMAIL, dt) & ","
                    Case Else
                        ' Any column without a Case, including ones added to the table later, gets
                        ' whatever GetDefaultColumnValue returns for it. The insert therefore
                        ' still supplies a value for every column.
                        dataValues &= GetDefaultColumnValue(dr.Item("colname").ToString, dt) & ","
                End Select
            Next
            ' Strips the last comma and appends a commit, so the string sent holds two statements.
            ' If the schema returned no rows, dataValues is empty, Mid is called with length -1
            ' and throws, and the Catch returns 0.
            dataValues = Mid(dataValues, 1, dataValues.Length - 1) & "); commit;"
            ' The vbCr only separates the column list from the values in the text, and MySQL
            ' treats it as whitespace.
            sqlstr = SaveFieldNames & vbCr & dataValues
            ' A False result from ExecuteQuery is not an exception, so it is turned into the 0
            ' failure return here.
            If _Services.ExecuteQuery(sqlstr, True, mysqlConn) = False Then
                mkey = 0
            End If
        Catch ex As Exception
            ' Failures from the schema read, the key lookup, value formatting or execution all end
            ' here. The user sees the exception text in a message box, and the caller only sees 0.
            mkey = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveSchedule]" & vbNewLine & ex.Message,
                                                            My.Application.Info.Title,
                                                       MessageBoxButtons.OK,
                                                       MessageBoxIcon.Error)
        Finally
            ' Disposes the schema table whether or not the insert succeeded.
            dt.Dispose()
        End Try
        ' Callers should treat 0 as "not saved", since every failure path sets mkey to 0 before
        ' reaching this line.
        Return mkey
    End Function

 End Class
