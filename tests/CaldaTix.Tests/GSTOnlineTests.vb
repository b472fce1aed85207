' Drives the program's online GST calls end to end against a local GSTServices.exe, which
' WithServices starts under Mono on a free loopback port. WebService.ServicesUrl points at that
' process for the length of one job and is put back afterwards. Invoice and Items build the
' one-row tables the e-invoice JSON builder takes, and Generate sends that JSON through
' GenerateEInvoice and returns the first result row. The e-invoice tests need only the service.
' The account-master and e-way tests also create a scratch year database and read a hit counter in
' defaultsas.webservices first; in Finally they restore the counter and the thread culture and
' drop the database.
Imports System.Net
Imports System.Net.Sockets
Imports Xunit

''' <summary>
''' The online GST services (035 WebService) through the program's own code, against the stand-in
''' stubs/GSTServices started on a free port, with WebService.ServicesUrl (appSettings
''' GSTServicesUrl) pointing at it: an e-invoice built by 065 JSon and read back by
''' GenerateEInvoice's parser, the account master's GSTIN lookup (074 xtraMaster), and the e-way
''' window's generation job (065 xtraE_Way_Online: json_eway_api, its grid and eway row). MariaDB
''' 127.0.0.1:3310 (db.sh) for the last two.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class GSTOnlineTests

    ''' <summary>
    ''' Scratch year database that NewYearDatabase creates for the account-master and e-way tests;
    ''' each of those tests drops it in its Finally block, so the name can be reused by the next
    ''' run.
    ''' </summary>
    Private Const Db As String = "garretra_gstonline_y2077"
    ''' <summary>
    ''' The first two characters, 24, match seller_state_code in Invoice, so the e-invoice is
    ''' inter-state and carries IGST rather than CGST and SGST.
    ''' </summary>
    Private Const Seller As String = "24AABCR1234K1ZN"
    ''' <summary>
    ''' State code 27 matches buyer_place_of_supply; characters 3 to 12 (AAGFS5678L) are what the
    ''' account master is expected to put in its PAN box after a lookup.
    ''' </summary>
    Private Const Buyer As String = "27AAGFS5678L1ZF"

    ''' <summary>Runs job with the stand-in listening and the services pointed at it.</summary>
    Private Shared Sub WithServices(ByVal job As Action)
        ' Binding to port 0 makes the OS pick a free port; the listener is stopped again at once
        ' so the child process can bind the same number itself.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GSTServices.exe")
        ' The exe path is quoted so a base directory with spaces survives as one argument, and the
        ' port follows as the second. Standard output is redirected so the readiness line can be
        ' read below.
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & port) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' Kept so Finally can restore the URL the rest of the test run expects, whatever the job
        ' does.
        Dim before As String = GARRETRA.License.WebService.ServicesUrl
        Using p As Process = Process.Start(psi)
            Try
                ' Blocks until the child prints its first line, so no request is sent before it is
                ' listening; if it exits without output, ReadLine gives Nothing and the assertion
                ' fails instead of hanging.
                Assert.StartsWith("GSTServices listening", p.StandardOutput.ReadLine())
                ' Switched only after the readiness line, and only for the job; every WebService
                ' call inside job goes to the child's port.
                GARRETRA.License.WebService.ServicesUrl = "http://127.0.0.1:" & port
                ' The CloseDialogsSoon scope covers just the job, so dialogs raised by the windows
                ' under test do not block this thread.
                Using Masters074Tests.CloseDialogsSoon()
                    job()
                End Using
            Finally
                ' Restored before the child is killed, so no later code sees a URL whose listener
                ' is gone.
                GARRETRA.License.WebService.ServicesUrl = before
                p.Kill()
                ' Waiting for exit frees the port and the process handle before the Using block
                ' disposes it.
                p.WaitForExit()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Takes alternating name and value arguments and builds a one-row table whose column types
    ''' come from each value's runtime type, e.g. 395002 gives Int32, 1000.0 Double and "" String.
    ''' An odd count throws at pairs(i + 1), a Nothing value throws at GetType, and a repeated name
    ''' makes Columns.Add throw.
    ''' </summary>
    Private Shared Function OneRow(ByVal ParamArray pairs As Object()) As DataTable
        Dim dt As New DataTable
        For i As Integer = 0 To pairs.Length - 1 Step 2
            dt.Columns.Add(CStr(pairs(i)), pairs(i + 1).GetType)
        Next
        Dim r As DataRow = dt.NewRow
        For i As Integer = 0 To pairs.Length - 1 Step 2
            r(CStr(pairs(i))) = pairs(i + 1)
        Next
        dt.Rows.Add(r)
        Return dt
    End Function

    ''' <summary>An invoice of Seller to Buyer (trade name SHREE TEXTILES, Mumbai), as einvoice_invoice gives it.</summary>
    Private Shared Function Invoice(ByVal docNo As String) As DataTable
        ' The figures agree with Items: 1000 assessable at 5% IGST gives 50 and a total of 1050,
        ' with CGST and SGST at 0 because the seller and buyer state codes differ. The document
        ' date is today in dd/MM/yyyy, so the IRN test below must derive the financial year from
        ' today too.
        Return OneRow("supply_type", "B2B", "transaction_type", "Regular", "user_gstin", Seller, "data_source", "erp",
                      "charge_type", "N", "igst_on_intra", "N", "ecommerce_gstin", "",
                      "document_type", "INV", "document_number", docNo, "document_date", Date.Today.ToString("dd/MM/yyyy"),
                      "seller_gstin", Seller, "seller_legal_name", "RAM FABRICS PVT LTD", "seller_trade_name", "RAM FABRICS",
                      "seller_address1", "12 RING ROAD", "seller_address2", "", "seller_location", "SURAT", "seller_pincode", 395002,
                      "seller_state_code", "24", "seller_phone_number", "", "seller_email", "",
                      "buyer_gstin", Buyer, "buyer_legal_name", "SHREE TEXTILE CO", "buyer_trade_name", "SHREE TEXTILES",
                      "buyer_address1", "4 KALBADEVI ROAD", "buyer_address2", "", "buyer_location", "MUMBAI", "buyer_pincode", 400002,
                      "buyer_place_of_supply", "27", "buyer_state_code", "27", "buyer_phone_number", "", "buyer_email", "",
                      "invoice_remarks", "", "invoice_period_start_date", "", "invoice_period_end_date", "",
                      "total_assessable_value", 1000.0, "total_cgst_value", 0.0, "total_sgst_value", 0.0, "total_igst_value", 50.0,
                      "total_cess_value", 0.0, "total_cess_value_of_state", 0.0, "total_discount", 0.0, "total_other_charge", 0.0,
                      "total_invoice_value", 1050.0, "round_off_amount", 0.0, "total_invoice_value_additional_currency", 0.0)
    End Function

    Private Shared Function Items() As DataTable
        ' One line of 100 MTR at 10 gives total_amount 1000; at gst_rate 5 the IGST is 50 and
        ' total_item_value 1050, matching the invoice totals.
        Return OneRow("item_serial_number", "1", "product_description", "RAYON FABRIC", "is_service", "N", "hsn_code", "5408",
                      "bar_code", "", "quantity", 100.0, "free_quantity", 0.0, "unit", "MTR", "unit_price", 10.0, "total_amount", 1000.0,
                      "pre_tax_value", 0.0, "discount", 0.0, "other_charge", 0.0, "assessable_value", 1000.0, "gst_rate", 5.0,
                      "igst_amount", 50.0, "cgst_amount", 0.0, "sgst_amount", 0.0, "cess_rate", 0.0, "cess_amount", 0.0,
                      "cess_nonadvol_amount", 0.0, "state_cess_rate", 0.0, "state_cess_amount", 0.0,
                      "state_cess_nonadvol_amount", 0.0, "total_item_value", 1050.0)
    End Function

    Private Shared Function Generate(ByVal docNo As String) As DataRow
        ' The JSON is produced by the program's own builder and parsed by GenerateEInvoice's own
        ' reader, so both halves of the round trip are checked. Only row 0 of the returned table
        ' is used, with columns status, irn, ackno, signedqrcode and errormessage.
        Dim json As String = New GARRETRA.GST.JSon().GenerateEInvoiceJSonString(Invoice(docNo), Items(), True)
        Return New GARRETRA.License.WebService().GenerateEInvoice(json, True).Rows(0)
    End Function

    <Fact>
    Public Sub EInvoiceGetsTheIrnOfItsDocumentAndIsRefusedWhenSentAgain()
        WithServices(Sub()
                         Dim ok As DataRow = Generate("GT/101")
                         Assert.Equal("Success", ok("status").ToString)
                         ' Indian financial years start in April, so from January to March the
                         ' year began in the previous calendar year.
                         Dim fyStart As Integer = If(Date.Today.Month >= 4, Date.Today.Year, Date.Today.Year - 1)
                         ' The second part is the next year's last two digits, padded; for a start
                         ' year ending in 99, (fyStart + 1) Mod 100 gives 0, which prints as "00".
                         Dim fy As String = fyStart & "-" & ((fyStart + 1) Mod 100).ToString("00")
                         Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
                             ' The expected IRN is the SHA-256 of seller GSTIN, financial year,
                             ' document type and document number concatenated as UTF-8, written as
                             ' 64 lowercase hex characters.
                             Dim irn As Byte() = sha.ComputeHash(Text.Encoding.UTF8.GetBytes(Seller & fy & "INV" & "GT/101"))
                             Assert.Equal(String.Concat(irn.Select(Function(x) x.ToString("x2"))), ok("irn").ToString)
                         End Using
                         ' Fifteen digits in all, the first of which is 1.
                         Assert.Matches("^1[0-9]{14}$", ok("ackno").ToString)
                         ' Only the shape of the signed QR code is checked: three dot-separated
                         ' segments.
                         Assert.Equal(3, ok("signedqrcode").ToString.Split("."c).Length)

                         ' The same document number is sent again to the same running service, so
                         ' the service has to remember the first IRN for this check.
                         Dim again As DataRow = Generate("GT/101")
                         Assert.Equal("Failed", again("status").ToString)
                         Assert.Equal("", again("irn").ToString)
                         Assert.Equal("Duplicate IRN", again("errormessage").ToString)
                     End Sub)
    End Sub

    <Fact>
    Public Sub AccountMasterFillsTheAccountFromTheGstinLookupAndCountsTheHit()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' en-GB makes dd/MM/yyyy the parsing format on this thread for the windows under test; the
        ' previous culture is put back in Finally.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        NewYearDatabase(Db)
        ' The counter lives in the shared defaultsas database, so it is read before any lookup and
        ' restored in Finally; the assertions compare against this starting value rather than a
        ' fixed number.
        Dim hits As Integer = CInt(Rows("defaultsas", "select gst_hit_cnt from webservices").Rows(0)(0))
        Try
            WithServices(Sub()
                             ' The buyer of an accepted e-invoice is a taxpayer the service knows.
                             Assert.Equal("Success", Generate("GT/102")("status").ToString)
                             Using f As New GARRETRA.Masters.xtraMaster(Db)
                                 f.ShowGUI(Nothing, 1, 2, "TRADERS", "2077-2078")
                                 Dim answer As DevExpress.XtraEditors.LabelControl = CType(Member(f, "LNK_WEBRESPO"), DevExpress.XtraEditors.LabelControl)
                                 ' Types a GSTIN, starts the online check through the hyperlink,
                                 ' then pumps messages for up to 30 seconds until the answer label
                                 ' shows and the background worker is idle. The label's text is
                                 ' returned either way, so a timeout fails on the text rather than
                                 ' hanging the run.
                                 Dim lookUp = Function(gstin As String) As String
                                                  CType(Member(f, "TXT_GSTIN"), DevExpress.XtraEditors.TextEdit).Text = gstin
                                                  ' The last answer is not taken for this one's before its worker starts.
                                                  answer.Visible = False
                                                  CType(Member(f, "LNK_CHKONLINE"), DevExpress.XtraEditors.HyperLinkEdit).ShowBrowser()
                                                  Dim until As Date = Date.Now.AddSeconds(30)
                                                  Dim worker As ComponentModel.BackgroundWorker = CType(Member(f, "BckgrndWkr_GSTIN"), ComponentModel.BackgroundWorker)
                                                  ' Both conditions are needed: the label must be
                                                  ' shown and the worker finished, so the text read
                                                  ' afterwards is the final answer for this GSTIN.
                                                  While (Not answer.Visible OrElse worker.IsBusy) AndAlso Date.Now < until
                                                      Application.DoEvents()
                                                  End While
                                                  Return answer.Text
                                              End Function

                                 ' A number of the right form whose check character is wrong: the
                                 ' service's error is shown and no hit is counted.
                                 Assert.Equal("Error: Invalid GSTIN 27AAGFS5678L1ZG", lookUp("27AAGFS5678L1ZG"))
                                 ' The failed lookup leaves the counter at its starting value.
                                 Assert.Equal(hits, CInt(Rows("defaultsas", "select gst_hit_cnt from webservices").Rows(0)(0)))

                                 ' A found taxpayer is shown as trade name, city and state joined
                                 ' by " | ", and the counter rises by exactly one.
                                 Assert.Equal("SHREE TEXTILES | MUMBAI | MAHARASHTRA", lookUp(Buyer))
                                 Assert.Equal(hits + 1, CInt(Rows("defaultsas", "select gst_hit_cnt from webservices").Rows(0)(0)))
                                 ' FillData copies the last lookup into the account fields; the
                                 ' PAN is the GSTIN's characters 3 to 12.
                                 Run(f, "FillData")
                                 Assert.Equal("SHREE TEXTILES", CType(Member(f, "TXT_ACCOUNT"), DevExpress.XtraEditors.TextEdit).Text)
                                 Assert.Equal("MAHARASHTRA", CType(Member(f, "CMB_STATE"), DevExpress.XtraEditors.ComboBoxEdit).Text)
                                 Assert.Equal("AAGFS5678L", CType(Member(f, "TXT_PAN"), DevExpress.XtraEditors.TextEdit).Text)
                             End Using
                         End Sub)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            ' An empty database name, so the table is qualified with defaultsas; the counter is
            ' put back even when an assertion failed.
            Exec("", "update defaultsas.webservices set gst_hit_cnt=" & hits)
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub EWayWindowGeneratesTheBillsEWayBillOnceAndCountsTheHit()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        NewYearDatabase(Db)
        ' The e-way counter is separate from the GSTIN counter read in the account-master test,
        ' and it is saved and restored the same way.
        Dim hits As Integer = CInt(Rows("defaultsas", "select eway_hit_cnt from webservices").Rows(0)(0))
        Try
            ' Bill 7 of the company (Seller, Surat) to the party (Buyer, Mumbai), one line, by road.
            Exec(Db, "insert into companymaster (trnasid,coname,coexciseno,coshopno,costreetrd,cityname,copin,costate) values (1,'RAM FABRICS','" & Seller & "','12','RING ROAD','SURAT',395002,'24');" &
                 "insert into accountmaster (trnasid,acname,acexiseno,acflatno,acstreetrd,cityname,acpin,acstate) values (5,'SHREE TEXTILES','" & Buyer & "','4','KALBADEVI ROAD','MUMBAI','400002','26');" &
                 "insert into billmaster (trnasid,bill,billdate,coid,actrnasid,menutype,taxble_amt,igst_amt,netamount,eway_gen) values (7,'GT/104',CURDATE(),1,5,1,1000,50,1050,'0');" &
                 "insert into btrans (trnasid,billtransid,srno,item,hsncode,qty,per,igst_rate,acc_value) values ('1',7,1,'RAYON FABRIC','5408',100,'MTR',5,1000);" &
                 "insert into eway (billid,vheclno,distance) values (7,'GJ05AB1234','450');")
            ' The bill row is trnasid 7 and the eway row has billid 7, which is the id put in grid
            ' column 13 below; eway_gen starts at '0', so the bill has no e-way bill yet.
            WithServices(Sub()
                             Using f As New GARRETRA.GST.xtraE_Way_Online(Db)
                                 ' The window is opened but its bill loading is not used; the grid
                                 ' row is filled by hand below.
                                 f.xShow(Nothing, 1, "2077-2078", 2)
                                 Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid)
                                 ' Two rows means the header row plus one bill row at index 1.
                                 grid.Rows.Count = 2
                                 ' Column 1 is the selection tick, column 3 the bill number and
                                 ' column 13 the bill id the generation job reads.
                                 grid.SetCellCheck(1, 1, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                 grid(1, 3) = "GT/104"
                                 grid(1, 13) = 7
                                 ' The worker's DoWork handler is invoked directly on this thread,
                                 ' so it runs to completion before the next line and its grid and
                                 ' database writes can be checked at once.
                                 Run(f, "BackgrdWorker_DoWork", Nothing, Nothing)
                                 ' By road with a vehicle and no distance sent: valid for one day, to midnight.
                                 Dim validUpto As String = Date.Today.AddDays(1).ToString("dd/MM/yyyy") & " 11:59:00 PM"
                                 Assert.Equal(validUpto, grid(1, 12).ToString)
                                 ' Reads the e-way row joined to its bill, so the stored number,
                                 ' validity and the bill's flag are checked from one query.
                                 Dim row As DataRow = Rows(Db, "select eway_no,eway_vlid_dt,b.eway_gen from eway e join billmaster b on b.trnasid=e.billid").Rows(0)
                                 ' Twelve digits, the first not 0.
                                 Assert.Matches("^[1-9][0-9]{11}$", row("eway_no").ToString)
                                 ' Column 10 of the grid shows the same number that was stored,
                                 ' and column 12 shows the validity checked above.
                                 Assert.Equal(grid(1, 10).ToString, row("eway_no").ToString)
                                 Assert.Equal(validUpto, row("eway_vlid_dt").ToString)
                                 Assert.Equal("1", row("eway_gen").ToString)
                                 Assert.Equal(hits + 1, CInt(Rows("defaultsas", "select eway_hit_cnt from webservices").Rows(0)(0)))

                                 ' The same bill again: the service's refusal goes to the grid only.
                                 Run(f, "BackgrdWorker_DoWork", Nothing, Nothing)
                                 ' The refusal is shown with an "[Error] " prefix in the column
                                 ' that otherwise shows the e-way number.
                                 Assert.Equal("[Error] An e-way bill is already generated for this document", grid(1, 10).ToString)
                                 ' The stored number from the first run is kept, and the counter
                                 ' is not raised for the refused call.
                                 Assert.Equal(row("eway_no").ToString, Rows(Db, "select eway_no from eway").Rows(0)(0).ToString)
                                 Assert.Equal(hits + 1, CInt(Rows("defaultsas", "select eway_hit_cnt from webservices").Rows(0)(0)))
                             End Using
                         End Sub)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            Exec("", "update defaultsas.webservices set eway_hit_cnt=" & hits)
            ' Dropped even on failure, so the next run's NewYearDatabase starts from an empty
            ' year.
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub EInvoiceBodyCarriesNamesWithQuotesAndLineBreaks()
        WithServices(Sub()
                         Dim inv As DataTable = Invoice("GT/105")
                         ' A name with embedded double quotes and an address with a CR LF pair,
                         ' both of which must be escaped in the JSON text.
                         inv.Rows(0)("buyer_legal_name") = "SHREE ""OM"" TEXTILE CO"
                         inv.Rows(0)("seller_address2") = "NEAR GATE 2" & vbCrLf & "UDHNA"
                         ' JObject.Parse throws if the builder leaves the quotes or line break
                         ' unescaped, so parsing and reading the values back checks both the
                         ' escaping and the content.
                         Dim body As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(New GARRETRA.GST.JSon().GenerateEInvoiceJSonString(inv, Items(), True))
                         Assert.Equal("SHREE ""OM"" TEXTILE CO", CStr(body("buyer_details")("legal_name")))
                         Assert.Equal("NEAR GATE 2" & vbCrLf & "UDHNA", CStr(body("seller_details")("address2")))
                     End Sub)
    End Sub
End Class
