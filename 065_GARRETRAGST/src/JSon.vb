' Moves GST return data between JSON files, a MySQL staging schema and outgoing e-invoice request
' bodies. SerializeGSTR1JSon reads a downloaded return file and checks its gstin against the
' company's. It then walks one section party by party, document by document and item by item, and
' hands each flat line to SaveDataJSon, which writes one row into defaultsas.gstr1_json.
' GetGSTR1JSonData reads the staged rows back, GetGSTR2Data filters bills through the GSTR2_BILL
' stored procedure, and SavePrintableData fills defaultsas.gstr1_json_print one row per call.
' GenerateEInvoiceJSonString assembles an e-invoice body by string concatenation, escaping
' selected text through JsonText, and every method reports errors in a message box instead of
' rethrowing them.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.JsonTextReader

''' <summary>
''' Holds no fields; every method creates its own helper objects, so calls share state only through
''' the database tables and the connection passed in.
''' </summary>
Public Class JSon


#Region "Import JSon File Data"
    ''' <summary>
    ''' Imports one section of a GSTR1 JSON file into defaultsas.gstr1_json. Lower-cased, DataOf is
    ''' the JSON key read; when it equals B2B after trimming and upper-casing, each party's
    ''' documents come from inv, otherwise from nt. period and gstin are returned ByRef from the
    ''' file's fp and gstin keys. DeleteInsert True empties the staging table first, False appends
    ''' to it. schemaTable drives the column list of every insert made by SaveDataJSon.
    ''' </summary>
    Public Function SerializeGSTR1JSon(ByVal schemaTable As DataTable, ByVal JSonfile As String, DataOf As String, ByVal coid As Integer, ByVal mySqlConn As MySql.Data.MySqlClient.MySqlConnection, ByRef period As String, ByRef gstin As String, Optional ByVal pBar As DevExpress.XtraEditors.ProgressBarControl = Nothing, Optional DeleteInsert As Boolean = True) As Boolean
        Dim xRetValue As Boolean = False
        Dim xComFunc As New GARRETRA.Common.comfunc
        Dim sr As System.IO.StreamReader = Nothing
        Dim oJsonTextReader As JsonTextReader = Nothing

        Dim jsObject As Linq.JObject
        Dim jsArray As Linq.JArray

        Dim ctin As String = ""
        Dim party As String = ""
        Dim idt As String = ""
        Dim inum As String = ""
        Dim txval As Double = 0
        Dim rt As Double = 0
        Dim iamt As Double = 0
        Dim camt As Double = 0
        Dim samt As Double = 0
        Dim csamt As Double = 0
        Dim val As Double = 0

        Dim rchrg As String = ""
        Dim nt_num As String = ""
        Dim rsn As String = ""
        Dim nt_dt As String = ""
        Dim ntty As String = ""

        Dim chksum As String = ""
        ' Section key for the JSON lookup, e.g. DataOf "B2B" reads the "b2b" array.
        Dim dataof1 = DataOf.ToLower : If dataof1 Is Nothing Then dataof1 = ""
        If dataof1 Is Nothing Then
            dataof1 = ""
        End If
        Dim firstChildContents As Linq.JToken
        Dim firstChildArray As Linq.JArray

        Dim secondChildContents As Linq.JToken

        Dim thirdChildArray As Linq.JArray
        Dim thirdChildContents As Linq.JToken

        Dim gstinToken As Linq.JToken
        Dim companyGstin As String = ""

        Dim dtCompanyData As New DataTable
        Try
            ' Runs before the file is opened, so the staging table is already empty even if the
            ' file then fails to parse or belongs to another GSTIN.
            If DeleteInsert = True Then
                xComFunc.ExecuteQry("delete from defaultsas.gstr1_JSon; commit;", mySqlConn)
            End If
            sr = New IO.StreamReader(JSonfile)
            oJsonTextReader = New JsonTextReader(sr)
            ' ReadFrom loads the first JSON value of the file into memory; the assignment needs it
            ' to be an object, otherwise the conversion fails and the Catch reports it.
            oJsonTextReader.SupportMultipleContent = True
            jsObject = Linq.JToken.ReadFrom(oJsonTextReader)

            gstinToken = jsObject.SelectToken("gstin")
            ' period and gstin are written back to the caller before the GSTIN check, so the
            ' caller receives them even when the import is refused.
            period = CStr(jsObject.SelectToken("fp"))
            gstin = gstinToken.ToString.ToUpper.Trim

            ' Both sides are upper-cased and trimmed, so case or stray spaces in either source do
            ' not cause a mismatch. dtCompanyData is used only in the mismatch message, to name
            ' the company that owns the file's GSTIN.
            companyGstin = xComFunc.GetCompanyGSTIN(coid, mySqlConn).ToUpper.Trim
            dtCompanyData = xComFunc.GetCompanyDataFromGSTIN(gstin, mySqlConn)
            If gstin = companyGstin Then
                ' Re-parsing the section's text gives a standalone array of party entries; if the
                ' section key is absent SelectToken returns Nothing and the call fails into the
                ' Catch.
                jsArray = Linq.JArray.Parse(jsObject.SelectToken(dataof1).ToString())
                ' The bar's maximum is the number of party entries; it advances once for each
                ' entry that has documents.
                If IsNothing(pBar) = False Then
                    pBar.Properties.Maximum = jsArray.Count
                    pBar.EditValue = 0
                End If
                For i = 0 To jsArray.Count - 1
                    ' Looks the current entry up again by its ctin with a JSONPath filter; ctin
                    ' values must be unique in the section, because SelectToken raises an error
                    ' when the filter matches more than one element.
                    firstChildContents = jsArray.SelectToken("[?(@.ctin=='" & jsArray(i)("ctin").ToString & "')]")

                    ' Any DataOf other than B2B is treated as a note section whose documents sit
                    ' under nt; the same test later picks which document fields are read.
                    If DataOf.Trim.ToUpper = "B2B" Then
                        firstChildArray = Linq.JArray.Parse(firstChildContents.SelectToken("inv").ToString())
                    Else
                        firstChildArray = Linq.JArray.Parse(firstChildContents.SelectToken("nt").ToString())
                    End If
                    ' A party with an empty document list only gets a message box; the progress
                    ' bar and xRetValue are left as they are.
                    If firstChildArray.Count > 0 Then
                        For j = 0 To firstChildArray.Count - 1
                            secondChildContents = firstChildArray(j)("itms")
                            ' Each document's itms array is re-parsed into its own JArray of item
                            ' entries.
                            thirdChildArray = Linq.JArray.Parse(secondChildContents.SelectToken("").ToString())

                            For k = 0 To thirdChildArray.Count - 1
                                thirdChildContents = thirdChildArray(k)("itm_det")
                                ' Only items whose itm_det is a JSON object are saved; any other
                                ' shape is skipped without notice.
                                If thirdChildContents.Type = Linq.JTokenType.Object Then

                                    ' Document-level values are re-read for every item, so a
                                    ' document with three rated items yields three rows that share
                                    ' ctin, inum, idt, val and chksum but each carry their own
                                    ' txval and rt.
                                    ctin = CStr(jsArray(i)("ctin"))
                                    val = CDbl(firstChildArray(j)("val"))
                                    idt = CStr(firstChildArray(j)("idt"))
                                    inum = CStr(firstChildArray(j)("inum"))

                                    txval = CDbl(thirdChildContents("txval"))
                                    rt = CDbl(thirdChildContents("rt"))

                                    chksum = CStr(firstChildArray(j)("chksum"))

                                    ' The two field sets never mix: the variables start empty and
                                    ' DataOf is fixed for the call, so B2B rows carry empty note
                                    ' fields and note rows carry an empty rchrg.
                                    If DataOf.Trim.ToUpper = "B2B" Then
                                        rchrg = CStr(firstChildArray(j)("rchrg"))
                                    Else
                                        nt_num = CStr(firstChildArray(j)("nt_num"))
                                        rsn = CStr(firstChildArray(j)("rsn"))
                                        nt_dt = CStr(firstChildArray(j)("nt_dt"))
                                        ntty = CStr(firstChildArray(j)("ntty"))
                                    End If

                                    ' The JObject indexer yields Nothing for an absent key, so a
                                    ' missing tax amount is stored as 0; for example, a line with
                                    ' camt and samt but no iamt is saved with iamt 0.
                                    If IsNothing(thirdChildContents("iamt")) = False Then
                                        iamt = CDbl(thirdChildContents("iamt"))
                                    Else
                                        iamt = 0
                                    End If

                                    If IsNothing(thirdChildContents("camt")) = False Then
                                        camt = CDbl(thirdChildContents("camt"))
                                    Else
                                        camt = 0
                                    End If

                                    If IsNothing(thirdChildContents("samt")) = False Then
                                        samt = CDbl(thirdChildContents("samt"))
                                    Else
                                        samt = 0
                                    End If

                                    If IsNothing(thirdChildContents("csamt")) = False Then
                                        csamt = CDbl(thirdChildContents("csamt"))
                                    Else
                                        csamt = 0
                                    End If

                                    ' The party name is looked up by ctin for every item line, not
                                    ' once per party.
                                    party = xComFunc.GetPartyNameFromGSTIN(ctin, mySqlConn)
                                    ' A failed insert jumps to Salida and stops the import; the
                                    ' Finally block still runs first, and rows inserted before the
                                    ' failure stay in the table.
                                    If SaveDataJSon(schemaTable, ctin, party, idt, inum, txval, rt, iamt, camt, samt, csamt, val, rchrg, nt_num, rsn, nt_dt, ntty, chksum, mySqlConn, xComFunc) = False Then
                                        GoTo Salida
                                    End If
                                    ' Lets the form repaint and respond to input while a long file
                                    ' is being imported.
                                    Application.DoEvents()
                                End If
                            Next
                        Next

                        If IsNothing(pBar) = False Then
                            pBar.PerformStep()
                            Application.DoEvents()
                        End If
                        xRetValue = True
                    Else
                        DevExpress.XtraEditors.XtraMessageBox.Show("There is no data of " & DataOf & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Next
            Else
                ' On a mismatch nothing is inserted; the message names the company whose GSTIN
                ' matches the file when such a company is found.
                Dim errStr = ""
                If dtCompanyData.Rows.Count > 0 Then
                    errStr = "GSTIN not matching between company data and JSon Data." & vbCrLf & "Your referred JSon data belongs to " & dtCompanyData.Rows(0)("coname") & " [" & gstin & "]"
                Else
                    errStr = "GSTIN not matching between company data and JSon Data. Check GSTIN of the Company."
                End If
                DevExpress.XtraEditors.XtraMessageBox.Show(errStr, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                xRetValue = False
            End If
        Catch ex As Exception
            xRetValue = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[JSon:SerializeGSTR1JSon]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Cleanup runs on success, on failure and on the GoTo exit alike, and finally resets
            ' the progress bar to 0.
            If IsNothing(sr) = False Then
                sr.Close()
                sr.Dispose()
            End If
            If IsNothing(oJsonTextReader) = False Then
                oJsonTextReader.Close()
                oJsonTextReader = Nothing
            End If
            If IsNothing(dtCompanyData) = False Then
                dtCompanyData.Dispose()
            End If
            jsObject = Nothing
            jsArray = Nothing
            firstChildContents = Nothing
            firstChildArray = Nothing
            secondChildContents = Nothing
            thirdChildArray = Nothing
            thirdChildContents = Nothing
            gstinToken = Nothing
            xComFunc = Nothing

            If IsNothing(pBar) = False Then pBar.EditValue = 0
        End Try
Salida:
        Return xRetValue
    End Function
    ''' <summary>
    ''' Builds and runs one INSERT for a single item line. The column list and the value list come
    ''' from two passes over the same schemaTable rows, so their order matches; each colname must be
    ''' one of the names handled below, or the value list comes up short. Text goes through
    ''' MySqlHelper.EscapeString with Nothing turned into an empty string, and numbers are written
    ''' unquoted. Returns what ExecuteQry returns, or False after showing an exception.
    ''' </summary>
    Private Function SaveDataJSon(ByVal schemaTable As DataTable, ctin As String, party As String, idt As String, inum As String, txval As Double, rt As Double, iamt As Double, camt As Double, samt As Double, csamt As Double, val As Double, rchrg As String, nt_num As String, rsn As String, nt_dt As String, ntty As String, chksum As String _
                        , ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection, ByVal ComonFunctions As GARRETRA.Common.comfunc) As Boolean
        Dim xRetValue As Boolean = False

        Dim qry As String = ""
        Dim qry1 As String = ""
        Dim qry2 As String = ""

        Try
            qry = ""
            qry1 = ""
            qry2 = "insert into defaultsas.gstr1_json ("
            For Each mrow As DataRow In schemaTable.Rows
                qry2 &= "`" & mrow("colname").ToString.ToLower & "`,"
            Next
            ' Mid keeps all but the last character, dropping the final comma; e.g. schema rows
            ' ctin, txval, chksum give insert into defaultsas.gstr1_json (`ctin`,`txval`,`chksum`)
            ' values (.
            qry2 = Mid(qry2, 1, qry2.Length - 1) & ") values ("
            For Each mrow As DataRow In schemaTable.Rows

                Select Case mrow("colname").ToString.ToLower
                    Case "ctin"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(ctin, "")) & "',"
                    Case "party"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(party, "")) & "',"
                    Case "idt"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(idt, "")) & "',"
                    Case "inum"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(inum, "")) & "',"
                    Case "txval"
                        ' Doubles are turned into text by concatenation using the current culture,
                        ' so with a period decimal separator 1500.5 is written as 1500.5.
                        qry1 &= "" & txval & ","
                    Case "rt"
                        qry1 &= "" & rt & ","
                    Case "iamt"
                        qry1 &= "" & iamt & ","
                    Case "camt"
                        qry1 &= "" & camt & ","
                    Case "samt"
                        qry1 &= "" & samt & ","
                    Case "csamt"
                        qry1 &= "" & csamt & ","
                    Case "val"
                        qry1 &= "" & val & ","
                    Case "rchrg"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(rchrg, "")) & "',"
                    Case "nt_num"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(nt_num, "")) & "',"
                    Case "nt_dt"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(nt_dt, "")) & "',"
                    Case "ntty"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(ntty, "")) & "',"
                    Case "rsn"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(rsn, "")) & "',"
                    ' chksum ends with a space instead of a comma, so the value list closes
                    ' correctly only when chksum is the last column in schemaTable; the cut at the
                    ' end then removes that space.
                    Case "chksum"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(chksum, "")) & "' "
                End Select
            Next
            ' Drops the last character and closes the value list; the statement carries no commit
            ' of its own, unlike the one in SavePrintableData.
            qry1 = Mid(qry1, 1, qry1.Length - 1) & "); "
            qry = qry2 & vbCr & qry1
            xRetValue = ComonFunctions.ExecuteQry(qry, mysqlConn)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[JSon:SaveDataJSon]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return xRetValue
    End Function
