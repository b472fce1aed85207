' Opens one MySQL connection per instance and uses it for license lookups through Licx and queries
' through the Fetch service. It builds form-encoded parameter strings from the first company row,
' the ledger payment rows and the license serial, then POSTs them to web endpoints. A registration
' flag is recorded in defaultsas.companyindex. The constructor must open the connection before any
' other call is useful. After CloseWebServices, the helper objects are gone and later calls fail
' or fall back to defaults.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Public Class WebServices
    ''' <summary>
    ''' Every license query below passes _CONN to this helper, so it depends on the connection
    ''' opened in New.
    ''' </summary>
    Private _licx As Licx
    Private _CONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch

    Public Function IsInternetConnected() As Boolean
        Try
            Using client = New System.Net.WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function GetUKey() As String
        Dim SRT As String = ""
        Try
            ' The serial source is chosen per machine: the system serial when IsthisServer is
            ' true, otherwise the serial stored in the database. Errors are swallowed and give "".
            If _licx.IsthisServer(_CONN) Then
                SRT = _licx.GetSystemSerial()
            Else
                SRT = _licx.GetDBSerial(_CONN)
            End If
        Catch ex As Exception
        End Try
        Return SRT
    End Function
    Public Function GetSerialKey() As String
        Dim SRT As String = ""
        Try
            If _licx.IsthisServer(_CONN) Then
                ' The result is laid out as serial, "-", encrypted activation date and encrypted
                ' trial-day count, with no separator between the two encrypted parts.
                ' ClientRegisterParams takes the text before the first "-" as the UKEY.
                SRT = _licx.GetSystemSerial() & "-" & _licx.EncryMyString(_licx.GetActivatedDate(_CONN).ToString) & _licx.EncryMyString(_licx.GetMaxTrialDays(_CONN).ToString)
            Else
                SRT = _licx.GetDBSerial(_CONN) & "-" & _licx.EncryMyString(_licx.GetActivatedDate(_CONN).ToString) & _licx.EncryMyString(_licx.GetMaxTrialDays(_CONN).ToString)
            End If
        Catch ex As Exception
        End Try
        Return SRT
    End Function
    Public Function PostToWebServer(ByVal url As String, ByVal postParam As String, ByRef PostResponseString As String) As Boolean
        Dim bRet As Boolean = False
        Dim postBytes As Byte() = Nothing
        Dim requestStream As IO.Stream = Nothing
        Dim request As System.Net.WebRequest = Nothing
        Dim response As System.Net.WebResponse = Nothing
        Dim readerFromResponse As IO.StreamReader = Nothing
        Try
            postBytes = System.Text.Encoding.UTF8.GetBytes(postParam)
            request = System.Net.WebRequest.Create(url)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength is the UTF-8 byte count, not the character count, so non-ASCII
            ' parameters still match the bytes written.
            request.ContentLength = postBytes.Length
            requestStream = request.GetRequestStream()
            requestStream.Write(postBytes, 0, postBytes.Length)
            requestStream.Close()
            'Get response... and get stream content..
            response = request.GetResponse()
            ' requestStream is reused for the response body. PostResponseString is assigned only
            ' when the whole exchange succeeds and stays unchanged on failure.
            requestStream = response.GetResponseStream()
            readerFromResponse = New IO.StreamReader(requestStream)
            PostResponseString = readerFromResponse.ReadToEnd()
            readerFromResponse.Close()
            requestStream.Close()
            response.Close()
            bRet = True
        Catch ex As Exception
            bRet = False
        Finally
            postBytes = Nothing
            requestStream = Nothing
            request = Nothing
            response = Nothing
            readerFromResponse = Nothing
        End Try
        Return bRet
    End Function
    Private Function ClientRegisterParams() As String
        Dim sQ As String = ""
        Dim myDT As New DataTable
        Dim QueryString As String = ""
        Dim cSerialKey As String = GetSerialKey()
        Dim cCompName As String = ""
        Dim cAddress As String = ""
        Dim cPhone As String = ""
        Dim cUKey As String = ""
        Dim lastpay As String = " "

        Try
            ' If the serial is empty, Split returns one empty element, so cUKey becomes "" rather
            ' than raising.
            cUKey = cSerialKey.Split("-"c)(0)
            ' Only the lowest-TrnasID company row is used. The state name is upper-cased and falls
            ' back to a space when no state matches.
            QueryString = "select companymaster.*,upper(ifnull(statemaster.StName,space(1))) as statename from companymaster left join statemaster on (statemaster.trnasid=companymaster.costate) order by TrnasID limit 1;"
            myDT = _Services.ExecuteQuery(QueryString, _CONN).Tables(0)
            If myDT.Rows.Count > 0 Then
                cCompName = myDT.Rows(0)("CoName")
                cAddress = myDT.Rows(0)("coshopno") & " " & myDT.Rows(0)("costreetrd") & " " & myDT.Rows(0)("coothers") & " " & myDT.Rows(0)("cityname") & " " & myDT.Rows(0)("statename")
                cPhone = myDT.Rows(0)("comobile") & " " & myDT.Rows(0)("cophone")
                ' Free-text values pass through cs so that a stray "&" cannot start a new form
                ' field.
                sQ = "SRKEY=" & cSerialKey & " &CUSTMR=" & cs(cCompName) & " &ADD1=" & cs(cAddress) & " &PH=" & cs(cPhone) & " &UKEY=" & cUKey
            End If
            myDT.Reset()
            myDT.Clear()
            ' The rows are grouped per account, but only the first group's cheque, date and net
            ' debit minus credit are reported.
            QueryString = "select IFNULL(GARRETRA.ChequeNo,SPACE(1)) AS CQNO,IFNULL(GARRETRA.AcDate,SPACE(1)) AS CQDT,IFNULL(sum(garretra.DrAmount)-sum(garretra.CrAmount),0) as AMT from GARRETRA left join accountmaster on (accountmaster.TrnasID=garretra.AcTrnasID) where (accountmaster.AcName like '%SOF%AC%S%' OR GARRETRA.Remarks LIKE '%SOF%AC%S%') and (GARRETRA.billid<>-100) GROUP BY garretra.AcTrnasID;"
            myDT = _Services.ExecuteQuery(QueryString, _CONN).Tables(0)
            If myDT.Rows.Count > 0 Then
                ' If the date column holds its blank fallback, Date.Parse throws and the catch
                ' empties the whole parameter string.
                lastpay = "DATE: " & Date.Parse(myDT.Rows(0)("CQDT")).ToString("dd/MM/yyyy") & " | CHEQ: " & myDT.Rows(0)("CQNO").ToString & " | AMT: " & Val(myDT.Rows(0)("AMT")).ToString("0.00")
            End If
            ' LSTPAY is appended only when the company row produced parameters, so a database with
            ' no company returns "".
            If sQ.Trim.Length > 0 Then
                sQ = sQ & " &LSTPAY=" & lastpay
            End If
        Catch ex As Exception
            sQ = ""
        Finally
            myDT.Dispose()
        End Try
        Return sQ
    End Function
    Private Function ClientUpdateParams() As String
        Dim sQ As String = ""
        ' This mirrors ClientRegisterParams without SRKEY. The UKEY comes straight from GetUKey,
        ' and the fields are joined without the leading spaces.
        Dim myDT As New DataTable
        Dim QueryString As String = ""
        Dim cCompName As String = ""
        Dim cAddress As String = ""
        Dim cPhone As String = ""
        Dim cUKey As String = GetUKey()
        Dim lastpay As String = ""
        Try
            QueryString = "select companymaster.*,upper(ifnull(statemaster.StName,space(1))) as statename from companymaster left join statemaster on (statemaster.trnasid=companymaster.costate) order by TrnasID limit 1;"
            myDT = _Services.ExecuteQuery(QueryString, _CONN).Tables(0)
            If myDT.Rows.Count > 0 Then
                cCompName = myDT.Rows(0)("CoName")
                cAddress = myDT.Rows(0)("coshopno") & " " & myDT.Rows(0)("costreetrd") & " " & myDT.Rows(0)("coothers") & " " & myDT.Rows(0)("cityname") & " " & myDT.Rows(0)("statename")
                cPhone = myDT.Rows(0)("comobile") & " " & myDT.Rows(0)("cophone")
                sQ = "CUSTMR=" & cs(cCompName) & "&ADD1=" & cs(cAddress) & "&PH=" & cs(cPhone) & "&UKEY=" & cUKey
            End If
            myDT.Reset()
            myDT.Clear()
            QueryString = "select IFNULL(GARRETRA.ChequeNo,SPACE(1)) AS CQNO,IFNULL(GARRETRA.AcDate,SPACE(1)) AS CQDT,IFNULL(sum(garretra.DrAmount)-sum(garretra.CrAmount),0) as AMT from GARRETRA left join accountmaster on (accountmaster.TrnasID=garretra.AcTrnasID) where (accountmaster.AcName like '%SOF%AC%S%' OR GARRETRA.Remarks LIKE '%SOF%AC%S%') and (GARRETRA.billid<>-100) GROUP BY garretra.AcTrnasID;"
            myDT = _Services.ExecuteQuery(QueryString, _CONN).Tables(0)
            If myDT.Rows.Count > 0 Then
                lastpay = "DATE: " & Date.Parse(myDT.Rows(0)("CQDT")).ToString("dd/MM/yyyy") & " | CHEQ: " & myDT.Rows(0)("CQNO").ToString & " | AMT: " & Val(myDT.Rows(0)("AMT")).ToString("0.00")
            End If
            If sQ.Trim.Length > 0 Then
                sQ = sQ & " &LSTPAY=" & lastpay
            End If
        Catch ex As Exception
            sQ = ""
        Finally
            myDT.Dispose()
        End Try
        Return sQ
    End Function
    Private Function cs(ByVal s As String) As String
        ' The value is stripped for use as a form field. For example, "A&B's/Co" becomes "A AND Bs
        ' Co": the quote is dropped, "/" turns into a space and "&" becomes " AND ".
        Return s.Replace("'", "").Replace("\", " ").Replace("/", " ").Replace("`", "").Replace("&", " AND ").Trim
    End Function
    Public Sub New(ByVal database As String)
        _licx = New Licx
        _Services = New RaldaDor.Services.Fetch(database)
        Try
            ' The connection string comes from the Fetch service built for the given database. On
            ' failure, the user sees an error and the helpers are released at once.
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.CloseWebServices()
        End Try
    End Sub
    Public Function GetMysqlConnection() As MySqlConnection
        Return _CONN
    End Function
    Public Function GetLicenseExpiryDays() As Integer
        Dim x As Integer = 0
        If _licx.IsLicxExisted(_CONN) = True Then
            ' The remaining days are counted from today's date. When no license record exists, the
            ' result is 0.
            Return _licx.GetLicenseRemainingDays(_CONN, Now.Date, x)
        Else
            Return 0
        End If
    End Function
    Public Function GetLicenseActivatedDate() As String
        Return _licx.GetActivatedDate(_CONN).ToString("dd/MM/yyyy")
    End Function
    Public Sub CloseWebServices()
        Try
            ' Clearing the helpers makes later license and query calls fail. Methods wrapped in
            ' Try then return their empty defaults, and the others raise.
            _Services = Nothing
            _licx = Nothing
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                ' The connection is closed only if it is not already closed, so calling this twice
                ' is harmless. The connection object itself is kept.
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    Public Sub RegisterClient()
        ' The steps run in order: skip on a developer key, skip if already registered, then
        ' register only when online.
        If _licx.CheckDeveloperKey = False Then
            If IsRegistered() = False Then
                If IsNewInstallation() = True Then
                    If IsInternetConnected() Then
                        ' A new installation, meaning one with no billmaster rows, registers
                        ' without setting the flag, so it tries again on every call until bills
                        ' exist.
                        Register()
                    End If
                Else
                    If IsInternetConnected() Then
                        Register()
                        ' The flag is written whatever the POST returned, because Register ignores
                        ' the result.
                        UpdateRegisterFlag()
                    End If
                End If
            End If
        End If
    End Sub
    Public Sub Register()
        Dim PostResponseString As String = ""
        ' The server reply is collected but not examined.
        PostToWebServer("https://www.vendor-portal.example/garretra/RegClient.php", ClientRegisterParams, PostResponseString)
    End Sub
    Public Sub UpdateClientRegister()
        If _licx.CheckDeveloperKey = False Then
            Dim PostResponseString As String = ""
            ' Unlike RegisterClient, the flag here is set only when the POST succeeds.
            If PostToWebServer("https://www.vendor-portal.example/garretra/UpdClient.php", ClientUpdateParams, PostResponseString) = True Then
                UpdateRegisterFlag()
            End If
        End If
    End Sub
    Public Sub UpdateLicenseData(ByVal params As String)
        If _licx.CheckDeveloperKey = False Then
            Dim PostResponseString As String = ""
            ' The caller supplies the complete form-encoded parameter string, which is sent
            ' unchanged.
            PostToWebServer("https://www.vendor-portal.example/garretra/mob_sync.php", params, PostResponseString)
        End If
    End Sub
    Private Function IsRegistered() As Boolean
        Dim blnRet As Boolean = False
        Dim QueryString As String = ""
        Try
            ' Any row with exp_xl='1' counts as registered. A query error is treated as not
            ' registered.
            QueryString = "select * from defaultsas.companyindex where (exp_xl='1');"
            If _Services.ExecuteQuery(QueryString, _CONN).Tables(0).Rows.Count > 0 Then
                blnRet = True
            End If
        Catch ex As Exception
        End Try
        Return blnRet
    End Function


    Private Function IsNewInstallation() As Boolean
        Dim blnRet As Boolean = False
        Dim QueryString As String = ""
        Dim mDT As New DataTable
        Try
            QueryString = "select * from billmaster limit 1;"
            mDT = _Services.ExecuteQuery(QueryString, _CONN).Tables(0)
            ' An empty billmaster table means a new installation. A query error returns False,
            ' which routes RegisterClient to the branch that sets the flag.
            If mDT.Rows.Count <= 0 Then
                blnRet = True
            End If
        Catch ex As Exception
        Finally
            If Not IsNothing(mDT) Then mDT.Dispose()
        End Try
        Return blnRet
    End Function
    Private Sub UpdateRegisterFlag()
        Dim QueryString As String = ""
        Try
            QueryString = "select * from defaultsas.companyindex;"
            ' If the table already has rows, every row gets the flag. Otherwise one flagged row is
            ' inserted. Errors are swallowed, so the flag may silently stay unset.
            If _Services.ExecuteQuery(QueryString, _CONN).Tables(0).Rows.Count > 0 Then
                QueryString = "update defaultsas.companyindex set exp_xl='1'; commit;"
            Else
                QueryString = "insert into defaultsas.companyindex (exp_xl) values ('1'); commit;"
            End If
            _Services.ExecuteQuery(QueryString, True, _CONN)
        Catch ex As Exception
        End Try
    End Sub

End Class
