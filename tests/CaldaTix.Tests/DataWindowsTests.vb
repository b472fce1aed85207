' Runs the Data-menu windows against a scratch year database on a local MariaDB server. Each test
' rebuilds the database from table.sql, seeds rows, calls the form's methods through reflection
' and reads the tables back with its own queries. Invoke and Field climb base types so they also
' reach members declared on a base form, and NewXls writes temporary spreadsheets for the import
' windows. Two tests close any modal form from a timer and assert that none appeared. Each test
' drops the databases it made in a Finally block, because tests in the shared collection run one
' at a time and reuse the same names.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The Data menu windows that had no class (063 and 003's DOS opening balance) against a scratch
''' year database loaded from table.sql: each window's read, match and save, reloaded from the
''' database. Needs MariaDB on 127.0.0.1:3310 and the mysql client. No path here reaches a
''' message box.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class DataWindowsTests

    ''' <summary>
    ''' Dropped and recreated by each test that uses it, so no rows carry over between tests.
    ''' </summary>
    Private Const ScratchDb As String = "garretra_datawindowstest"
    ''' <summary>
    ''' Root with an empty password and no TLS. The helpers append database=... only when they need
    ''' a default schema.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' Private members of a base class are not returned when searching from a derived type, even
    ''' with NonPublic and FlattenHierarchy. That is why Invoke and Field still walk BaseType.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.FlattenHierarchy

    ''' <summary>
    ''' Walks up from the test binary's folder looking for the named script under
    ''' 105_CaldaTix/src/Database, and throws FileNotFoundException at the root.
    ''' </summary>
    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    ''' <summary>
    ''' Defaults to the scratch database. Passing an empty string runs server-level statements such
    ''' as CREATE or DROP DATABASE. Callers put several semicolon-separated statements in one string
    ''' and run them as a single command.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String, Optional ByVal db As String = ScratchDb)
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Fills a DataTable from a query against the scratch database only. Other databases need their
    ''' own adapter, as the repair test shows.
    ''' </summary>
    Private Shared Function Query(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using adapter As New MySqlDataAdapter(sql, ServerText & "database=" & ScratchDb)
            adapter.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Drops and recreates the database, then pipes table.sql into the mysql client. Stderr is read
    ''' before WaitForExit and becomes the assertion message if loading fails.
    ''' </summary>
    Private Shared Sub NewYearDatabase(Optional ByVal db As String = ScratchDb)
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";", "")
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & db)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            ' Closing stdin after the whole script gives mysql its end of input. Without it, the
            ' client would keep waiting and WaitForExit would not return.
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
    End Sub

    ''' <summary>
    ''' Starts at the runtime type and steps through BaseType until some class declares a method
    ''' with that name, then calls it with args. If no class declares it, t becomes Nothing and the
    ''' next GetMethod call throws.
    ''' </summary>
    Private Shared Function Invoke(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Dim t As Type = o.GetType
        While t.GetMethod(name, Flags) Is Nothing
            t = t.BaseType
        End While
        Return t.GetMethod(name, Flags).Invoke(o, args)
    End Function

    ''' <summary>
    ''' Same climb for fields. Names with a leading underscore reach the backing field that VB
    ''' generates for a WithEvents control, since the control itself is exposed as a property.
    ''' </summary>
    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        Dim t As Type = o.GetType
        While t.GetField(name, Flags) Is Nothing
            t = t.BaseType
        End While
        Return t.GetField(name, Flags).GetValue(o)
    End Function

    ''' <summary>
    ''' Each argument is one sheet row, with column c of row r going to cell (r, c). A Nothing entry
    ''' leaves the cell unset so it reads back empty. The caller deletes the saved file.
    ''' </summary>
    Private Shared Function NewXls(ByVal ParamArray rows As String()()) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "dataforms_" & Guid.NewGuid.ToString("N") & ".xls")
        Using book As New C1.C1Excel.C1XLBook
            Dim sheet As C1.C1Excel.XLSheet = book.Sheets(0)
            For r As Integer = 0 To rows.Length - 1
                For c As Integer = 0 To rows(r).Length - 1
                    If rows(r)(c) IsNot Nothing Then sheet(r, c).Value = rows(r)(c)
                Next
            Next
            book.Save(path)
        End Using
        Return path
    End Function

    <Fact>
    Public Sub RemoveUnusedMasters_DeletesOnlyAccountsNothingRefersTo()
        NewYearDatabase()
        Try
            ' 1 has a ledger row, 2 is the broker of a bill, 3 is used nowhere.
            Exec("INSERT INTO accountmaster (trnasid, acname) VALUES (1,'USED LEDGER'),(2,'USED BROKER'),(3,'NEVER USED');" &
                 "INSERT INTO garretra (trnasid, actrnasid, companyid) VALUES (1,1,1);" &
                 "INSERT INTO billmaster (trnasid, actrnasid, brokercode) VALUES (1,1,2);")
            ' LoadMasters fills the grid's DataTable with the accounts nothing refers to. Its ID
            ' column must hold 3 alone.
            Using f As New GARRETRA.Data.xtraDelUnusedMst(ScratchDb)
                Assert.True(CBool(Invoke(f, "LoadMasters")))
                Dim dt As DataTable = CType(CType(Field(f, "_GRD"), DataGridView).DataSource, DataTable)
                Assert.Equal({3}, dt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID"))).ToArray)
                ' DeleteMasters returns how many accounts it removed. The reload below confirms
                ' that the two referenced accounts remain.
                Assert.Equal(1, CInt(Invoke(f, "DeleteMasters")))
            End Using
            Assert.Equal({1, 2}, Query("select trnasid from accountmaster order by trnasid").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray)
        Finally
            Exec("DROP DATABASE IF EXISTS " & ScratchDb, "")
        End Try
    End Sub

    <Fact>
    Public Sub ImportMastersFromExcel_AddsNewAccountsWithTheirGroupAndSkipsKnownOnes()
        NewYearDatabase()
        ' A header row, then three data rows: a new name with a known group, a name already in
        ' accountmaster, and a group that does not exist.
        Dim xls As String = NewXls({"NAME", "CODE", "GROUP", "CITY"},
                                   {"ASHA TEXTILES", "A01", "SUNDRY DEBTORS", "SURAT"},
                                   {"OLD PARTY", "A02", "SUNDRY DEBTORS", "SURAT"},
                                   {"NEW PARTY", "A03", "NO SUCH GROUP", ""})
        Try
            ' Group 7 of type 2 supplies the group id, type and name expected on the imported
            ' account. Account 1 makes the second sheet row report EXISTS.
            Exec("INSERT INTO acgroupmaster (trnasid, acgpname, acgptype) VALUES (7,'SUNDRY DEBTORS',2);" &
                 "INSERT INTO accountmaster (trnasid, acname) VALUES (1,'OLD PARTY');")
            Using f As New GARRETRA.Data.xtraImportXLMst(ScratchDb)
                CType(Field(f, "_TXT_PATH"), TextBox).Text = xls
                Assert.True(CBool(Invoke(f, "LoadFile")))
                Dim dt As DataTable = CType(CType(Field(f, "_GRD"), DataGridView).DataSource, DataTable)
                ' One status per sheet row, in sheet order.
                Assert.Equal({"OK", "EXISTS", "GROUP NOT FOUND"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("STATUS"))).ToArray)
                ' Only the OK row is saved, so the count is 1.
                Assert.Equal(1, CInt(Invoke(f, "SaveRows", dt)))
            End Using
            Dim acc As DataTable = Query("select trnasid, accode, actypegrpid, actype, acgpname, cityname from accountmaster where acname='ASHA TEXTILES'")
            Assert.Equal(1, acc.Rows.Count)
            ' The new account takes id 2, the next after the existing account 1.
            Assert.Equal(2, CInt(acc.Rows(0)("trnasid")))
            Assert.Equal({"A01", "7", "2", "SUNDRY DEBTORS", "SURAT"}, {CStr(acc.Rows(0)("accode")), CStr(acc.Rows(0)("actypegrpid")), CStr(acc.Rows(0)("actype")), CStr(acc.Rows(0)("acgpname")), CStr(acc.Rows(0)("cityname"))})
        Finally
            IO.File.Delete(xls)
            Exec("DROP DATABASE IF EXISTS " & ScratchDb, "")
        End Try
    End Sub

    ''' <summary>
    ''' Expected: the two bills get ids 5 and 6, only the mapped columns are written, and the empty
    ''' amount reads back as 0.000.
    ''' </summary>
    <Fact>
    Public Sub StructuredPurchaseImport_WritesTheMappedColumnsFromTheStructuresHeaderRow()
        NewYearDatabase()
        ' A title line above the header (hdrow 2); the empty amount keeps the column default.
        Dim xls As String = NewXls({"PURCHASE REGISTER", Nothing, Nothing},
                                   {"Bill No", "Bill Date", "Amount"},
                                   {"P-11", "2026-05-04", "1500.5"},
                                   {"P-12", "2026-05-06", Nothing})
        Try
            ' Bill 4 already exists, so new bills must get ids 5 and 6. The three structure rows
            ' map upper-case header texts to billmaster columns with header row 2. The sheet's own
            ' headers are mixed case, and both bills are still expected to save.
            Exec("INSERT INTO billmaster (trnasid, bill) VALUES (4,'OLD');" &
                 "INSERT INTO xlimpstruc (trnasid, iheader, itable, hdrow, myfield, xlfield) VALUES " &
                 "(1,'PURCHASE','billmaster',2,'bill','BILL NO'),(2,'PURCHASE','billmaster',2,'billdate','BILL DATE'),(3,'PURCHASE','billmaster',2,'netamount','AMOUNT');")
            Using f As New GARRETRA.Data.xtraStrucITransXLImport(ScratchDb)
                CType(Field(f, "_TXT_PATH"), TextBox).Text = xls
                Assert.True(CBool(Invoke(f, "LoadFile")))
                Dim dt As DataTable = CType(CType(Field(f, "_GRD"), DataGridView).DataSource, DataTable)
                Assert.Equal(2, CInt(Invoke(f, "SaveRows", dt)))
            End Using
            ' date_format keeps the date free of culture. Only ids above the old bill 4 are read
            ' back.
            Dim bills As DataTable = Query("select trnasid, bill, date_format(billdate,'%Y-%m-%d') as d, netamount from billmaster where trnasid>4 order by trnasid")
            Assert.Equal({"5 P-11 2026-05-04 1500.500", "6 P-12 2026-05-06 0.000"},
                         bills.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))).ToArray)
        Finally
            IO.File.Delete(xls)
            Exec("DROP DATABASE IF EXISTS " & ScratchDb, "")
        End Try
    End Sub

    <Fact>
    Public Sub TransferDOSEntries_ReplacesTheBooksEarlierTransferAndSkipsUnknownCodes()
        NewYearDatabase()
        Try
            ' Row 1 is an earlier transfer for book CB of menu 301 and company 1. Row 2 has no
            ' book code, and only row 1 is to be replaced.
            Exec("INSERT INTO companymaster (trnasid, coname) VALUES (1,'FIRM');" &
                 "INSERT INTO menumaster (trnasid, menutype, menudesc) VALUES (1,301,'CASH BOOK');" &
                 "INSERT INTO accountmaster (trnasid, acname, dos_ac_code) VALUES (1,'ASHA','A01'),(2,'CASH','C01');" &
                 "INSERT INTO garretra (trnasid, menutype, companyid, actrnasid, bcd, dramount) VALUES (1,301,1,1,'CB',99),(2,301,1,1,'',5);")
            ' Text columns, as read from the DOS files. Book and code are lower case in the first
            ' row, yet that row must still match A01 and book CB.
            Dim dos As New DataTable
            For Each c As String In {"date", "bcd", "vno", "code", "rcode", "dramt", "cramt", "narr"}
                dos.Columns.Add(c, GetType(String))
            Next
            dos.Rows.Add("2026-04-10", "cb", "7", "a01", "C01", "0", "250", "RECEIVED")
            dos.Rows.Add("2026-04-11", "cb", "8", "Z99", "", "10", "0", "")
            Using f As New GARRETRA.Data.xtraImpDOSEntries(ScratchDb)
                ' MatchEntries returns the rows with a STATUS column. The Z99 row finds no account
                ' code.
                Dim dt As DataTable = CType(Invoke(f, "MatchEntries", dos), DataTable)
                Assert.Equal({"OK", "CODE NOT FOUND"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("STATUS"))).ToArray)
                ' Only the OK row is saved.
                Assert.Equal(1, CInt(Invoke(f, "SaveRows", dt)))
            End Using
            ' Row 1 is gone and row 2 is untouched. The new row 3 has account 1 against account 2
            ' (code C01), bill id 7 from the voucher number, a 250 credit, the book upper-cased
            ' and the narration as remarks.
            Dim rows As DataTable = Query("select trnasid, actrnasid, refactrnasid, billid, cramount, bcd, remarks, date_format(acdate,'%Y-%m-%d') from garretra order by trnasid")
            Assert.Equal({"2 1 0 0 0.000   ", "3 1 2 7 250.000 CB RECEIVED 2026-04-10"},
                         rows.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))).ToArray)
        Finally
            Exec("DROP DATABASE IF EXISTS " & ScratchDb, "")
        End Try
    End Sub

    <Fact>
    Public Sub DOSOpeningBalance_ReplacesTheCompanysOpeningEntriesAtThePeriodStart()
        ' Expected: company 1's old opening row is replaced by two rows dated at its period start,
        ' and company 2's row is left as it was.
        NewYearDatabase()
        ' The period start is read back through day-first text, as the program runs.
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Restored in Finally.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            ' Both companies start on 1 April 2026, and each has one old opening row with menutype
            ' -1 and billid -100.
            Exec("INSERT INTO companymaster (trnasid, coname, fromdt) VALUES (1,'FIRM','2026-04-01'),(2,'OTHER','2026-04-01');" &
                 "INSERT INTO accountmaster (trnasid, acname, dos_ac_code) VALUES (1,'ASHA','A01'),(2,'BANK','B01');" &
                 "INSERT INTO garretra (trnasid, menutype, billid, companyid, actrnasid, dramount) VALUES (1,-1,-100,1,1,5),(2,-1,-100,2,1,6);")
            ' The rows cover a lower-case code that must match, a negative balance, an unknown
            ' code, and a repeated code with a zero balance.
            Dim master As New DataTable
            master.Columns.Add("code", GetType(String))
            master.Columns.Add("opbal", GetType(Double))
            master.Rows.Add("a01", 1200.0)
            master.Rows.Add("B01", -300.0)
            master.Rows.Add("X09", 50.0)
            master.Rows.Add("B01", 0.0)
            Using f As New GARRETRA.DOS.Import.opbalform(ScratchDb, "20262027")
                ' Read straight from the form's own type, so COMPANY_ID must be declared there
                ' rather than on a base class. Setting it picks company 1.
                f.GetType.GetField("COMPANY_ID", Flags).SetValue(f, 1)
                Dim grd As DataGridView = CType(Field(f, "_DataGrid"), DataGridView)
                ' The statuses are read from the master table passed in, so MatchBalances writes
                ' its results into that same table.
                grd.DataSource = Invoke(f, "MatchBalances", master)
                Assert.Equal({"OK", "OK", "CODE NOT FOUND", "NO BALANCE"}, master.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("STATUS"))).ToArray)
                ' Two balances are imported: the two OK rows.
                Assert.Equal(2, CInt(Invoke(f, "Import_OpeningBalance")))
            End Using
            ' The -300 balance becomes a 300 credit. New rows carry 1 April 2026 and the year
            ' string from the constructor. Company 2's row keeps its empty date and year, which
            ' shows up as trailing blanks.
            Dim rows As DataTable = Query("select companyid, actrnasid, dramount, cramount, date_format(acdate,'%Y-%m-%d'), acyear from garretra where billid=-100 and menutype=-1 order by companyid, actrnasid")
            Assert.Equal({"1 1 1200.000 0.000 2026-04-01 20262027", "1 2 0.000 300.000 2026-04-01 20262027", "2 1 6.000 0.000  "},
                         rows.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))).ToArray)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & ScratchDb, "")
        End Try
    End Sub

    ''' <summary>
    ''' Data > Repair Account Master: ASHA (5 last year) is 7 this year and goes back to 5, which
    ''' frees 7 for RAMESH, an account of last year only; RAMESH is copied in under 7.
    ''' </summary>
    <Fact>
    Public Sub RepairAccountMaster_CopiesAnAccountIntoTheIdThatAnEarlierRenumberFreed()
        ' The current year's database is named for 1998-1999. The previous year's database is
        ' created beside it with only an account table.
        NewYearDatabase("garretra19981999")
        Try
            ' LIKE copies the current account table's columns, so the two years' rows have the
            ' same shape.
            Exec("CREATE DATABASE garretra19971998; CREATE TABLE garretra19971998.accountmaster LIKE garretra19981999.accountmaster;" &
                 "INSERT INTO garretra19971998.accountmaster (trnasid, acname) VALUES (5,'ASHA'),(7,'RAMESH');" &
                 "INSERT INTO garretra19981999.accountmaster (trnasid, acname) VALUES (7,'ASHA');", "")
            Using f As New GARRETRA.Data.xtraRepairAcMstEMP("garretra19981999")
                Assert.True(CBool(Invoke(f, "RepairMaster")))
            End Using
            Dim dt As New DataTable
            ' The connection names no database, so the query qualifies the table with the year
            ' database.
            Using adapter As New MySqlDataAdapter("select concat(trnasid,' ',acname) from garretra19981999.accountmaster order by trnasid", ServerText)
                adapter.Fill(dt)
            End Using
            Assert.Equal({"5 ASHA", "7 RAMESH"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
        Finally
            ' Both year databases are dropped even if RepairMaster or an assert fails.
            Exec("DROP DATABASE IF EXISTS garretra19981999; DROP DATABASE IF EXISTS garretra19971998", "")
        End Try
    End Sub

    ''' <summary>
    ''' Developer Options > SQL editor: a query typed in capitals, its keyword on a line of its own,
    ''' is run and its rows counted.
    ''' </summary>
    <Fact>
    Public Sub SqlEditor_RunsASelectTypedInCapitals()
        ' instance is a shared field. Finally disposes the editor and clears the field, so later
        ' code cannot reach a disposed editor through it.
        Dim ed As GARRETRA.Data.ucSQLEditor = GARRETRA.Data.ucSQLEditor.instance
        Try
            Using c As New MySqlConnection(ServerText)
                c.Open()
                ' The Using block owns the connection and closes it. The editor only borrows it
                ' for the query.
                ed.MySqlConnection = c
                CType(Field(ed, "_TXT_SQL"), DevExpress.XtraEditors.MemoEdit).Text = "SELECT" & vbCrLf & "1 AS A UNION SELECT 2"
                Invoke(ed, "ExecuteQry")
                ' The union yields two rows, and the label must report that count.
                Assert.Equal("2 record(s) found", CType(Field(ed, "_LblMsg"), DevExpress.XtraEditors.LabelControl).Text)
            End Using
        Finally
            ed.Dispose()
            GARRETRA.Data.ucSQLEditor.instance = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub BarcodeStock_FirstScanOfALastYearBarcodeCountsThatOneScan()
        ' Barcode 777 is only in last year's books, counted 3 there. Its first scan this year copies
        ' the bill with one line of quantity 1, and the grid and the copied bill say 1 as well.
        Const cur As String = "garretra_dwbarcd20262027", prev As String = "garretra_dwbarcd20252026"
        ' Two year databases whose names differ only in the year suffix, one for each year.
        MiscDb.NewYearDatabase(prev)
        MiscDb.NewYearDatabase(cur)
        Dim boxes As New List(Of String)
        ' Created outside a Using block, so Finally disposes it.
        Dim closer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each b As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                        boxes.Add(b.Text)
                                        b.Close()
                                    Next
                                End Sub
        Try
            ' Last year's bill 5 has one line for barcode 777 with quantity 3 and rate 10.
            MiscDb.Exec(prev, "INSERT INTO accountmaster (trnasid, acname) VALUES (1,'ASHA');" &
                              "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, bill, billdate, py_menu) VALUES (5,5,1,-100,1,'5','2025-06-10',-100);" &
                              "INSERT INTO btrans (trnasid, billtransid, srno, desc1, companyid, billdt, menu_type, ubar, cqty, rate) VALUES ('000000000005.001',5,1,'SHIRT',1,'2025-06-10',-100,'777',3,10);")
            closer.Start()
            Using f As New GARRETRA.Data.XtraImpBarcdStkManual(cur)
                ' Company and menu type are set before SetCtrls, which is expected to read them.
                MiscDb.SetField(f, "_companyid", 1)
                MiscDb.SetField(f, "_menuType", -100)
                Assert.True(CBool(MiscDb.Run(f, "SetCtrls")))
                CType(MiscDb.Member(f, "txtBarcode"), Control).Text = "777"
                ' Loading the scanned barcode copies last year's bill into the current database.
                MiscDb.Run(f, "LoadBarcodeData")
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(MiscDb.Member(f, "flxData"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' A header row plus one data row.
                Assert.Equal(2, grid.Rows.Count)
                ' Column 10 is STOCK.
                Assert.Equal(1.0, CDbl(grid(1, 10)))
            End Using
            Assert.Empty(boxes)
            ' The copied bill's total and the sum of its line quantities must both be 1, not last
            ' year's 3.
            Assert.Equal({"1.000 1"}, MiscDb.Rows(cur, "select tot_qty, (select sum(cqty) from btrans) from billmaster").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))).ToArray)
        Finally
            closer.Dispose()
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & cur & "; DROP DATABASE IF EXISTS " & prev & ";")
        End Try
    End Sub

    <Fact>
    Public Sub ManageDocuments_LocksABillByTheLockOptionOfItsOwnCompany()
        ' Bill 7 of company 9032 has its e-invoice; only the form's own company 9031 releases that
        ' lock, so the bill stays locked (flag 1) and cannot be checked for removal.
        NewYearDatabase()
        Dim boxes As New List(Of String)
        Dim closer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each b As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                        boxes.Add(b.Text)
                                        b.Close()
                                    Next
                                End Sub
        Try
            ' Bill 7 belongs to company 9032 and carries an e-invoice number.
            Exec("INSERT INTO billmaster (trnasid, coid, menutype, irn) VALUES (7,9032,201,'IRN7');")
            ' sasopt sits in the shared defaultsas database, so rows for both test companies are
            ' cleared first and again in Finally. Only company 9031 gets the release option set to
            ' '1'.
            MiscDb.Exec("defaultsas", "DELETE FROM sasopt WHERE co_id IN (9031,9032); INSERT INTO sasopt (id, co_id, ac_year, CO_RELSE_EINV_LOCK) VALUES (90931, 9031, '2091-2092', '1');")
            closer.Start()
            Using f As New GARRETRA.Data.XtraManageDocs(ScratchDb)
                MiscDb.SetField(f, "_companyid", 9031)
                MiscDb.SetField(f, "_acyear", "2091-2092")
                Assert.True(CBool(Invoke(f, "SetControls")))
                Dim dt As New DataTable
                ' Text columns come first in the grid's order, then the integer key columns that
                ' name the bill.
                For Each c As String In {"menu", "bdate", "bvhno", "bbno", "party", "tds", "gr", "note", "payment", "amount", "pcs", "qty", "balance"}
                    dt.Columns.Add(c)
                Next
                For Each c As String In {"coid", "menutype", "partyid", "billid"}
                    dt.Columns.Add(c, GetType(Integer))
                Next
                ' One row for bill 7 of company 9032, as a document list would supply it.
                dt.Rows.Add("SALES", "01/05/2091", "1", "1", "ASHA", "0", "0", "0", "0", "100", "1", "1", "100", 9032, 201, 1, 7)
                Assert.True(CBool(Invoke(f, "LoadData", dt)))
                ' Column 19 is the flag.
                Assert.Equal(1, CInt(CType(Field(f, "_flxData"), C1.Win.C1FlexGrid.C1FlexGrid)(1, 19)))
            End Using
            Assert.Empty(boxes)
        Finally
            closer.Dispose()
            ' Clears the test companies' options from the shared database even after a failure.
            MiscDb.Exec("defaultsas", "DELETE FROM sasopt WHERE co_id IN (9031,9032);")
            Exec("DROP DATABASE IF EXISTS " & ScratchDb, "")
        End Try
    End Sub
End Class
