' Saves add/less master, company-list and patient-card rows with an INSERT whose columns come from
' the live table schema, in schema order. Each method reads the columns with _Services.GetSchema
' and writes the field list. It fills known columns through GetValueToSave and the rest through
' GetDefaultColumnValue, then runs the batch with a trailing COMMIT. The add/less and patient-card
' saves treat a non-zero id as an edit: they delete the existing row, insert under the same id,
' and return that id, or 0 on failure. The company-list save switches the shared connection to
' another database and restores it afterwards.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Partial Public Class DataSaver 
    Inherits DtaSaverDispose
    ''' <summary>
    ''' Returns the saved TRNASID, or 0 when the insert fails or an exception is caught. Passing 0
    ''' creates a new row.
    ''' </summary>
    Public Function SaveAddLessMaster(ByVal TRNASID As Integer, ByVal ALDESCPTN As Object, ByVal RATEAMOUNT As Double,
                                  ByVal ALOUTPUT As Object, ByVal ALBEHAVIOR As Object, ByVal ACTRNASID As Object, ByVal ALFORMULA As Object, ByVal ALSOURCEVAL As Object,
                                  ByVal ALACPOSTING As String, ByVal ALCALWITHBILLAMT As String, ByVal mysqlconn As MySqlConnection, ByVal ALREMARK As String, ByVal RNDMODE As String, ByVal RMDDESML As Integer) As Long
        Dim sqlstr As String = ""
        Dim tmptbl As New DataTable
        Dim QryFields As String = ""
        Dim QryValues As String = ""
        Dim QryCreated As String = ""
        Try
            tmptbl = _Services.GetSchema("addless_master", mysqlconn.Database, mysqlconn).Tables(0)
            sqlstr = ""
            QryFields = ""
            QryValues = ""
            ' An edit deletes the old row and commits that by itself, ahead of the insert, so the
            ' same id can be reused below.
            If TRNASID > 0 Then _Services.ExecuteQuery("delete from addless_master where (trnasid=" & TRNASID & "); commit;", True, mysqlconn)
            If TRNASID = 0 Then TRNASID = _Services.GetMaxNo("addless_master", "TRNASID", "", mysqlconn)
            ' Assigning to the function name sets the return value early; the failure branches
            ' below reset it to 0.
            SaveAddLessMaster = TRNASID
            QryCreated = "insert into `addless_master` ("
            Dim dr As DataRow
            For Each dr In tmptbl.Rows
                QryCreated += "`" & dr!colname.ToString.ToLower & "`,"
            Next
            QryCreated = Mid(QryCreated, 1, QryCreated.Length - 1) & ") values ("
            For Each dr In tmptbl.Rows
                Select Case dr!colname.ToString.ToUpper
                    Case "TRNASID"
                        QryValues += GetValueToSave(dr!colname, TRNASID, tmptbl) & ","
                    Case "ALDESCPTN"
                        QryValues += GetValueToSave(dr!colname, ALDESCPTN, tmptbl) & ","
                    Case "RATEAMOUNT"
                        QryValues += GetValueToSave(dr!colname, RATEAMOUNT, tmptbl) & ","
                    Case "ALOUTPUT"
                        QryValues += GetValueToSave(dr!colname, ALOUTPUT, tmptbl) & ","
                    Case "ALBEHAVIOR"
                        QryValues += GetValueToSave(dr!colname, ALBEHAVIOR, tmptbl) & ","
                    Case "ACTRNASID"
                        QryValues += GetValueToSave(dr!colname, ACTRNASID, tmptbl) & ","
                    Case "ALFORMULA"
                        QryValues += GetValueToSave(dr!colname, ALFORMULA, tmptbl) & ","
                    Case "ALSOURCEVAL"
                        QryValues += GetValueToSave(dr!colname, ALSOURCEVAL, tmptbl) & ","
                    Case "ALACPOSTING"
                        QryValues += GetValueToSave(dr!colname, ALACPOSTING, tmptbl) & ","
                    Case "ALCALWITHBILLAMT"
                        QryValues += GetValueToSave(dr!colname, ALCALWITHBILLAMT, tmptbl) & ","
                    Case "ALREMARK"
                        QryValues += GetValueToSave(dr!colname, ALREMARK, tmptbl) & ","
                    Case "RNDMODE"
                        QryValues += GetValueToSave(dr!colname, RNDMODE, tmptbl) & ","
                    Case "RMDDESML"
                        QryValues += GetValueToSave(dr!colname, RMDDESML, tmptbl) & ","
                    Case Else
                        QryValues += GetDefaultColumnValue(dr!colname.ToString, tmptbl) & ","
                End Select
            Next

            ' Drops the last comma, closes the tuple and appends COMMIT. A CR separates this from
            ' the field list on the next line.
            QryValues = Mid(QryValues, 1, QryValues.Length - 1) & "); commit;"
            sqlstr = QryCreated & vbCr & QryValues

            If _Services.ExecuteQuery(sqlstr, True, mysqlconn) = False Then
                SaveAddLessMaster = 0
            End If
        Catch ex As Exception
            SaveAddLessMaster = 0
            XtraMessageBox.Show("[DataSaver : SaveAddLessMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tmptbl.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Registers a company in the existedcompanyinfo table of the defaultsas database and returns
    ''' whether the insert ran. The row gets a new TRNASID and records the database the connection
    ''' was on when the method was called.
    ''' </summary>
    Public Function SaveDefaultCompanyLister(ByVal CONAME As String, ByVal COSHTNAME As String, ByVal COID As Integer,
                                      ByVal COAYEAR As String, ByVal PANNO As String, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim sqlstr As String = ""
        Dim tmptbl As New DataTable
        Dim QryFields As String = ""
        Dim QryValues As String = ""
        Dim QryCreated As String = ""
        Dim currtrnasid As Integer = 0
        ' Captured before the switch so it can both fill DATABASENME and be restored in Finally.
        Dim currdb As String = mysqlconn.Database
        Try
            ' Changes the database for the whole connection. Anything else using this connection
            ' sees defaultsas until Finally runs.
            mysqlconn.ChangeDatabase("defaultsas")

            tmptbl = _Services.GetSchema("existedcompanyinfo", mysqlconn.Database, mysqlconn).Tables(0)
            sqlstr = ""
            QryFields = ""
            QryValues = ""
            ' GetMaxNo runs after the switch, so the id comes from the defaultsas copy of the
            ' table.
            currtrnasid = _Services.GetMaxNo("existedcompanyinfo", "TRNASID", "", mysqlconn)
            QryCreated = "insert into `existedcompanyinfo` ("
            Dim dr As DataRow
            For Each dr In tmptbl.Rows
                QryCreated += "`" & dr!colname.ToString.ToLower & "`,"
            Next
            QryCreated = Mid(QryCreated, 1, QryCreated.Length - 1) & ") values ("
            For Each dr In tmptbl.Rows
                Select Case dr!colname.ToString.ToUpper
                    Case "TRNASID"
                        QryValues += GetValueToSave(dr!colname, currtrnasid, tmptbl) & ","
                    Case "CONAME"
                        QryValues += GetValueToSave(dr!colname, CONAME, tmptbl) & ","
                    Case "COSHTNAME"
                        QryValues += GetValueToSave(dr!colname, COSHTNAME, tmptbl) & ","
                    Case "COID"
                        QryValues += GetValueToSave(dr!colname, COID, tmptbl) & ","
                    Case "COAYEAR"
                        QryValues += GetValueToSave(dr!colname, COAYEAR, tmptbl) & ","
                    Case "DATABASENME"
                        QryValues += GetValueToSave(dr!colname, currdb, tmptbl) & ","
                    Case "PANNO"
                        QryValues += GetValueToSave(dr!colname, PANNO, tmptbl) & ","
                    Case Else
                        QryValues += GetDefaultColumnValue(dr!colname.ToString, tmptbl) & ","
                End Select
            Next

            QryValues = Mid(QryValues, 1, QryValues.Length - 1) & "); commit;"
            sqlstr = QryCreated & vbCr & QryValues

            SaveDefaultCompanyLister = _Services.ExecuteQuery(sqlstr, True, mysqlconn)
        Catch ex As Exception
            SaveDefaultCompanyLister = False
            XtraMessageBox.Show("[DataSaver : SaveDefaultCompanyLister]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs on success, failure and exception alike, putting the connection back on the
            ' caller's database.
            mysqlconn.ChangeDatabase(currdb)
            tmptbl.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Saves a patient card and returns its TRNASID, or 0 on failure. A non-zero TRNASID replaces
    ''' that card: the old row is deleted through _commonfnc.ExecuteQry and the new one is inserted
    ''' under the same id.
    ''' </summary>
    Public Function SavePatientCard(ByVal TRNASID As Integer, ByVal CDNO As String, ByVal CDDT As String, ByVal DOCID As Integer, ByVal PATIENT As String,
    ByVal ADD1 As String, ByVal AGE As Double, ByVal GENDER As String, ByVal AMOUNT As Double, ByVal COID As Integer, ByVal BOOKID As Integer, ByVal USERID As Integer,
    ByVal PCASENO As String, ByVal PCDT As String, ByVal VALDAYS As Integer, ByVal ETYPES As String, ByVal CANCEL As String, ByVal FOC As String,
            ByVal MOBILE As String, ByVal SELF_DOC As String, ByVal PCDAYCNT As Integer, ByVal mysqlconn As MySqlConnection) As Long
        Dim sqlstr As String = ""
        Dim tmptbl As New DataTable
        Dim QryValues As String = ""
        Dim QryCreated As String = ""
        Try

            If TRNASID <> 0 Then
                sqlstr = "delete from pcard where (trnasid=" & TRNASID & ");commit;"
                If _commonfnc.ExecuteQry(sqlstr, mysqlconn) = False Then
                    TRNASID = 0
                    ' Leaves the Try block at once. There is no Finally here, so the method
                    ' returns 0 without inserting.
                    Exit Try
                End If
            Else
                ' New cards get their id here; the schema is read only after the id is settled.
                TRNASID = _Services.GetMaxNo("pcard", "trnasid", "", mysqlconn)
            End If
            tmptbl = _Services.GetSchema("pcard", mysqlconn.Database, mysqlconn).Tables(0)
            QryCreated = "insert into `pcard` ("
            Dim dr As DataRow
            For Each dr In tmptbl.Rows
                QryCreated += "`" & dr!colname.ToString.ToLower & "`,"
            Next
            QryCreated = Mid(QryCreated, 1, QryCreated.Length - 1) & ") values ("

            For Each dr In tmptbl.Rows
                Select Case dr!colname.ToString.ToUpper
                    Case "TRNASID"
                        QryValues += GetValueToSave(dr!colname, TRNASID, tmptbl) & ","
                    Case "CDNO"
                        QryValues += GetValueToSave(dr!colname, CDNO.Trim, tmptbl) & ","
                    Case "CDDT"
                        QryValues += GetValueToSave(dr!colname, CDDT, tmptbl) & ","
                    Case "DOCID"
                        QryValues += GetValueToSave(dr!colname, DOCID, tmptbl) & ","
                    Case "PATIENT"
                        ' Patient name and address are stored trimmed and upper-cased. A Nothing
                        ' value for these or the other trimmed strings throws, and the method
                        ' returns 0.
                        QryValues += GetValueToSave(dr!colname, PATIENT.Trim.ToUpper, tmptbl) & ","
                    Case "ADD1"
                        QryValues += GetValueToSave(dr!colname, ADD1.Trim.ToUpper, tmptbl) & ","
                    Case "AGE"
                        QryValues += GetValueToSave(dr!colname, AGE, tmptbl) & ","
                    Case "GENDER"
                        QryValues += GetValueToSave(dr!colname, GENDER, tmptbl) & ","
                    Case "AMOUNT"
                        QryValues += GetValueToSave(dr!colname, AMOUNT, tmptbl) & ","
                    Case "COID"
                        QryValues += GetValueToSave(dr!colname, COID, tmptbl) & ","
                    Case "BOOKID"
                        QryValues += GetValueToSave(dr!colname, BOOKID, tmptbl) & ","
                    Case "USERID"
                        QryValues += GetValueToSave(dr!colname, USERID, tmptbl) & ","
                    Case "PCASENO"
                        QryValues += GetValueToSave(dr!colname, PCASENO.Trim, tmptbl) & ","
                    Case "PCDT"
                        ' A blank PCDT, or one IsDate rejects, is replaced by the card date CDDT.
                        If PCDT.Trim.Length = 0 Then
                            QryValues += GetValueToSave(dr!colname, CDDT, tmptbl) & ","
                        Else
                            If IsDate(PCDT) = False Then
                                QryValues += GetValueToSave(dr!colname, CDDT, tmptbl) & ","
                            Else
                                QryValues += GetValueToSave(dr!colname, PCDT, tmptbl) & ","
                            End If
                        End If
                    Case "VALDAYS"
                        QryValues += GetValueToSave(dr!colname, VALDAYS, tmptbl) & ","
                    Case "TODATE"
                        ' TODATE is CDDT plus VALDAYS days: with VALDAYS 30 it falls 30 days after
                        ' the card date, and VALDAYS 0 gives the card date itself. Date.Parse
                        ' throws on a CDDT it can't read, and the method then returns 0.
                        QryValues += GetValueToSave(dr!colname, DateAdd(DateInterval.Day, VALDAYS, Date.Parse(CDDT)), tmptbl) & ","
                    Case "ETYPES"
                        QryValues += GetValueToSave(dr!colname, ETYPES, tmptbl) & ","
                    Case "CANCEL"
                        QryValues += GetValueToSave(dr!colname, CANCEL, tmptbl) & ","
                    Case "PSRNO"
                        ' Each saved card gets PSRNO 1, including replaced cards.
                        QryValues += GetValueToSave(dr!colname, 1, tmptbl) & ","
                    Case "FOC"
                        QryValues += GetValueToSave(dr!colname, FOC, tmptbl) & ","
                    Case "MOBILE"
                        QryValues += GetValueToSave(dr!colname, MOBILE, tmptbl) & ","
                    Case "SELF_DOC"
                        QryValues += GetValueToSave(dr!colname, SELF_DOC.Trim, tmptbl) & ","
                    Case "PCDAYCNT"
                        QryValues += GetValueToSave(dr!colname, PCDAYCNT, tmptbl) & ","
                    Case Else
                        QryValues += GetDefaultColumnValue(dr!colname.ToString, tmptbl) & ","
                End Select
            Next

            ' Closes the same way as the other saves: the trailing comma is dropped, the tuple is
            ' closed and COMMIT is appended.
            QryValues = Mid(QryValues, 1, QryValues.Length - 1) & ("); commit;")
            sqlstr = QryCreated & vbCr & QryValues
            ' A failed insert makes the method return 0, edits included.
            If _Services.ExecuteQuery(sqlstr, True, mysqlconn) = False Then
                TRNASID = 0
            End If
        Catch ex As Exception
            TRNASID = 0
            XtraMessageBox.Show("[DataSaver : SavePatientCard]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return TRNASID
    End Function


End Class