#End Region

#Region "Import GSTR1 Data For Creating JSON [GSTR1]"
    ''' <summary>
    ''' Returns the staged GSTR1 rows from defaultsas.gstr1_json, filtered against billmaster, or an
    ''' empty table if the query fails.
    ''' </summary>
    Public Function GetGSTR1JSonData(ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim xRetValue As New DataTable
        Dim qry As String = ""
        Dim myComFunction As New GARRETRA.Common.comfunc
        Try
            ' ifnull turns an unmatched billmaster.chksum into a single space, and HAVING filters
            ' on b_chksum compared with an empty string. lpad(inum,35,'0') makes numeric invoice
            ' numbers sort by value: 9 is padded with 34 zeros and 10 with 33, so 9 sorts first.
            qry = "select gstr1.*,ifnull(billmaster.chksum,space(1)) as b_chksum from defaultsas.gstr1_json gstr1 left join billmaster on (billmaster.chksum=gstr1.chksum) having (b_chksum='') order by gstr1.idt,lpad(gstr1.inum,35,'0'),gstr1.ctin;"
            xRetValue = myComFunction.GetData(qry, mysqlConn, False)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetGSTR1JSonData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            myComFunction = Nothing
        End Try
Salida:
        Return xRetValue
    End Function
#End Region

#Region "Import GSTR1 Data For Creating JSON [GSTR2]"
    ''' <summary>
    ''' Fetches bills through the GSTR2_BILL stored procedure, passing the filter as text in
    ''' ST_WHERE and the grouping in ST_GROUPBY. monthvalue goes into an IN list as given, e.g.
    ''' 4,5,6 selects bills dated April to June, still limited to the company's period start and
    ''' end. DataOf B2B (any case) selects purchase menu types and Regular invoices; any other value
    ''' selects other MenuType ranges. FixedDataOnly False keeps bills with a blank chksum, True
    ''' keeps bills that have one.
    ''' </summary>
    Public Function GetGSTR2Data(ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection, ByVal coid As Integer, monthvalue As String, ByVal IncludeHandwark As Boolean, ByVal DataOf As String, ByVal FixedDataOnly As Boolean) As DataTable
        Dim xRetValue As New DataTable
        Dim myComFunctions As New GARRETRA.Common.comfunc
        Dim whereStr As String = ""
        Dim periodstr As String = ""
        Dim myvalidations As New GARRETRA.Validators.verify
        ' Period bounds are read before the Try, so an error while reading them is not caught by
        ' this method's handler.
        Dim periodstart = myvalidations.GetCompanyPediodStart(coid, mysqlConn, 0, "")
        Dim periodend = myvalidations.GetCompanyPediodEnd(coid, mysqlConn, 0, "")
        Dim groupbystr As String = ""
        Try
            If DataOf.ToUpper = "B2B" Then
                whereStr = " and (billmaster.coid in (" & coid & ")) "
                whereStr &= " and (month(billmaster.billdate) in (" & monthvalue & ")) "
                ' Dates are written as yyyy/MM/dd text for MySQL to compare with billdate, so a
                ' bill has to fall both in the month list and inside the company period.
                whereStr &= " and (billmaster.billdate between '" & periodstart.ToString("yyyy/MM/dd") & "' and '" & periodend.ToString("yyyy/MM/dd") & "') "
                whereStr &= " and (" & GetPurchaseMenusTypes(IncludeHandwark) & ") "
                ' Only parties whose trimmed acexiseno is exactly 15 characters long are included.
                whereStr &= " and (length(trim(party.acexiseno))=15) "
                ' A blank inv_type counts as Regular, so bills without a type are kept together
                ' with those marked Regular.
                whereStr &= " and (case when length(trim(billmaster.inv_type))=0 then 'Regular' else billmaster.inv_type end)='Regular' "

                ' chksum separates bills that have not yet been matched (blank) from those that
                ' have one, so the two FixedDataOnly settings never return the same bill.
                If FixedDataOnly = False Then
                    whereStr &= " and (length(trim(billmaster.chksum))=0) "
                Else
                    whereStr &= " and (length(trim(billmaster.chksum))>0) "
                End If
                groupbystr = "group by billmaster.trnasid,alrate "
            Else
                whereStr = " and (billmaster.coid in (" & coid & ")) "
                whereStr &= " and (month(billmaster.billdate) in (" & monthvalue & ")) "
                whereStr &= " and (billmaster.billdate between '" & periodstart.ToString("yyyy/MM/dd") & "' and '" & periodend.ToString("yyyy/MM/dd") & "') "
                ' In this branch MenuType 601-699 always qualifies, while 801-899 and 901-999
                ' qualify only when the joined menumaster row has sw_gstr1 '0'; no inv_type filter
                ' applies here.
                whereStr &= " and ((billmaster.MenuType between 601 and 699) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='0')) or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='0')))"
                whereStr &= " and (length(trim(party.acexiseno))=15) "
                If FixedDataOnly = False Then
                    whereStr &= " and (length(trim(billmaster.chksum))=0) "
                Else
                    whereStr &= " and (length(trim(billmaster.chksum))>0) "
                End If
                groupbystr = "group by billmaster.trnasid,alrate "
            End If
            ' The procedure receives the fragments as strings: ST_PERIOD and ST_REPTITLE get a
            ' single space and ST_HAVING an empty string. The command timeout reuses the
            ' connection's timeout value.
            Using adp As New MySql.Data.MySqlClient.MySqlDataAdapter("GSTR2_BILL", mysqlConn)
                adp.SelectCommand.CommandTimeout = mysqlConn.ConnectionTimeout
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.Parameters.AddWithValue("ST_WHERE", whereStr)
                adp.SelectCommand.Parameters.AddWithValue("ST_PERIOD", " ")
                adp.SelectCommand.Parameters.AddWithValue("ST_REPTITLE", " ")
                adp.SelectCommand.Parameters.AddWithValue("ST_HAVING", "")
                adp.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", groupbystr)
                adp.Fill(xRetValue)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetGSTR2Data]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            myComFunctions = Nothing
            myvalidations = Nothing
        End Try
