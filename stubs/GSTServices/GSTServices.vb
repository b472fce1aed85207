' Stand-in for the online GST services the program calls (the Masters India GSP, as 035's
' WebService and 065's e-way window address them): the OAuth token, the GSTIN search, return
' tracking, the search hit count, e-invoice (IRN) and e-way bill generation. It answers from the
' request it gets, in the JSON shapes the program's parsers read, and knows no taxpayer but those
' that the e-invoices and e-way bills it has accepted name.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Module Program
    ''' <summary>
    ''' GSTServices.exe [port]: serves http://127.0.0.1:port/ (8077 when no port is given) until it is
    ''' ended.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        Dim server As New GSTServer(If(args.Length > 0, CInt(args(0)), 8077))
        server.Start()
        Console.WriteLine("GSTServices listening on " & server.BaseUrl)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module

Public Class GSTServer
    Private Const Chars36 As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    ''' <summary>The state of each GST state code, the first two digits of a GSTIN.</summary>
    Public Shared ReadOnly States As New Dictionary(Of String, String) From {
        {"01", "Jammu and Kashmir"}, {"02", "Himachal Pradesh"}, {"03", "Punjab"}, {"04", "Chandigarh"},
        {"05", "Uttarakhand"}, {"06", "Haryana"}, {"07", "Delhi"}, {"08", "Rajasthan"}, {"09", "Uttar Pradesh"},
        {"10", "Bihar"}, {"11", "Sikkim"}, {"12", "Arunachal Pradesh"}, {"13", "Nagaland"}, {"14", "Manipur"},
        {"15", "Mizoram"}, {"16", "Tripura"}, {"17", "Meghalaya"}, {"18", "Assam"}, {"19", "West Bengal"},
        {"20", "Jharkhand"}, {"21", "Odisha"}, {"22", "Chhattisgarh"}, {"23", "Madhya Pradesh"}, {"24", "Gujarat"},
        {"25", "Daman and Diu"}, {"26", "Dadra and Nagar Haveli and Daman and Diu"}, {"27", "Maharashtra"},
        {"28", "Andhra Pradesh (Before Division)"}, {"29", "Karnataka"}, {"30", "Goa"}, {"31", "Lakshadweep"},
        {"32", "Kerala"}, {"33", "Tamil Nadu"}, {"34", "Puducherry"}, {"35", "Andaman and Nicobar Islands"},
        {"36", "Telangana"}, {"37", "Andhra Pradesh"}, {"38", "Ladakh"}, {"97", "Other Territory"},
        {"99", "Centre Jurisdiction"}}

    Private ReadOnly _listener As New HttpListener
    Private ReadOnly _key As Byte() = Guid.NewGuid.ToByteArray()                     ' signs the QR codes
    Private ReadOnly _tokens As New Dictionary(Of String, String)                    ' token -> user
    Private ReadOnly _hits As New Dictionary(Of String, Integer)                     ' user -> searches answered
    Private ReadOnly _taxpayers As New Dictionary(Of String, JObject)                ' GSTIN -> what requests told
    Private ReadOnly _irns As New HashSet(Of String)
    Private ReadOnly _ewayDocs As New HashSet(Of String)
    Public ReadOnly BaseUrl As String

    Public Sub New(ByVal port As Integer)
        BaseUrl = "http://127.0.0.1:" & port & "/"
        _listener.Prefixes.Add(BaseUrl)
    End Sub

    Public Sub Start()
        _listener.Start()
        Dim t As New Threading.Thread(AddressOf Listen) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Listen()
        While _listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = _listener.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            Dim reply As JObject
            Try
                reply = Answer(ctx.Request)
            Catch ex As Exception
                reply = New JObject From {{"message", ex.Message}}
            End Try
            Dim data As Byte() = Encoding.UTF8.GetBytes(reply.ToString(Formatting.None))
            ctx.Response.ContentType = "application/json"
            ctx.Response.ContentLength64 = data.Length
            ctx.Response.OutputStream.Write(data, 0, data.Length)
            ctx.Response.Close()
        End While
    End Sub

    Private Function Answer(ByVal req As HttpListenerRequest) As JObject
        Dim body As String = ""
        If req.HasEntityBody Then
            Using r As New StreamReader(req.InputStream, Encoding.UTF8)
                body = r.ReadToEnd()
            End Using
        End If
        SyncLock Me
            Select Case req.Url.AbsolutePath.TrimEnd("/"c).ToLowerInvariant()
                Case "" : Return New JObject From {{"service", "GSTServices"}}
                Case "/oauth/access_token" : Return Token(Parse(body))
                Case "/commonapis/searchgstin" : Return SearchGSTIN(UserOf(req), req.QueryString("gstin"))
                Case "/commonapis/trackreturns" : Return TrackReturns(UserOf(req), req.QueryString("gstin"), req.QueryString("fy"))
                Case "/commonapis/countapi" : Return CountApi(UserOf(req))
                Case "/generateeinvoice" : Return EInvoice(Parse(body))
                Case "/ewaybillsgenerate" : Return EWayBill(Parse(body))
            End Select
        End SyncLock
        Return New JObject From {{"message", "Not found: " & req.Url.AbsolutePath}}
    End Function

