Imports System.IO
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

' Members of comfunc that the printer (081) and printing (084) parts call.
Partial Public Class comfunc

    ''' <summary>
    ''' Turns a list of text values ("A1,B2" or "A1, B2") into a list for an SQL IN (...):
    ''' 'A1','B2'. Blank items are left out and a quote inside a value is doubled.
    ''' </summary>
    Public Function GetComaSeperatedString(ByVal pValues As Object) As String
        Dim items As New List(Of String)
        If pValues Is Nothing OrElse IsDBNull(pValues) Then Return ""
        For Each v As String In CStr(pValues).Split(","c)
            If v.Trim.Length > 0 Then items.Add("'" & v.Trim.Replace("'", "''") & "'")
        Next
        Return String.Join(",", items)
    End Function

    ''' <summary>
    ''' The id of the account group of that name (acgroupmaster), 0 when there is none.
    ''' </summary>
    Public Function GetAccountGroupID(ByVal pGroupName As String, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Using cmd As New MySqlCommand("select trnasid from acgroupmaster where acgpname=@name limit 1;", mySqlConn)
                cmd.Parameters.AddWithValue("@name", pGroupName.Trim)
                Dim r As Object = cmd.ExecuteScalar()
                If r Is Nothing OrElse IsDBNull(r) Then Return 0
                Return CInt(r)
            End Using
        Catch ex As Exception
            ShowError("GetAccountGroupID", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The account's name followed by its code, e.g. "RAM TRADERS (R001)"; just the name when it
    ''' has no code, "" when there is no such account.
    ''' </summary>
    Public Function GetAccountNameWithCode(ByVal pAccountID As Object, ByVal mySqlConn As MySqlConnection) As String
        Try
            Using cmd As New MySqlCommand("select acname, accode from accountmaster where trnasid=@id limit 1;", mySqlConn)
                cmd.Parameters.AddWithValue("@id", Val(pAccountID))
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    If rd.Read() Then
                        Dim nm As String = rd("acname").ToString.Trim
                        Dim cd As String = rd("accode").ToString.Trim
                        Return If(cd.Length > 0, nm & " (" & cd & ")", nm)
                    End If
                End Using
            End Using
        Catch ex As Exception
            ShowError("GetAccountNameWithCode", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' A file name (without extension) for a document sent to a party: the party's name, with
    ''' the characters a file name may not hold left out, then the date and time, e.g.
    ''' "RAM TRADERS_20240105143000".
    ''' </summary>
    Public Function GenerateFileNameWithPartyName(ByVal pPartyID As Object, ByVal mySqlConn As MySqlConnection) As String
        Dim nm As String = ""
        Try
            Using cmd As New MySqlCommand("select acname from accountmaster where trnasid=@id limit 1;", mySqlConn)
                cmd.Parameters.AddWithValue("@id", Val(pPartyID))
                Dim r As Object = cmd.ExecuteScalar()
                If r IsNot Nothing AndAlso Not IsDBNull(r) Then nm = CStr(r)
            End Using
        Catch ex As Exception
            ShowError("GenerateFileNameWithPartyName", ex)
        End Try
        For Each c As Char In Path.GetInvalidFileNameChars()
            nm = nm.Replace(c, "")
        Next
        nm = nm.Replace("\", "").Replace("/", "").Trim
        Return nm & "_" & Now.ToString("yyyyMMddHHmmss")
    End Function

    ''' <summary>A name unique to this moment: the prefix and the date and time to the millisecond.</summary>
    Public Function GenerateUniqID(ByVal pPrefix As String) As String
        Return pPrefix & Now.ToString("yyyyMMddHHmmssfff")
    End Function

    ''' <summary>
    ''' Exports the report's document into pFolder (the Export folder beside the program when
    ''' empty) as pFileName: an image for IMAGE, a PDF otherwise. Returns the full path of the
    ''' file, "" when the export failed.
    ''' </summary>
    Public Function ExportDocument(ByVal pReport As DevExpress.XtraReports.UI.XtraReport, ByVal pTo As Enumerations.ExportDocTo, ByVal pFileName As String, ByVal pFolder As String) As String
        Try
            Dim folder As String = pFolder
            If folder Is Nothing OrElse folder.Trim.Length = 0 Then folder = Path.Combine(My.Application.Info.DirectoryPath, "Export")
            If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
            Dim file As String = Path.Combine(folder, pFileName)
            If pTo = Enumerations.ExportDocTo.IMAGE Then
                pReport.ExportToImage(file)
            Else
                pReport.ExportToPdf(file)
            End If
            Return file
        Catch ex As Exception
            ShowError("ExportDocument", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The WhatsApp settings (defaultsas.webservices): wapp (above zero when enabled), wapp_dir,
    ''' wapp_docdir, wapp_mobile and wapp_token. Nothing on an error.
    ''' </summary>
    Public Function GetWhatAppSettings(ByVal mySqlConn As MySqlConnection) As DataTable
        Try
            Return GetData("select wapp, wapp_dir, wapp_docdir, wapp_mobile, wapp_token from defaultsas.webservices limit 1;", mySqlConn, False)
        Catch ex As Exception
            ShowError("GetWhatAppSettings", ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Hands a document to the WhatsApp sender: the file is copied into the document folder of
    ''' the settings (wapp_docdir) and a line "mobile|name|file|text" is added to the queue file
    ''' wapp_queue.txt in the sender's folder (wapp_dir), which the sender works through. The
    ''' number is pPhone when the user gave one, else the party's WhatsApp
    ''' number (accountmaster.wappmob, else mobile). Returns "Queued" when queued, "Skipped"
    ''' when WhatsApp is off and "" when it fails; pResponse tells why, and pCancelled is set when WhatsApp is off so that a caller's
    ''' loop stops.
    ''' </summary>
    Public Function SendWhatsApp(ByVal pParent As Form, ByVal pSendTo As Enumerations.MessageReportSendTo, ByVal pBillID As Integer, ByVal pPartyID As Integer,
                                 ByVal pText As String, ByVal pFile As String, ByVal mySqlConn As MySqlConnection,
                                 ByRef pStatus As Object, ByRef pApi As Object, ByRef pTag As Object, ByRef pLink As Object, ByRef pResponse As Object, ByRef pRecipient As Object,
                                 ByRef pCancelled As Boolean, ByVal pPhone As String, ByVal pName As String, ByVal pOption As Enumerations.MessageOption) As String
        Try
            Dim st As DataTable = GetWhatAppSettings(mySqlConn)
            If st Is Nothing OrElse st.Rows.Count = 0 OrElse Val(st.Rows(0)("wapp")) <= 0 Then
                pResponse = "WhatsApp is not enabled."
                pCancelled = True
                Return "Skipped"
            End If
            Dim mobile As String = pPhone
            Dim name As String = pName
            If mobile Is Nothing OrElse mobile.Trim.Length = 0 Then
                Using cmd As New MySqlCommand("select acname, wappmob, mobile from accountmaster where trnasid=@id limit 1;", mySqlConn)
                    cmd.Parameters.AddWithValue("@id", pPartyID)
                    Using rd As MySqlDataReader = cmd.ExecuteReader()
                        If rd.Read() Then
                            name = rd("acname").ToString
                            mobile = If(rd("wappmob").ToString.Trim.Length > 0, rd("wappmob").ToString, rd("mobile").ToString)
                        End If
                    End Using
                End Using
            End If
            If mobile Is Nothing OrElse mobile.Trim.Length = 0 Then
                pResponse = "No WhatsApp number for the recipient."
                Return ""
            End If
            Dim docdir As String = st.Rows(0)("wapp_docdir").ToString
            Dim sendDir As String = st.Rows(0)("wapp_dir").ToString
            If sendDir.Trim.Length = 0 Then sendDir = Path.Combine(My.Application.Info.DirectoryPath, "WhatsApp")
            If Not Directory.Exists(sendDir) Then Directory.CreateDirectory(sendDir)
            Dim doc As String = ""
            If pOption <> Enumerations.MessageOption.TEXT_ONLY AndAlso pFile IsNot Nothing AndAlso pFile.Trim.Length > 0 Then
                doc = pFile
                If docdir.Trim.Length > 0 Then
                    If Not Directory.Exists(docdir) Then Directory.CreateDirectory(docdir)
                    doc = Path.Combine(docdir, Path.GetFileName(pFile))
                    If Not String.Equals(Path.GetFullPath(doc), Path.GetFullPath(pFile), StringComparison.OrdinalIgnoreCase) Then File.Copy(pFile, doc, True)
                End If
            End If
            Dim text As String = If(pOption = Enumerations.MessageOption.EXPORT_ONLY, "", pText)
            File.AppendAllText(Path.Combine(sendDir, "wapp_queue.txt"), mobile.Trim & "|" & name & "|" & doc & "|" & text.Replace(vbCrLf, " ") & vbCrLf)
            pRecipient = pPartyID
            pResponse = "Queued"
            pStatus = 1
            Return "Queued"
        Catch ex As Exception
            pResponse = ex.Message
            ShowError("SendWhatsApp", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The year databases of the three years up to the connection's one, oldest first, e.g. for
    ''' garretra20232024: garretra20212022, garretra20222023, garretra20232024. A year whose
    ''' database does not exist (or a connection whose database name has no years) gives "".
    ''' </summary>
    Public Sub GetThreeYearDatabasesForYearWiseReports(ByRef pY1Database As String, ByRef pY2Database As String, ByRef pY3Database As String, ByVal mySqlConn As MySqlConnection)
        pY1Database = "" : pY2Database = "" : pY3Database = ""
        Try
            Dim db As String = mySqlConn.Database
            Dim m = System.Text.RegularExpressions.Regex.Match(db, "^(.*?)(\d{4})(\d{4})$")
            If Not m.Success Then Exit Sub
            Dim pre As String = m.Groups(1).Value
            Dim y As Integer = CInt(m.Groups(2).Value)
            Dim names(2) As String
            For i As Integer = 0 To 2
                Dim nm As String = pre & (y - 2 + i).ToString & (y - 1 + i).ToString
                If IsDatabaseExisted(nm, mySqlConn) Then names(i) = nm Else names(i) = ""
            Next
            pY1Database = names(0) : pY2Database = names(1) : pY3Database = names(2)
        Catch ex As Exception
            ShowError("GetThreeYearDatabasesForYearWiseReports", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The average number of days the party took to pay its bills (recdtrn_trans.totaldays of the
    ''' receipts against the party's bills of the given companies, received up to pToDate),
    ''' rounded; 0 when there is none. pCompanyIDs may be one id or a comma list.
    ''' </summary>
    Public Function GetAveragePayDays(ByVal pAccountID As Object, ByVal pCompanyIDs As Object, ByVal pToDate As Date, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Using cmd As New MySqlCommand("select avg(rt.totaldays) from recdtrn_trans rt inner join billmaster b on (b.trnasid=rt.billid) " &
                                          "where (b.actrnasid=@ac) and find_in_set(b.companyid, @co) and (rt.recd_dt<=@todt);", mySqlConn)
                cmd.Parameters.AddWithValue("@ac", Val(pAccountID))
                cmd.Parameters.AddWithValue("@co", CStr(pCompanyIDs).Replace(" ", ""))
                cmd.Parameters.AddWithValue("@todt", pToDate.ToString("yyyy-MM-dd"))
                Dim r As Object = cmd.ExecuteScalar()
                If r Is Nothing OrElse IsDBNull(r) Then Return 0
                Return CInt(Math.Round(CDbl(r), MidpointRounding.AwayFromZero))
            End Using
        Catch ex As Exception
            ShowError("GetAveragePayDays", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The bill numbers of the purchase bills an RG voucher paid (billrg rows of that voucher
    ''' marked rg_paid), comma separated; "" when none.
    ''' </summary>
    Public Function GetRgPaidPurchaseBills(ByVal pRGVoucherID As Object, ByVal mySqlConn As MySqlConnection) As String
        Try
            Using cmd As New MySqlCommand("select billno from billrg where (rgvhid=@id) and (rg_paid<>0) order by trnasid;", mySqlConn)
                cmd.Parameters.AddWithValue("@id", Val(pRGVoucherID))
                Dim nos As New List(Of String)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        nos.Add(rd("billno").ToString)
                    End While
                End Using
                Return String.Join(",", nos)
            End Using
        Catch ex As Exception
            ShowError("GetRgPaidPurchaseBills", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Lays a receipt/payment voucher out horizontally: its add/less lines (columns ALOUTPUT, the
    ''' add/less name, and ALAMOUNT) become one column per name, "_" &amp; name, holding the amount,
    ''' and the other columns stay as they are. With pOneRowPerBill the lines of one bill (BILID)
    ''' make one row with their amounts added up; otherwise each line keeps its own row. A table
    ''' without add/less columns comes back unchanged. The result is the only table of the set.
    ''' </summary>
    Public Function SetHorizVoucher(ByVal pTable As DataTable, ByVal mySqlConn As MySqlConnection, Optional ByVal pOneRowPerBill As Boolean = False) As DataSet
        Dim ds As New DataSet
        Dim outT As New DataTable(If(pTable.TableName = "", "RECPAYVOHER", pTable.TableName))
        Try
            Dim nameCol As DataColumn = pTable.Columns("ALOUTPUT")
            Dim amtCol As DataColumn = pTable.Columns("ALAMOUNT")
            Dim billCol As DataColumn = pTable.Columns("BILID")
            For Each c As DataColumn In pTable.Columns
                If c IsNot nameCol AndAlso c IsNot amtCol Then outT.Columns.Add(c.ColumnName, c.DataType)
            Next
            If nameCol IsNot Nothing AndAlso amtCol IsNot Nothing Then
                For Each r As DataRow In pTable.Rows
                    Dim nm As String = r(nameCol).ToString.Trim
                    If nm.Length > 0 AndAlso Not outT.Columns.Contains("_" & nm) Then outT.Columns.Add("_" & nm, GetType(Double)).DefaultValue = 0.0
                Next
            End If
            Dim byBill As New Dictionary(Of String, DataRow)
            For Each r As DataRow In pTable.Rows
                Dim nr As DataRow = Nothing
                Dim key As String = If(billCol Is Nothing, "", r(billCol).ToString)
                If pOneRowPerBill AndAlso billCol IsNot Nothing AndAlso byBill.ContainsKey(key) Then
                    nr = byBill(key)
                Else
                    nr = outT.NewRow()
                    For Each c As DataColumn In pTable.Columns
                        If c IsNot nameCol AndAlso c IsNot amtCol Then nr(c.ColumnName) = r(c)
                    Next
                    outT.Rows.Add(nr)
                    If pOneRowPerBill AndAlso billCol IsNot Nothing Then byBill(key) = nr
                End If
                If nameCol IsNot Nothing AndAlso amtCol IsNot Nothing Then
                    Dim nm As String = r(nameCol).ToString.Trim
                    If nm.Length > 0 Then nr("_" & nm) = CDbl(nr("_" & nm)) + Val(r(amtCol).ToString)
                End If
            Next
        Catch ex As Exception
            ShowError("SetHorizVoucher", ex)
        End Try
        ds.Tables.Add(outT)
        Return ds
    End Function

    ''' <summary>
    ''' The layout saved as default for a menu (window) and company (defaultsas.prn_default), of
    ''' the given printer type ("" for any). It is kept as "LAYOUT" or "LAYOUT;OPTION" (the print
    ''' option chosen with it): with pWithOption the whole value comes back, and the caller's
    ''' pPrintOption (when 0 or above) is added where none was saved; otherwise only the layout.
    ''' "" when nothing is saved.
    ''' </summary>
    Public Function GetDefaultPrintFormat(ByVal pMenuType As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection,
                                          Optional ByVal pPrinterType As String = "WIN", Optional ByVal pPrintOption As Integer = -1, Optional ByVal pWithOption As Boolean = False) As String
        Dim s As String = ""
        Try
            Using cmd As New MySqlCommand("select prn_name from defaultsas.prn_default where (menutype=@m) and (coid=@c) and ((@t='') or (prn_type=@t)) limit 1;", mySqlConn)
                cmd.Parameters.AddWithValue("@m", pMenuType)
                cmd.Parameters.AddWithValue("@c", pCompanyID)
                cmd.Parameters.AddWithValue("@t", pPrinterType)
                Dim r As Object = cmd.ExecuteScalar()
                If r IsNot Nothing AndAlso Not IsDBNull(r) Then s = CStr(r)
            End Using
        Catch ex As Exception
            ShowError("GetDefaultPrintFormat", ex)
        End Try
        If Not pWithOption Then Return s.Split(";"c)(0)
        If s.Length > 0 AndAlso Not s.Contains(";") AndAlso pPrintOption >= 0 Then s &= ";" & pPrintOption.ToString
        Return s
    End Function

    ''' <summary>
    ''' Saves the layout (and the print option when 0 or above) as the default of the menu and
    ''' company for that printer type, in place of the one saved before. Returns True when saved.
    ''' </summary>
    Public Function SetDefaultPrintFormat(ByVal pMenuType As Integer, ByVal pCompanyID As Integer, ByVal pLayout As String, ByVal mySqlConn As MySqlConnection,
                                          Optional ByVal pPrinterType As String = "WIN", Optional ByVal pPrintOption As Integer = -1) As Boolean
        Try
            Using cmd As New MySqlCommand("delete from defaultsas.prn_default where (menutype=@m) and (coid=@c) and (prn_type=@t); " &
                                          "insert into defaultsas.prn_default (coid, menutype, prn_name, prn_type) values (@c, @m, @n, @t);", mySqlConn)
                cmd.Parameters.AddWithValue("@m", pMenuType)
                cmd.Parameters.AddWithValue("@c", pCompanyID)
                cmd.Parameters.AddWithValue("@t", pPrinterType)
                cmd.Parameters.AddWithValue("@n", pLayout.Trim & If(pPrintOption >= 0, ";" & pPrintOption.ToString, ""))
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            ShowError("SetDefaultPrintFormat", ex)
        End Try
        Return False
    End Function

End Class