Salida:
        Return xRetValue
    End Function
    ''' <summary>
    ''' Returns the MenuType ranges as OR-joined conditions without outer parentheses; the caller
    ''' wraps them so the ORs do not bind with the surrounding and clauses. IncludeHandwork False
    ''' gives three ranges, True appends 6101-6199 as a fourth.
    ''' </summary>
    Private Function GetPurchaseMenusTypes(ByVal IncludeHandwork As Boolean) As String
        Dim xRetValue = ""
        Try
            xRetValue &= " (billmaster.MenuType between 101 and 199) or "
            xRetValue &= " (billmaster.MenuType between 1101 and 1199) or "
            xRetValue &= " (billmaster.MenuType between 4101 and 4199) "
            If IncludeHandwork = True Then
                xRetValue &= " or (billmaster.MenuType between 6101 and 6199) "
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPurchaseMenusTypes]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
Salida:
        Return xRetValue
    End Function
#End Region

#Region "Inserting printable data into gstr1_json_print"
    ''' <summary>
    ''' Inserts one row into defaultsas.gstr1_json_print, with the column order read from the
    ''' table's schema through Fetch.GetSchema. DeleteInsert True empties the table before the
    ''' insert, so passing True on a later call discards the rows already written. If the delete
    ''' fails, the method returns False without inserting.
    ''' </summary>
    Public Function SavePrintableData(ByVal SRNO As Integer, ByVal GSTIN As String, PARTY As String, BDT As String, BNO As String, ACCVAL As Double, RATE As Double, IAMT As Double, CAMT As Double, SAMT As Double, CSAMT As Double, INVVAL As Double, RCM As String _
                                      , ByVal ETYPE As String, JSN_MNTH As String, GSTR_MNTH As String, DeleteInsert As Boolean, ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim xRetValue As Boolean = False
        Dim qry As String = ""
        Dim dtSchema As New DataTable
        Dim qry1 As String = ""
        Dim qry2 As String = ""
        Dim fetch As New RaldaDor.Services.Fetch("defaultsas")
        Try
            If DeleteInsert = True Then
                qry = "delete from defaultsas.gstr1_json_print; commit;"
                If fetch.ExecuteQuery(qry, True, mysqlConn) = False Then
                    GoTo Salida
                End If
            End If
            ' GetSchema supplies one row per column with its name in colname; both lists are built
            ' from these same rows, so they stay aligned.
            dtSchema = fetch.GetSchema("gstr1_json_print", "defaultsas", mysqlConn).Tables(0)

            qry = ""
            qry1 = ""
            qry2 = "insert into defaultsas.gstr1_json_print ("
            For Each mrow As DataRow In dtSchema.Rows
                qry2 &= "`" & mrow("colname").ToString.ToLower & "`,"
            Next
            qry2 = Mid(qry2, 1, qry2.Length - 1) & ") values ("
            For Each mrow As DataRow In dtSchema.Rows

                ' Names are compared upper-cased here, so the case of colname in the schema does
                ' not matter. GSTR_MNTH ends with a space instead of a comma, so it has to be the
                ' last column for the list to close correctly.
                Select Case mrow("colname").ToString.ToUpper
                    Case "SRNO"
                        qry1 &= "" & SRNO & ","
                    Case "GSTIN"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(GSTIN, "")) & "',"
                    Case "PARTY"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(PARTY, "")) & "',"
                    Case "BDT"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(BDT, "")) & "',"
                    Case "BNO"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(BNO, "")) & "',"
                    Case "ACCVAL"
                        qry1 &= "" & ACCVAL & ","
                    Case "RATE"
                        qry1 &= "" & RATE & ","
                    Case "IAMT"
                        qry1 &= "" & IAMT & ","
                    Case "CAMT"
                        qry1 &= "" & CAMT & ","
                    Case "SAMT"
                        qry1 &= "" & SAMT & ","
                    Case "CSAMT"
                        qry1 &= "" & CSAMT & ","
                    Case "INVVAL"
                        qry1 &= "" & INVVAL & ","
                    Case "RCM"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(RCM, "")) & "',"
                    Case "ETYPE"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(ETYPE, "")) & "',"
                    Case "JSN_MNTH"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(JSN_MNTH, "")) & "',"
                    Case "GSTR_MNTH"
                        qry1 &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(GSTR_MNTH, "")) & "' "
                End Select
            Next
            ' Removes the final comma, or GSTR_MNTH's trailing space, and unlike SaveDataJSon
            ' appends a commit to the same statement text.
            qry1 = Mid(qry1, 1, qry1.Length - 1) & "); commit;"
            qry = qry2 & vbCr & qry1
            xRetValue = fetch.ExecuteQuery(qry, True, mysqlConn)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[JSon:SavePrintableData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dtSchema) = False Then
                dtSchema.Dispose()
            End If
            fetch = Nothing
        End Try
Salida:
        Return xRetValue
    End Function
#End Region

#Region "E-Invoice to J Son"
    ''' <summary>
    ''' Builds an e-invoice request body as text, indented with spaces and split by carriage
    ''' returns. The access token is fetched first from the license web service, with production_api
    ''' passed through. Each inv_datatable row writes its header sections into the same top-level
    ''' object, so one row gives one invoice; all item_datatable rows then go into a single
    ''' item_list. On any error a message is shown and an empty string is returned.
    ''' </summary>
    Public Function GenerateEInvoiceJSonString(ByVal inv_datatable As DataTable, ByVal item_datatable As DataTable, ByVal production_api As Boolean) As String
        Dim xRetValue As String = ""
        Dim jsonstring = ""
        Dim myLic As GARRETRA.License.WebService = Nothing
        Dim access_token As String = ""
        Dim itemSrNo As Integer = 0
        Dim totalitems As Integer = 0
        Dim sup_type = ""
        Dim trans_type = ""
        Dim product_description = ""
        Try
            myLic = New GARRETRA.License.WebService
            access_token = myLic.GetEInvoiceAccessToken(production_api)
            jsonstring = "{" & vbCr
            jsonstring &= Space(2) & """access_token"":""" & access_token & """," & vbCr
            'access_token
            For Each mrow As DataRow In inv_datatable.Rows
                ' sup_type keeps its case for the EXPW test below, while trans_type is lower-cased
                ' so the bill to-ship to comparison ignores case.
                sup_type = mrow("supply_type")
                trans_type = mrow("transaction_type").ToString.ToLower
                jsonstring &= Space(2) & """user_gstin"":""" & mrow("user_gstin") & """," & vbCr
                jsonstring &= Space(2) & """data_source"":""" & mrow("data_source") & """," & vbCr
                jsonstring &= Space(2) & """transaction_details"":" & vbCr
                jsonstring &= Space(2) & "{" & vbCr
                jsonstring &= Space(4) & """supply_type"":""" & mrow("supply_type") & """," & vbCr
                jsonstring &= Space(4) & """charge_type"":""" & mrow("charge_type") & """," & vbCr
                jsonstring &= Space(4) & """igst_on_intra"":""" & mrow("igst_on_intra") & """," & vbCr
                jsonstring &= Space(4) & """ecommerce_gstin"":""" & mrow("ecommerce_gstin") & """" & vbCr
                jsonstring &= Space(2) & "}," & vbCr
                jsonstring &= Space(2) & """document_details"":" & vbCr
                jsonstring &= Space(2) & "{" & vbCr
                jsonstring &= Space(4) & """document_type"":""" & mrow("document_type") & """," & vbCr
                jsonstring &= Space(4) & """document_number"":""" & mrow("document_number") & """," & vbCr
                jsonstring &= Space(4) & """document_date"":""" & mrow("document_date") & """" & vbCr
                jsonstring &= Space(2) & "}," & vbCr
                jsonstring &= Space(2) & """seller_details"":" & vbCr
                jsonstring &= Space(2) & "{" & vbCr
                jsonstring &= Space(4) & """gstin"":""" & mrow("seller_gstin") & """," & vbCr
                ' Seller and buyer names, addresses and locations pass through JsonText, so
                ' quotes, backslashes and line breaks in them are escaped; GSTINs, codes, phone
                ' numbers and emails are inserted as they are.
                jsonstring &= Space(4) & """legal_name"":""" & JsonText(mrow("seller_legal_name")) & """," & vbCr
                jsonstring &= Space(4) & """trade_name"":""" & JsonText(mrow("seller_trade_name")) & """," & vbCr
                jsonstring &= Space(4) & """address1"":""" & JsonText(mrow("seller_address1")) & """," & vbCr
                jsonstring &= Space(4) & """address2"":""" & JsonText(mrow("seller_address2")) & """," & vbCr
                jsonstring &= Space(4) & """location"":""" & JsonText(mrow("seller_location")) & """," & vbCr
                ' pincode is written as a bare JSON number, so the column has to hold digits.
                jsonstring &= Space(4) & """pincode"":" & mrow("seller_pincode") & "," & vbCr
                jsonstring &= Space(4) & """state_code"":""" & mrow("seller_state_code") & """," & vbCr
                jsonstring &= Space(4) & """phone_number"":""" & mrow("seller_phone_number") & """," & vbCr
                jsonstring &= Space(4) & """email"":""" & mrow("seller_email") & """" & vbCr
                jsonstring &= Space(2) & "}," & vbCr

                jsonstring &= Space(2) & """buyer_details"":" & vbCr
                jsonstring &= Space(2) & "{" & vbCr
                jsonstring &= Space(4) & """gstin"":""" & mrow("buyer_gstin") & """," & vbCr
                jsonstring &= Space(4) & """legal_name"":""" & JsonText(mrow("buyer_legal_name")) & """," & vbCr
                jsonstring &= Space(4) & """trade_name"":""" & JsonText(mrow("buyer_trade_name")) & """," & vbCr
                jsonstring &= Space(4) & """address1"":""" & JsonText(mrow("buyer_address1")) & """," & vbCr
                jsonstring &= Space(4) & """address2"":""" & JsonText(mrow("buyer_address2")) & """," & vbCr
                jsonstring &= Space(4) & """location"":""" & JsonText(mrow("buyer_location")) & """," & vbCr
                jsonstring &= Space(4) & """pincode"":" & mrow("buyer_pincode") & "," & vbCr
                jsonstring &= Space(4) & """place_of_supply"":""" & mrow("buyer_place_of_supply") & """," & vbCr
                jsonstring &= Space(4) & """state_code"":""" & mrow("buyer_state_code") & """," & vbCr
                jsonstring &= Space(4) & """phone_number"":""" & mrow("buyer_phone_number") & """," & vbCr
                jsonstring &= Space(4) & """email"":""" & mrow("buyer_email") & """" & vbCr
                jsonstring &= Space(2) & "}," & vbCr
                'If like like bill to-shipt to
                If trans_type = "bill to-ship to" Then
                    jsonstring &= Space(2) & """dispatch_details"":" & vbCr
                    jsonstring &= Space(2) & "{" & vbCr
                    jsonstring &= Space(4) & """company_name"":""" & mrow("disp_company_name") & """," & vbCr
                    jsonstring &= Space(4) & """address1"":""" & mrow("disp_address1") & """," & vbCr
                    jsonstring &= Space(4) & """address2"":""" & mrow("disp_address2") & """," & vbCr
                    jsonstring &= Space(4) & """location"":""" & mrow("disp_location") & """," & vbCr
                    jsonstring &= Space(4) & """pincode"":" & mrow("disp_pincode") & "," & vbCr
                    jsonstring &= Space(4) & """state_code"":""" & mrow("disp_state_code") & """" & vbCr
                    jsonstring &= Space(2) & "}," & vbCr
                    jsonstring &= Space(2) & """ship_details"":" & vbCr
                    jsonstring &= Space(2) & "{" & vbCr
                    jsonstring &= Space(4) & """gstin"":""" & mrow("ship_gstin") & """," & vbCr
                    jsonstring &= Space(4) & """legal_name"":""" & mrow("ship_legal_name") & """," & vbCr
                    jsonstring &= Space(4) & """trade_name"":""" & mrow("ship_trade_name") & """," & vbCr
                    jsonstring &= Space(4) & """address1"":""" & mrow("ship_address1") & """," & vbCr
                    jsonstring &= Space(4) & """address2"":""" & mrow("ship_address2") & """," & vbCr
                    jsonstring &= Space(4) & """location"":""" & mrow("ship_location") & """," & vbCr
                    jsonstring &= Space(4) & """pincode"":" & mrow("ship_pincode") & "," & vbCr
                    jsonstring &= Space(4) & """state_code"":""" & mrow("ship_state_code") & """" & vbCr
                    jsonstring &= Space(2) & "}," & vbCr

                    ' Any supply_type containing EXPW gets an export_details block of fixed
                    ' placeholder values; both branches write the same block, placed after
                    ' ship_details when that is present.
                    If sup_type.Contains("EXPW") Then
                        jsonstring &= Space(2) & """export_details"":" & vbCr
                        jsonstring &= Space(2) & "{" & vbCr
                        jsonstring &= Space(4) & """ship_bill_number"":""" & "" & """," & vbCr
                        jsonstring &= Space(4) & """ship_bill_date"":""" & "" & """," & vbCr
                        jsonstring &= Space(4) & """country_code"":""" & "IN" & """," & vbCr
                        jsonstring &= Space(4) & """foreign_currency"":""" & "INR" & """," & vbCr
                        jsonstring &= Space(4) & """refund_claim"":""" & "N" & """," & vbCr
                        jsonstring &= Space(4) & """port_code"":""" & "" & """," & vbCr
                        jsonstring &= Space(4) & """export_duty"":" & CDbl(0) & vbCr
                        jsonstring &= Space(2) & "}," & vbCr
                    End If
                Else
                    If sup_type.Contains("EXPW") Then
                        jsonstring &= Space(2) & """export_details"":" & vbCr
                        jsonstring &= Space(2) & "{" & vbCr
                        jsonstring &= Space(4) & """ship_bill_number"":""" & "" & """," & vbCr
                        jsonstring &= Space(4) & """ship_bill_date"":""" & "" & """," & vbCr
                        jsonstring &= Space(4) & """country_code"":""" & "IN" & """," & vbCr
                        jsonstring &= Space(4) & """foreign_currency"":""" & "INR" & """," & vbCr
                        jsonstring &= Space(4) & """refund_claim"":""" & "N" & """," & vbCr
                        jsonstring &= Space(4) & """port_code"":""" & "" & """," & vbCr
                        jsonstring &= Space(4) & """export_duty"":" & CDbl(0) & vbCr
                        jsonstring &= Space(2) & "}," & vbCr
                    End If
                End If
                ' payment_details, the contract and additional document entries and
                ' ewaybill_details carry only empty strings and zeros; in reference_details only
                ' invoice_remarks and the two period dates come from the row.
                jsonstring &= Space(2) & """payment_details"":" & vbCr
                jsonstring &= Space(2) & "{" & vbCr
                jsonstring &= Space(4) & """bank_account_number"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """paid_balance_amount"":" & CDbl(0) & "," & vbCr
                jsonstring &= Space(4) & """credit_days"":" & CDbl(0) & "," & vbCr
                jsonstring &= Space(4) & """credit_transfer"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """direct_debit"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """branch_or_ifsc"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """payment_mode"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """payee_name"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """outstanding_amount"":" & CDbl(0) & "," & vbCr
                jsonstring &= Space(4) & """payment_instruction"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """payment_term"":""" & "" & """" & vbCr
                jsonstring &= Space(2) & "}," & vbCr
                jsonstring &= Space(2) & """reference_details"":" & vbCr
                jsonstring &= Space(2) & "{" & vbCr
                jsonstring &= Space(6) & """invoice_remarks"":""" & mrow("invoice_remarks") & """," & vbCr

                jsonstring &= Space(6) & """document_period_details"":" & vbCr
                jsonstring &= Space(6) & "{" & vbCr
                jsonstring &= Space(6) & """invoice_period_start_date"":""" & mrow("invoice_period_start_date") & """," & vbCr
                jsonstring &= Space(6) & """invoice_period_end_date"":""" & mrow("invoice_period_end_date") & """" & vbCr
                jsonstring &= Space(6) & "}," & vbCr
                jsonstring &= Space(6) & """contract_details"":" & vbCr
                jsonstring &= Space(6) & "[{" & vbCr

                jsonstring &= Space(6) & """receipt_advice_number"":""" & "" & """," & vbCr
                jsonstring &= Space(6) & """receipt_advice_date"":""" & "" & """," & vbCr
                jsonstring &= Space(6) & """batch_reference_number"":""" & "" & """," & vbCr
                jsonstring &= Space(6) & """contract_reference_number"":""" & "" & """," & vbCr
                jsonstring &= Space(6) & """other_reference"":""" & "" & """," & vbCr
                jsonstring &= Space(6) & """project_reference_number"":""" & "" & """," & vbCr
                jsonstring &= Space(6) & """vendor_po_reference_number"":""" & "" & """," & vbCr
                jsonstring &= Space(6) & """vendor_po_reference_date"":""" & "" & """" & vbCr

                jsonstring &= Space(6) & "}]" & vbCr
                jsonstring &= Space(2) & "}," & vbCr
                jsonstring &= Space(2) & """additional_document_details"":" & vbCr
                jsonstring &= Space(2) & "[{" & vbCr
                jsonstring &= Space(4) & """supporting_document_url"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """supporting_document"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """additional_information"":""" & "" & """" & vbCr
                jsonstring &= Space(2) & "}]," & vbCr
                jsonstring &= Space(2) & """value_details"":" & vbCr
                jsonstring &= Space(2) & "{" & vbCr
                ' Totals are copied unquoted straight from the row, so each of these columns has
                ' to hold a number for the body to parse.
                jsonstring &= Space(4) & """total_assessable_value"":" & mrow("total_assessable_value") & "," & vbCr
                jsonstring &= Space(4) & """total_cgst_value"":" & mrow("total_cgst_value") & "," & vbCr
                jsonstring &= Space(4) & """total_sgst_value"":" & mrow("total_sgst_value") & "," & vbCr
                jsonstring &= Space(4) & """total_igst_value"":" & mrow("total_igst_value") & "," & vbCr
                jsonstring &= Space(4) & """total_cess_value"":" & mrow("total_cess_value") & "," & vbCr
                jsonstring &= Space(4) & """total_cess_value_of_state"":" & mrow("total_cess_value_of_state") & "," & vbCr
                jsonstring &= Space(4) & """total_discount"":" & mrow("total_discount") & "," & vbCr
                jsonstring &= Space(4) & """total_other_charge"":" & mrow("total_other_charge") & "," & vbCr
                jsonstring &= Space(4) & """total_invoice_value"":" & mrow("total_invoice_value") & "," & vbCr
                jsonstring &= Space(4) & """round_off_amount"":" & mrow("round_off_amount") & "," & vbCr
                jsonstring &= Space(4) & """total_invoice_value_additional_currency"":" & mrow("total_invoice_value_additional_currency") & vbCr
                jsonstring &= Space(2) & "}," & vbCr
                jsonstring &= Space(2) & """ewaybill_details"":" & vbCr
                jsonstring &= Space(2) & "{" & vbCr
                jsonstring &= Space(4) & """transporter_id"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """transporter_name"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """transportation_mode"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """transportation_distance"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """transporter_document_number"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """transporter_document_date"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """vehicle_number"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """vehicle_type"":""" & "" & """" & vbCr
                ' Every header section, this last one included, ends with a comma because
                ' item_list always follows.
                jsonstring &= Space(2) & "}," & vbCr
            Next
            jsonstring &= Space(2) & """item_list"":" & vbCr
            jsonstring &= Space(2) & "[" & vbCr

            'item_list
            totalitems = item_datatable.Rows.Count
            ' itemSrNo counts rows so that the last item's closing brace gets no comma: with three
            ' items, commas follow the first and second only.
            For Each irow As DataRow In item_datatable.Rows
                itemSrNo += 1
                jsonstring &= Space(2) & "{" & vbCr
                ' The serial number comes from the row and is written as a quoted string; itemSrNo
                ' serves only for comma placement.
                jsonstring &= Space(4) & """item_serial_number"":""" & irow("item_serial_number") & """," & vbCr
                ' Line breaks are removed, not escaped. Backslashes are doubled before quotes are
                ' escaped; in the other order the backslash added for a quote would be doubled
                ' too, so a"b would come out as a\\"b.
                product_description = CStr(irow("product_description"))
                product_description = product_description.Replace(vbCr, "").Replace(vbLf, "")
                product_description = product_description.Replace("\", "\\").Replace("""", "\""")
                ' Only product_description and the seller and buyer names and addresses are
                ' escaped. Every other string value is written as-is
                ' between quotes, so these values must contain no double quote, backslash or line
                ' break, or the body is not valid JSON.
                jsonstring &= Space(4) & """product_description"":""" & product_description & """," & vbCr
                jsonstring &= Space(4) & """is_service"":""" & irow("is_service") & """," & vbCr
                jsonstring &= Space(4) & """hsn_code"":""" & irow("hsn_code") & """," & vbCr
                jsonstring &= Space(4) & """bar_code"":""" & irow("bar_code") & """," & vbCr
                jsonstring &= Space(4) & """quantity"":" & irow("quantity") & "," & vbCr
                jsonstring &= Space(4) & """free_quantity"":" & irow("free_quantity") & "," & vbCr
                jsonstring &= Space(4) & """unit"":""" & irow("unit") & """," & vbCr
                jsonstring &= Space(4) & """unit_price"":" & irow("unit_price") & "," & vbCr
                jsonstring &= Space(4) & """total_amount"":" & irow("total_amount") & "," & vbCr
                jsonstring &= Space(4) & """pre_tax_value"":" & irow("pre_tax_value") & "," & vbCr
                jsonstring &= Space(4) & """discount"":" & irow("discount") & "," & vbCr
                jsonstring &= Space(4) & """other_charge"":" & irow("other_charge") & "," & vbCr
                jsonstring &= Space(4) & """assessable_value"":" & irow("assessable_value") & "," & vbCr
                jsonstring &= Space(4) & """gst_rate"":" & irow("gst_rate") & "," & vbCr
                jsonstring &= Space(4) & """igst_amount"":" & irow("igst_amount") & "," & vbCr
                jsonstring &= Space(4) & """cgst_amount"":" & irow("cgst_amount") & "," & vbCr
                jsonstring &= Space(4) & """sgst_amount"":" & irow("sgst_amount") & "," & vbCr
                jsonstring &= Space(4) & """cess_rate"":" & irow("cess_rate") & "," & vbCr
                jsonstring &= Space(4) & """cess_amount"":" & irow("cess_amount") & "," & vbCr
                jsonstring &= Space(4) & """cess_nonadvol_amount"":" & irow("cess_nonadvol_amount") & "," & vbCr
                jsonstring &= Space(4) & """state_cess_rate"":" & irow("state_cess_rate") & "," & vbCr
                jsonstring &= Space(4) & """state_cess_amount"":" & irow("state_cess_amount") & "," & vbCr
                jsonstring &= Space(4) & """state_cess_nonadvol_amount"":" & irow("state_cess_nonadvol_amount") & "," & vbCr
                jsonstring &= Space(4) & """total_item_value"":" & irow("total_item_value") & "," & vbCr
                jsonstring &= Space(4) & """country_origin"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """order_line_reference"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """product_serial_number"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """batch_details"":" & vbCr
                jsonstring &= Space(4) & "{" & vbCr
                jsonstring &= Space(4) & """name"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """expiry_date"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """warranty_date"":""" & "" & """" & vbCr
                jsonstring &= Space(4) & "}," & vbCr

                jsonstring &= Space(4) & """attribute_details"":" & vbCr
                jsonstring &= Space(4) & "[{" & vbCr
                jsonstring &= Space(4) & """item_attribute_details"":""" & "" & """," & vbCr
                jsonstring &= Space(4) & """item_attribute_value"":""" & "" & """" & vbCr
                jsonstring &= Space(4) & "}]" & vbCr
                If totalitems = itemSrNo Then
                    jsonstring &= Space(2) & "}" & vbCr
                Else
                    jsonstring &= Space(2) & "}," & vbCr
                End If

            Next

            jsonstring &= Space(2) & "]" & vbCr
            ' Closes the top-level object opened before the invoice loop.
            jsonstring &= "}"

            xRetValue = jsonstring.Trim
        Catch ex As Exception
            xRetValue = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[JSon:GenerateEInvoiceJSonString]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            myLic = Nothing
        End Try
        Return xRetValue
    End Function

    ''' <summary>
    ''' Escapes a value for use inside a JSON string literal. Convert.ToString turns Nothing and
    ''' DBNull into an empty string, JsonConvert.ToString returns the text as a quoted and escaped
    ''' JSON literal, and Substring drops the surrounding quotes, e.g. a"b comes back as a\"b.
    ''' </summary>
    Friend Shared Function JsonText(ByVal value As Object) As String
        Dim quoted As String = JsonConvert.ToString(Convert.ToString(value))
        Return quoted.Substring(1, quoted.Length - 2)
    End Function
#End Region


End Class