#Region "GSTIN"
    ''' <summary>
    ''' True for a GSTIN of a known state code, a PAN, an entity number, Z and the check character
    ''' that its first fourteen give.
    ''' </summary>
    Public Shared Function IsValidGSTIN(ByVal g As String) As Boolean
        If Not Regex.IsMatch(If(g, ""), "^[0-9]{2}[A-Z]{5}[0-9]{4}[A-Z][1-9A-Z]Z[0-9A-Z]$") Then Return False
        Return States.ContainsKey(g.Substring(0, 2)) AndAlso g(14) = CheckChar(g)
    End Function

    ''' <summary>The check character of a GSTIN: Luhn mod 36 over its first fourteen characters.</summary>
    Public Shared Function CheckChar(ByVal g As String) As Char
        Dim sum As Integer = 0
        For i As Integer = 0 To 13
            Dim v As Integer = Chars36.IndexOf(g(i)) * If(i Mod 2 = 1, 2, 1)
            sum += v \ 36 + v Mod 36
        Next
        Return Chars36((36 - sum Mod 36) Mod 36)
    End Function

    ''' <summary>The PAN holder's status, the fourth character of the PAN in the GSTIN.</summary>
    Private Shared Function Constitution(ByVal g As String) As String
        Select Case g(5)
            Case "P"c : Return "Proprietorship"
            Case "F"c : Return "Partnership"
            Case "C"c : Return "Company"
            Case "H"c : Return "Hindu Undivided Family"
            Case "A"c : Return "Association of Persons"
            Case "B"c : Return "Body of Individuals"
            Case "T"c : Return "Trust"
            Case "L"c : Return "Local Authority"
            Case "J"c : Return "Artificial Juridical Person"
            Case "G"c : Return "Government"
        End Select
        Return ""
    End Function

    Private Function SearchGSTIN(ByVal user As String, ByVal gstin As String) As JObject
        If user Is Nothing Then Return New JObject From {{"message", "Invalid access token"}}
        gstin = If(gstin, "").Trim.ToUpperInvariant()
        If Not IsValidGSTIN(gstin) Then Return New JObject From {{"error", True}, {"data", "Invalid GSTIN " & gstin}}
        _hits(user) = CountOf(user) + 1
        Dim known As JObject = Nothing
        _taxpayers.TryGetValue(gstin, known)
        Dim addr As New JObject From {
            {"bnm", KnownValue(known, "bnm")}, {"st", KnownValue(known, "st")}, {"loc", KnownValue(known, "loc")}, {"bno", ""},
            {"stcd", States(gstin.Substring(0, 2))}, {"dst", ""}, {"city", KnownValue(known, "city")}, {"flno", ""},
            {"lt", ""}, {"pncd", KnownValue(known, "pncd")}, {"lg", ""}}
        Dim data As New JObject From {
            {"stjCd", ""}, {"lgnm", KnownValue(known, "lgnm")}, {"dty", ""}, {"nba", New JArray("")}, {"gstin", gstin},
            {"ctb", Constitution(gstin)}, {"pradr", New JObject From {{"addr", addr}}},
            {"sts", If(known Is Nothing, "", "Active")}, {"tradeNam", KnownValue(known, "tradeNam")}}
        Return New JObject From {{"error", False}, {"data", data}}
    End Function

    Private Function TrackReturns(ByVal user As String, ByVal gstin As String, ByVal fy As String) As JObject
        If user Is Nothing Then Return New JObject From {{"message", "Invalid access token"}}
        Dim m As Match = Regex.Match(If(fy, ""), "^([0-9]{4})-([0-9]{2})$")
        Dim problem As String = ""
        If Not IsValidGSTIN(If(gstin, "").Trim.ToUpperInvariant()) Then
            problem = "Invalid GSTIN " & gstin
        ElseIf Not m.Success OrElse (CInt(m.Groups(1).Value) + 1) Mod 100 <> CInt(m.Groups(2).Value) Then
            problem = "Invalid financial year " & fy
        End If
        If problem.Length > 0 Then
            Return New JObject From {{"error", True}, {"data", New JObject From {{"error", New JObject From {{"message", problem}}}}}}
        End If
        ' No return is filed through this stand-in, so the list of filed returns is empty.
        Return New JObject From {{"error", False}, {"data", New JObject From {{"EFiledlist", New JArray()}}}}
    End Function

    Private Function CountApi(ByVal user As String) As JObject
        If user Is Nothing Then Return New JObject From {{"message", "Invalid access token"}}
        Return New JObject From {{"count", CountOf(user)}}
    End Function

    Private Function CountOf(ByVal user As String) As Integer
        Dim n As Integer = 0
        _hits.TryGetValue(user, n)
        Return n
    End Function

    ''' <summary>Keeps what an accepted request told of a taxpayer; blank values keep what was known.</summary>
    Private Sub Learn(ByVal gstin As String, ByVal legal As String, ByVal trade As String, ByVal addr1 As String, ByVal addr2 As String, ByVal place As String, ByVal pin As String)
        If Not IsValidGSTIN(gstin) Then Exit Sub
        If Not _taxpayers.ContainsKey(gstin) Then _taxpayers(gstin) = New JObject
        Dim t As JObject = _taxpayers(gstin)
        Dim names() As String = {"lgnm", "tradeNam", "bnm", "st", "loc", "city", "pncd"}
        Dim values() As String = {legal, trade, addr1, addr2, place, place, pin}
        For i As Integer = 0 To names.Length - 1
            If values(i).Length > 0 Then t(names(i)) = values(i)
        Next
    End Sub

    Private Shared Function KnownValue(ByVal t As JObject, ByVal name As String) As String
        If t Is Nothing OrElse t(name) Is Nothing Then Return ""
        Return t(name).ToString()
    End Function
#End Region

#Region "token"
    Private Function Token(ByVal b As JObject) As JObject
        Dim user As String = Field(b, "username")
        ' Any non-empty username, password, client_id and client_secret with the password grant
        ' get a token, because nothing is checked against an account; an OAuth server of the real
        ' service answers invalid_grant when the credentials are wrong.
        If user = "" Or Field(b, "password") = "" Or Field(b, "client_id") = "" Or Field(b, "client_secret") = "" Or Field(b, "grant_type") <> "password" Then
            Return New JObject From {{"error", "invalid_grant"}, {"error_description", "Invalid credentials given."}}
        End If
        Dim tok As String = HexOf(HashOf(user & "|" & Field(b, "client_id") & "|" & Guid.NewGuid.ToString))
        _tokens(tok) = user
        ' Tokens stay in _tokens until the process ends and are never timed out, so a token still
        ' works long after the 21600 seconds announced in expires_in; an OAuth server stops
        ' accepting a token once that lifetime has passed.
        Return New JObject From {{"access_token", tok}, {"expires_in", 21600}, {"token_type", "Bearer"}, {"scope", "read write"}}
    End Function

    Private Function UserOf(ByVal req As HttpListenerRequest) As String
        Dim auth As String = If(req.Headers("Authorization"), "")
        Dim user As String = Nothing
        If auth.StartsWith("Bearer ") Then _tokens.TryGetValue(auth.Substring(7).Trim, user)
        Return user
    End Function
#End Region

#Region "e-invoice"
    Private Function EInvoice(ByVal b As JObject) As JObject
        If b Is Nothing Then Return EInvoiceFailed({"The request is not valid JSON"})
        If Not _tokens.ContainsKey(Field(b, "access_token")) Then Return EInvoiceFailed({"Invalid access token"})
        Dim errors As New List(Of String)
        Dim seller As String = Field(b, "seller_details.gstin").ToUpperInvariant()
        Dim buyer As String = Field(b, "buyer_details.gstin").ToUpperInvariant()
        Dim docType As String = Field(b, "document_details.document_type").ToUpperInvariant()
        Dim docNo As String = Field(b, "document_details.document_number").ToUpperInvariant()
        Dim docDate As Date = CheckDocument(b, "document_details.document_date", docNo, errors)
        If Not IsValidGSTIN(seller) Then errors.Add("Seller GSTIN " & seller & " is invalid")
        If Field(b, "user_gstin").ToUpperInvariant() <> seller Then errors.Add("user_gstin must be the seller's GSTIN")
        If buyer <> "URP" AndAlso Not IsValidGSTIN(buyer) Then errors.Add("Buyer GSTIN " & buyer & " is invalid")
        If buyer = seller Then errors.Add("Buyer and seller GSTIN cannot be the same")
        If Array.IndexOf({"INV", "CRN", "DBN"}, docType) < 0 Then errors.Add("document_type must be INV, CRN or DBN")
        Dim items As JArray = TryCast(b.SelectToken("item_list"), JArray)
        If items Is Nothing OrElse items.Count = 0 Then
            errors.Add("item_list must hold at least one item")
        Else
            Dim sum As Double = 0
            For Each it As JToken In items
                sum += Number(it, "assessable_value")
                CheckHsn(Field(it, "hsn_code"), errors)
            Next
            Dim total As Double = Number(b, "value_details.total_assessable_value")
            If Math.Abs(sum - total) > 1 Then errors.Add(String.Format(CultureInfo.InvariantCulture, "total_assessable_value {0:0.00} is not the sum of the items' assessable values {1:0.00}", total, sum))
        End If
        If errors.Count > 0 Then Return EInvoiceFailed(errors)

        ' The IRN is the SHA-256 of the seller's GSTIN, the financial year, document type and number.
        Dim fyStart As Integer = If(docDate.Month >= 4, docDate.Year, docDate.Year - 1)
        Dim irn As String = HexOf(HashOf(seller & fyStart & "-" & ((fyStart + 1) Mod 100).ToString("00") & docType & docNo))
        If _irns.Contains(irn) Then Return EInvoiceFailed({"Duplicate IRN"})
        _irns.Add(irn)
        Dim ackDt As Date = Date.Now
        Dim ackNo As Long = CLng("1" & ackDt.ToString("yy") & (Convert.ToUInt64(irn.Substring(0, 15), 16) Mod 1000000000000UL).ToString("000000000000"))
        Dim qrData As New JObject From {
            {"SellerGstin", seller}, {"BuyerGstin", buyer}, {"DocNo", docNo}, {"DocTyp", docType},
            {"DocDt", docDate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)},
            {"TotInvVal", Number(b, "value_details.total_invoice_value")}, {"ItemCnt", items.Count},
            {"MainHsnCode", Field(items(0), "hsn_code")}, {"Irn", irn}, {"IrnDt", ackDt.ToString("yyyy-MM-dd HH:mm:ss")}}
        For Each party As String In {"seller_details", "buyer_details"}
            Learn(Field(b, party & ".gstin").ToUpperInvariant(), Field(b, party & ".legal_name"), Field(b, party & ".trade_name"),
                  Field(b, party & ".address1"), Field(b, party & ".address2"), Field(b, party & ".location"), Field(b, party & ".pincode"))
        Next
        Dim message As New JObject From {
            {"AckNo", ackNo}, {"AckDt", ackDt.ToString("yyyy-MM-dd HH:mm:ss")}, {"Irn", irn},
            {"SignedQRCode", Jwt(New JObject From {{"data", qrData.ToString(Formatting.None)}, {"iss", "NIC"}})},
            {"Status", "ACT"}, {"alert", ""}}
        Return New JObject From {{"results", New JObject From {
            {"message", message}, {"errorMessage", ""}, {"InfoDtls", ""}, {"status", "Success"}, {"code", 200}}}}
    End Function

    Private Shared Function EInvoiceFailed(ByVal errors As IEnumerable(Of String)) As JObject
        Dim text As String = String.Join("|", errors)
        Return New JObject From {{"results", New JObject From {
            {"message", text}, {"errorMessage", text}, {"InfoDtls", ""}, {"status", "Failed"}, {"code", 204}}}}
    End Function

    ''' <summary>A JSON web token of the payload, signed (HS256) with this stand-in's own key.</summary>
    Private Function Jwt(ByVal payload As JObject) As String
        ' The signature is HMAC-SHA256 under _key, which is a GUID's bytes drawn anew for each
        ' run, so a SignedQRCode from here verifies only against this run's key. The invoice
        ' registration portal instead signs its QR codes with its private key, and anyone can
        ' check them with the public key it publishes.
        Dim s As String = B64Url(Encoding.UTF8.GetBytes("{""alg"":""HS256"",""typ"":""JWT""}")) & "." & B64Url(Encoding.UTF8.GetBytes(payload.ToString(Formatting.None)))
        Using h As New HMACSHA256(_key)
            Return s & "." & B64Url(h.ComputeHash(Encoding.ASCII.GetBytes(s)))
        End Using
    End Function
#End Region

#Region "e-way bill"
    Private Function EWayBill(ByVal b As JObject) As JObject
        If b Is Nothing Then Return EWayFailed({"The request is not valid JSON"})
        If Not _tokens.ContainsKey(Field(b, "access_token")) Then Return EWayFailed({"Invalid access token"})
        Dim errors As New List(Of String)
        Dim user As String = Field(b, "userGstin").ToUpperInvariant()
        Dim consignor As String = Field(b, "gstin_of_consignor").ToUpperInvariant()
        Dim consignee As String = Field(b, "gstin_of_consignee").ToUpperInvariant()
        Dim docNo As String = Field(b, "document_number").ToUpperInvariant()
        Dim docType As String = Field(b, "document_type")
        CheckDocument(b, "document_date", docNo, errors)
        If Not IsValidGSTIN(user) Then errors.Add("userGstin " & user & " is invalid")
        If consignor <> "URP" AndAlso Not IsValidGSTIN(consignor) Then errors.Add("gstin_of_consignor " & consignor & " is invalid")
        If consignee <> "URP" AndAlso Not IsValidGSTIN(consignee) Then errors.Add("gstin_of_consignee " & consignee & " is invalid")
        If user <> consignor AndAlso user <> consignee Then errors.Add("userGstin must be the consignor's or the consignee's GSTIN")
        If docType = "" Then errors.Add("document_type is required")
        For Each pin As String In {"pincode_of_consignor", "pincode_of_consignee"}
            If Not Regex.IsMatch(Field(b, pin), "^[1-9][0-9]{5}$") Then errors.Add(pin & " must be a six-digit PIN code")
        Next
        Dim distance As Integer = 0
        Dim distText As String = Field(b, "transportation_distance")
        If distText <> "" AndAlso (Not Integer.TryParse(distText, distance) OrElse distance < 0 OrElse distance > 4000) Then
            errors.Add("transportation_distance must be 0 to 4000 km")
        End If
        Dim vehicle As String = Field(b, "vehicle_number").ToUpperInvariant().Replace(" ", "")
        Dim transporter As String = Field(b, "transporter_id").ToUpperInvariant()
        If vehicle = "" AndAlso transporter = "" Then errors.Add("vehicle_number or transporter_id is required")
        If vehicle <> "" AndAlso Not Regex.IsMatch(vehicle, "^([A-Z]{2}[0-9]{1,2}[A-Z]{0,3}[0-9]{4}|TR[0-9A-Z]{5,13})$") Then errors.Add("vehicle_number " & vehicle & " is not a vehicle registration number")
        If transporter <> "" AndAlso Not Regex.IsMatch(transporter, "^[0-9]{2}[0-9A-Z]{13}$") Then errors.Add("transporter_id " & transporter & " is invalid")
        Dim items As JArray = TryCast(b.SelectToken("itemList"), JArray)
        If items Is Nothing OrElse items.Count = 0 Then
            errors.Add("itemList must hold at least one item")
        Else
            For Each it As JToken In items
                CheckHsn(Field(it, "hsn_code"), errors)
            Next
        End If
        Dim docKey As String = consignor & "|" & docType.ToUpperInvariant() & "|" & docNo
        If errors.Count = 0 AndAlso _ewayDocs.Contains(docKey) Then errors.Add("An e-way bill is already generated for this document")
        If errors.Count > 0 Then Return EWayFailed(errors)
        _ewayDocs.Add(docKey)

        Dim generated As Date = Date.Now
        Dim ewbNo As Long = 100000000000L + CLng(Convert.ToUInt64(HexOf(HashOf(user & "|" & docKey & "|" & Field(b, "document_date"))).Substring(0, 15), 16) Mod 900000000000UL)
        ' Part A alone (a transporter, no vehicle) gives no validity yet. With a vehicle, a regular
        ' cargo has one day for each 200 km or part of it (20 km for over-dimensional cargo), a day
        ' ending at midnight after the date of generation.
        Dim validUpto As String = ""
        Dim alert As String = ""
        If vehicle <> "" Then
            Dim perDay As Integer = If(Field(b, "vehicle_type").ToUpperInvariant().StartsWith("O"), 20, 200)
            Dim days As Integer = Math.Max(1, CInt(Math.Ceiling(distance / perDay)))
            If distance = 0 Then alert = "No distance given: valid for one day"
            validUpto = generated.Date.AddDays(days).AddHours(23).AddMinutes(59).ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture)
        End If
        For Each party As String In {"consignor", "consignee"}
            Learn(Field(b, "gstin_of_" & party).ToUpperInvariant(), Field(b, "legal_name_of_" & party), "",
                  Field(b, "address1_of_" & party), Field(b, "address2_of_" & party), Field(b, "place_of_" & party), Field(b, "pincode_of_" & party))
        Next
        Dim message As New JObject From {
            {"ewayBillNo", ewbNo}, {"ewayBillDate", generated.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture)},
            {"validUpto", validUpto}, {"alert", alert}, {"error", False}, {"url", ""}}
        Return New JObject From {{"results", New JObject From {{"message", message}, {"status", "Success"}, {"code", 200}}}}
    End Function

    Private Shared Function EWayFailed(ByVal errors As IEnumerable(Of String)) As JObject
        Return New JObject From {{"results", New JObject From {{"message", String.Join("|", errors)}, {"status", "Failed"}, {"code", 204}}}}
    End Function
#End Region

#Region "request checks"
    ''' <summary>
    ''' Checks the document number (1 to 16 letters, digits, / or -, not starting with 0, / or -) and
    ''' its date (dd/mm/yyyy, not in the future); gives the date.
    ''' </summary>
    Private Shared Function CheckDocument(ByVal b As JObject, ByVal datePath As String, ByVal docNo As String, ByVal errors As List(Of String)) As Date
        Dim d As Date
        If Not Regex.IsMatch(docNo, "^[A-Z1-9][A-Z0-9/-]{0,15}$") Then errors.Add("document_number " & docNo & " must be 1 to 16 letters, digits, / or -, not starting with 0, / or -")
        If Not Date.TryParseExact(Field(b, datePath), "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
            errors.Add("document_date " & Field(b, datePath) & " must be dd/mm/yyyy")
        ElseIf d > Date.Today Then
            errors.Add("document_date " & Field(b, datePath) & " cannot be a future date")
        End If
        Return d
    End Function

    Private Shared Sub CheckHsn(ByVal hsn As String, ByVal errors As List(Of String))
        If Not Regex.IsMatch(hsn, "^([0-9]{4}|[0-9]{6}|[0-9]{8})$") Then errors.Add("HSN code " & hsn & " must be 4, 6 or 8 digits")
    End Sub

    Private Shared Function Parse(ByVal body As String) As JObject
        Try
            Return JObject.Parse(body)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Shared Function Field(ByVal t As JToken, ByVal path As String) As String
        Dim v As JToken = If(t Is Nothing, Nothing, t.SelectToken(path))
        If v Is Nothing OrElse v.Type = JTokenType.Null Then Return ""
        If TypeOf v Is JValue Then Return Convert.ToString(CType(v, JValue).Value, CultureInfo.InvariantCulture).Trim
        Return v.ToString().Trim
    End Function

    Private Shared Function Number(ByVal t As JToken, ByVal path As String) As Double
        Dim d As Double = 0
        Double.TryParse(Field(t, path), NumberStyles.Float, CultureInfo.InvariantCulture, d)
        Return d
    End Function

    Private Shared Function HashOf(ByVal s As String) As Byte()
        Using h As SHA256 = SHA256.Create()
            Return h.ComputeHash(Encoding.UTF8.GetBytes(s))
        End Using
    End Function

    Private Shared Function HexOf(ByVal bytes As Byte()) As String
        Return String.Concat(bytes.Select(Function(x) x.ToString("x2")))
    End Function

    Private Shared Function B64Url(ByVal bytes As Byte()) As String
        Return Convert.ToBase64String(bytes).TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
    End Function
#End Region
End Class
