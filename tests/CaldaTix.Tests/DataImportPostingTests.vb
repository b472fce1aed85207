' Scratch year databases are built through MiscDb: table.sql first, then, for the import tests,
' tabledata.sql and one company. Each data tool's window is then driven by reflection, calling its
' private steps in the order its buttons would, and the resulting rows are read back as
' space-joined strings through Lines. Message boxes are handled by the Answer timer, which logs
' every box text and answers Yes only to the prefixes a test passes, so an unexpected box shows up
' in the log instead of hanging the run. Tests that read dates switch to en-GB and restore the
' culture in Finally, and every scratch database is dropped at the end.
Imports System.Globalization
Imports System.Threading
Imports accountLister
Imports Xunit

''' <summary>
''' The data tools against scratch year databases (table.sql and its default rows,
''' tabledata.sql): Update Schema keeps the years' rows, the Excel imports of masters and purchases,
''' the shipped bank statement structure, Import Excel's sheet import and Update Ledger's add/less
''' postings, each through its window's own code.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class DataImportPostingTests

    ''' <summary>
    ''' The new year database gets its default rows by piping tabledata.sql into the mysql client. A
    ''' non-zero exit code fails the test and shows the client's error output.
    ''' </summary>
    Private Shared Sub YearWithDefaults(ByVal db As String)
        MiscDb.NewYearDatabase(db)
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & db) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardError = True}
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(IO.Path.Combine(My.Application.Info.DirectoryPath, "tabledata.sql")))
            p.StandardInput.Close()
            ' Standard error is read to its end before WaitForExit, so a client that writes a lot
            ' of errors cannot stall on a full pipe while the test waits for it to exit.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "tabledata.sql does not load: " & err)
        End Using
        ' Company 1 is added after the defaults because the imports and postings below all work
        ' under companyid 1.
        MiscDb.Exec(db, "INSERT INTO companymaster (trnasid, coname, coshtname) VALUES (1,'EPSILON TRADERS','EPS');")
    End Sub

    ''' <summary>
    ''' Each argument is one row written from row 0 of the first sheet, so the first argument is the
    ''' header row. The .xls is saved under the temp folder, and the caller deletes it.
    ''' </summary>
    Private Shared Function NewXls(ByVal ParamArray rows As Object()()) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "dataimport_" & Guid.NewGuid.ToString("N") & ".xls")
        Using book As New C1.C1Excel.C1XLBook
            Dim sheet As C1.C1Excel.XLSheet = book.Sheets(0)
            For r As Integer = 0 To rows.Length - 1
                For c As Integer = 0 To rows(r).Length - 1
                    sheet(r, c).Value = rows(r)(c)
                Next
            Next
            book.Save(path)
        End Using
        Return path
    End Function

    ''' <summary>
    ''' Each result row becomes one string of its values joined by spaces, formatted with the
    ''' invariant culture so decimals keep a dot under en-GB too. For example, the row (1, 6100.000)
    ''' becomes "1 6100.000".
    ''' </summary>
    Private Shared Function Lines(ByVal db As String, ByVal sql As String) As String()
        Return MiscDb.Rows(db, sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))).ToArray
    End Function

    ''' <summary>Answers Yes to the message boxes whose text starts with one of yes, closes the others.</summary>
    Private Shared Function Answer(ByVal seen As List(Of String), ByVal ParamArray yes As String()) As System.Windows.Forms.Timer
        ' Forms already answered are remembered, because a box stays open over later ticks until
        ' its BeginInvoke runs and would otherwise be logged and answered twice.
        Dim handled As New HashSet(Of Form)
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' A box whose handle is not yet created is skipped until a
                                   ' later tick, since BeginInvoke needs the handle.
                                   If Not f.Modal OrElse Not f.IsHandleCreated OrElse handled.Contains(f) Then Continue For
                                   handled.Add(f)
                                   ' The application's message box keeps its text in a private
                                   ' msgbox_text field. Any other modal form is logged by its
                                   ' caption instead.
                                   Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   Dim text As String = If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
                                   seen.Add(text)
                                   ' Matching is by prefix, so a yes entry can be the opening of a
                                   ' longer question. A box that matches no entry is closed
                                   ' without a Yes, and its text stays in seen for the test to
                                   ' check.
                                   If yes.Any(Function(y) text.StartsWith(y)) Then
                                       ' Setting DialogResult on a modal form ends it with that
                                       ' answer. BeginInvoke posts the change to the box's message
                                       ' loop instead of running it inside the tick.
                                       f.BeginInvoke(Sub() f.DialogResult = DialogResult.Yes)
                                   Else
                                       f.BeginInvoke(Sub() f.Close())
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub UpdateSchemaWithTheDumpedSchemaKeepsEveryRowOfBothYears()
        ' The two year databases are seeded with the same two accounts and one ledger row, and
        ' these rows must survive the schema update.
        Dim years As String() = {"garretra29012902", "garretra29022903"}
        Dim schema As String = IO.Path.Combine(IO.Path.GetTempPath(), "data_schema_" & Guid.NewGuid.ToString("N") & ".sql")
        Dim seen As New List(Of String)
        Try
            ' The schema file is dumped, as Dump does, from a year structure of table.sql.
            MiscDb.NewYearDatabase("data_schema_src")
            For Each y As String In years
                MiscDb.NewYearDatabase(y)
                MiscDb.Exec(y, "INSERT INTO accountmaster (trnasid, acname) VALUES (1,'ALPHA CLOTH STORES'),(2,'BETA FABRICS');" &
                               "INSERT INTO garretra (trnasid, actrnasid, dramount) VALUES (1,1,6100);")
            Next
            ' Only these two years are answered Yes; every other year database keeps its schema.
            Using Answer(seen, "Are you sure you want to update schema of database " & years(0), "Are you sure you want to update schema of database " & years(1))
                Using f As New GARRETRA.Data.updschemaform("defaultsas")
                    MiscDb.Run(f, "InitialStore")
                    ' DoDump writes the structure of data_schema_src to the temp file. That file
                    ' then becomes the SQL file that StartBackUp applies to the GARRETRA year
                    ' databases.
                    Assert.True(CBool(MiscDb.Run(f, "DoDump", "data_schema_src", schema, False)))
                    CType(MiscDb.Member(f, "txt_sql_file"), TextBox).Text = schema
                    Assert.True(CBool(MiscDb.Run(f, "StartBackUp", GARRETRA.Data.updschemaform.DB.GARRETRA)))
                End Using
            End Using
            For Each y As String In years
                ' The rows are compared after the update. dramount comes back with three decimals,
                ' so the ledger line reads 1 6100.000.
                Assert.Equal({"1 ALPHA CLOTH STORES", "2 BETA FABRICS"}, Lines(y, "SELECT trnasid, acname FROM accountmaster ORDER BY trnasid"))
                Assert.Equal({"1 6100.000"}, Lines(y, "SELECT actrnasid, dramount FROM garretra"))
            Next
            ' A box text containing Exception fails the test whatever StartBackUp returned.
            Assert.DoesNotContain(seen, Function(s) s.Contains("Exception"))
        Finally
            For Each y As String In years
                MiscDb.Exec("", "DROP DATABASE IF EXISTS " & y)
                ' Each updated year leaves files named after it with an .sbk extension in the
                ' Backup folder under the test binaries. They are deleted along with the
                ' databases.
                For Each b As String In IO.Directory.GetFiles(IO.Path.Combine(My.Application.Info.DirectoryPath, "Backup"), y & "_*.sbk")
                    IO.File.Delete(b)
                Next
            Next
            MiscDb.Exec("", "DROP DATABASE IF EXISTS data_schema_src")
            IO.File.Delete(schema)
        End Try
    End Sub

    <Fact>
    Public Sub ExcelMasterImportSavesAccountsThatTheListerFinds()
        Const db As String = "data_xlmst_import"
        Dim boxes As New List(Of String)
        YearWithDefaults(db)
        ' There are four data rows: ALPHA appears twice, and the last row names the group NO SUCH
        ' GROUP. SaveRows is expected to save only two of them, so the repeated name and that last
        ' row must be passed over.
        Dim xls As String = NewXls({"NAME", "GROUP", "CITY", "STATE"},
                                   {"ALPHA CLOTH STORES", "SUNDRY DEBTORS", "SURAT", "GUJARAT"},
                                   {"BETA FABRICS", "SUNDRY CREDITORS", "SURAT", "GUJARAT"},
                                   {"ALPHA CLOTH STORES", "SUNDRY DEBTORS", "SURAT", "GUJARAT"},
                                   {"GAMMA", "NO SUCH GROUP", "", ""})
        Try
            Using closer As System.Windows.Forms.Timer = Answer(boxes), f As New GARRETRA.Data.xtraImportXLMst(db)
                CType(ReportYearDb.Member(f, "TXT_PATH"), TextBox).Text = xls
                Assert.True(CBool(MiscDb.Run(f, "LoadFile")))
                ' SaveRows takes the DataTable that LoadFile bound to the GRD grid, so LoadFile
                ' must run first.
                Assert.Equal(2, CInt(MiscDb.Run(f, "SaveRows", CType(CType(ReportYearDb.Member(f, "GRD"), DataGridView).DataSource, DataTable))))
            End Using
            ' Each line holds the name, company 1, a 1 because acgrpid equals the account's own
            ' trnasid, the type group id, and then the state and city reached through the ids the
            ' import stored.
            Assert.Equal({"ALPHA CLOTH STORES 1 1 9 GUJARAT SURAT", "BETA FABRICS 1 1 10 GUJARAT SURAT"},
                         Lines(db, "SELECT a.acname, a.companyid, a.acgrpid=a.trnasid, a.actypegrpid, s.stname, c.cityname FROM accountmaster a " &
                                   "JOIN statemaster s ON s.trnasid=a.acstate JOIN citymaster c ON c.trnasid=a.citycode WHERE a.acname IN ('ALPHA CLOTH STORES','BETA FABRICS') ORDER BY a.acname"))
            Using conn As New MySql.Data.MySqlClient.MySqlConnection(MiscDb.ServerText & "database=" & db), lister As New listerfrm
                conn.Open()
                ' LoadLister searching for BETA FABRICS in company 1 must find exactly one row, so
                ' the saved account carries what the lister filters on.
                Dim found As DataTable = lister.LoadLister(Nothing, listerfrm.ListerEnum.Normal, "BETA FABRICS", "0", 1, conn)
                Assert.Equal(1, found.Rows.Count)
            End Using
            Assert.Empty(boxes)
        Finally
            IO.File.Delete(xls)
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub PurchaseSheetImportsThroughItsStructureAsBillsWithLedgerRows()
        Const db As String = "data_xlpur_import"
        Dim boxes As New List(Of String)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' en-GB is set before the database and form are made, and the original culture is put back
        ' in Finally.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        YearWithDefaults(db)
        MiscDb.Exec(db, "INSERT INTO accountmaster (trnasid, acname) VALUES (20,'ALPHA CLOTH STORES'),(21,'BETA FABRICS');")
        Dim xls As String = NewXls({"BILL NO", "DATE", "PARTY", "AMOUNT"},
                                   {"P-1", "2026-05-04", "ALPHA CLOTH STORES", "1500"},
                                   {"P-2", "2026-05-06", "BETA FABRICS", "2500"})
        Try
            Using closer As System.Windows.Forms.Timer = Answer(boxes), f As New GARRETRA.Data.xtraStrucITransXLImport(db)
                Dim struc As ComboBox = CType(ReportYearDb.Member(f, "CMB_STRUCTURE"), ComboBox)
                ' The structure list must hold exactly these two names from the default rows, in
                ' this order.
                Assert.Equal({"BANK STATEMENT", "PURCHASE"}, struc.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray)
                struc.SelectedItem = "PURCHASE"
                CType(ReportYearDb.Member(f, "TXT_PATH"), TextBox).Text = xls
                Assert.True(CBool(MiscDb.Run(f, "LoadFile")))
                Assert.Equal(2, CInt(MiscDb.Run(f, "SaveRows", CType(CType(ReportYearDb.Member(f, "GRD"), DataGridView).DataSource, DataTable))))
            End Using
            ' Voucher numbers run 1 and 2 in bill order, both bills carry menutype 101 and company
            ' 1, and each party id (20, 21) comes from matching the sheet's PARTY name to
            ' accountmaster.
            Assert.Equal({"P-1 1 101 20 1 2026-05-04 1500.000", "P-2 2 101 21 1 2026-05-06 2500.000"},
                         Lines(db, "SELECT bill, voucherno, menutype, actrnasid, coid, date_format(billdate,'%Y-%m-%d'), netamount FROM billmaster ORDER BY bill"))
            ' The party is credited, the PURCHASE account (2) debited, as the purchase pad posts.
            Assert.Equal({"P-1 2 1500.000 0.000", "P-1 20 0.000 1500.000", "P-2 2 2500.000 0.000", "P-2 21 0.000 2500.000"},
                         Lines(db, "SELECT bill, actrnasid, dramount, cramount FROM garretra WHERE menutype=101 AND companyid=1 ORDER BY bill, actrnasid"))
            Assert.Empty(boxes)
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            IO.File.Delete(xls)
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub CompareBankStatementLaysOutTheShippedStructureAndLoadsEveryRowOfTheSheet()
        Const db As String = "data_bank_compare"
        Dim boxes As New List(Of String)
        YearWithDefaults(db)
        ' The header names match the structure's column names, and the two cheque rows are
        ' expected back below the grid's header.
        Dim xls As String = NewXls({"ACDATE", "CHEQUENO", "DRAMOUNT", "CRAMOUNT"},
                                   {"04/05/2026", "111", "500", "0"},
                                   {"06/05/2026", "112", "700", "0"})
        Try
            Using closer As System.Windows.Forms.Timer = Answer(boxes), f As New GARRETRA.Data.xtraXLDataCompfrm(db)
                Assert.True(CBool(MiscDb.Run(f, "LoadStructure")))
                CType(MiscDb.Member(f, "CMB_STRUCTRE"), Control).Text = "BANK STATEMENT"
                Assert.True(CBool(MiscDb.Run(f, "SetColumns")))
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(MiscDb.Member(f, "FLX_XL"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' The grid's columns are the four sheet columns in order, followed by TALLIED and
                ' ID.
                Assert.Equal({"ACDATE", "CHEQUENO", "DRAMOUNT", "CRAMOUNT", "TALLIED", "ID"}, Enumerable.Range(0, grid.Cols.Count).Select(Function(c) grid.Cols(c).Name).ToArray)
                ' The statement's rows under its header row (hdrow 1), the first one too, and no more.
                CType(MiscDb.Member(f, "TXT_XL_PATH"), Control).Text = xls
                Assert.True(CBool(MiscDb.Run(f, "LoadXLData")))
                ' Row 0 is the grid's header, so rows 1 to Count - 1 must hold exactly the two
                ' cheque numbers in sheet order, with no row lost or added.
                Assert.Equal({"111", "112"}, Enumerable.Range(1, grid.Rows.Count - 1).Select(Function(r) grid.GetDataDisplay(r, "CHEQUENO")).ToArray)
            End Using
            Assert.Empty(boxes)
        Finally
            IO.File.Delete(xls)
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub CompareBankStatementSaveWritesTheStatementDateAsClearingDateOfTheMatchedRow()
        Const db As String = "data_bank_clearing"
        Dim boxes As New List(Of String)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' Under en-GB the statement's text date 04/05/2026 reads day first, so it meets the date
        ' of ledger row 11.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        YearWithDefaults(db)
        ' Bank 7's ledger: 500 on 4 May is on the statement, 900 on 6 May is not.
        MiscDb.Exec(db, "INSERT INTO garretra (trnasid, actrnasid, companyid, acdate, cramount, clearingdate) VALUES (11,7,1,'2026-05-04',500,'1979-05-26'),(12,7,1,'2026-05-06',900,'1979-05-26');")
        Dim xls As String = NewXls({"ACDATE", "CHEQUENO", "DRAMOUNT", "CRAMOUNT"}, {"04/05/2026", "", "500", "0"})
        Try
            ' Only the clearing confirmation is answered Yes. Any other box is closed and logged.
            Using closer As System.Windows.Forms.Timer = Answer(boxes, "Are you sure you want to update clearing data?"), f As New GARRETRA.Data.xtraXLDataCompfrm(db)
                Assert.True(CBool(MiscDb.Run(f, "LoadStructure")))
                CType(MiscDb.Member(f, "CMB_STRUCTRE"), Control).Text = "BANK STATEMENT"
                ' Tag 7 picks bank account 7, whose two ledger rows were inserted above. Both rows
                ' fall in the date range and company 1, so LoadMySQLData reads them.
                CType(MiscDb.Member(f, "TXT_ACCOUNT"), Control).Tag = 7
                CType(MiscDb.Member(f, "TXT_FRM_DATE"), C1.Win.C1Input.C1DateEdit).Value = New Date(2026, 4, 1)
                CType(MiscDb.Member(f, "TXT_TO_DATE"), C1.Win.C1Input.C1DateEdit).Value = New Date(2027, 3, 31)
                CType(MiscDb.Member(f, "CMB_COMPANY"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                CType(MiscDb.Member(f, "TXT_XL_PATH"), Control).Text = xls
                ' As BTN_LOAD does, then BTN_SAVE's update.
                Assert.True(CBool(MiscDb.Run(f, "SetColumns")) AndAlso CBool(MiscDb.Run(f, "LoadMySQLData")) AndAlso CBool(MiscDb.Run(f, "LoadXLData")))
                ' CompareData pairs statement rows with ledger rows, and UpdateClearing writes
                ' dates only for pairs already made. The order load, compare, update is therefore
                ' needed.
                MiscDb.Run(f, "CompareData")
                Assert.True(CBool(MiscDb.Run(f, "UpdateClearing")))
            End Using
            ' Row 11 has the statement's date and amount of 500, so it takes the statement date.
            ' Row 12 (900) has no statement row and keeps the clearing date it was inserted with.
            Assert.Equal({"11 2026-05-04", "12 1979-05-26"}, Lines(db, "SELECT trnasid, DATE_FORMAT(clearingdate,'%Y-%m-%d') FROM garretra ORDER BY trnasid"))
            ' A box text starting with [ fails the test. The confirmation and any plain notices
            ' are allowed.
            Assert.DoesNotContain(boxes, Function(b) b.StartsWith("["))
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            IO.File.Delete(xls)
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub CompareBankStatementCountsTheMatchedLedgerRowInTheClearedTotal()
        Const db As String = "data_bank_totals"
        Dim boxes As New List(Of String)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' en-GB makes the statement's 04/05/2026 read day first, the date of ledger row 11.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        YearWithDefaults(db)
        ' Bank 7's ledger: 500 on 4 May is on the statement, 900 on 6 May is not.
        MiscDb.Exec(db, "INSERT INTO garretra (trnasid, actrnasid, companyid, acdate, cramount, clearingdate) VALUES (11,7,1,'2026-05-04',500,'1979-05-26'),(12,7,1,'2026-05-06',900,'1979-05-26');")
        Dim xls As String = NewXls({"ACDATE", "CHEQUENO", "DRAMOUNT", "CRAMOUNT"}, {"04/05/2026", "", "500", "0"})
        Try
            Using closer As System.Windows.Forms.Timer = Answer(boxes), f As New GARRETRA.Data.xtraXLDataCompfrm(db)
                Assert.True(CBool(MiscDb.Run(f, "LoadStructure")))
                CType(MiscDb.Member(f, "CMB_STRUCTRE"), Control).Text = "BANK STATEMENT"
                CType(MiscDb.Member(f, "TXT_ACCOUNT"), Control).Tag = 7
                CType(MiscDb.Member(f, "TXT_FRM_DATE"), C1.Win.C1Input.C1DateEdit).Value = New Date(2026, 4, 1)
                CType(MiscDb.Member(f, "TXT_TO_DATE"), C1.Win.C1Input.C1DateEdit).Value = New Date(2027, 3, 31)
                CType(MiscDb.Member(f, "CMB_COMPANY"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                CType(MiscDb.Member(f, "TXT_XL_PATH"), Control).Text = xls
                ' As BTN_LOAD does.
                Assert.True(CBool(MiscDb.Run(f, "SetColumns")) AndAlso CBool(MiscDb.Run(f, "LoadMySQLData")) AndAlso CBool(MiscDb.Run(f, "LoadXLData")))
                MiscDb.Run(f, "CompareData")
                ' CalculateTotals runs after CompareData has marked the match. The unmatched 900
                ' stays in the first totals row and the matched 500 moves to the second. Val reads
                ' the displayed text, so numeric formatting such as trailing zeros does not change
                ' the comparison.
                MiscDb.Run(f, "CalculateTotals")
                Dim totals As C1.Win.C1FlexGrid.C1FlexGrid = CType(MiscDb.Member(f, "FLX_MY_TOTAL"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Un-cleared credit, cleared credit.
                Assert.Equal({900.0, 500.0}, {Val(totals.GetDataDisplay(0, "CRAMOUNT")), Val(totals.GetDataDisplay(1, "CRAMOUNT"))})
            End Using
            Assert.DoesNotContain(boxes, Function(b) b.StartsWith("["))
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            IO.File.Delete(xls)
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub SaleInvoiceSheetStateCorrectedInTheGridTakesTheTaxHeadsOfThatState()
        Const db As String = "data_xlsale_state"
        Dim boxes As New List(Of String)
        YearWithDefaults(db)
        ' The company is in Maharashtra (state id 26, code 27). The sheet's misspelt state counts as
        ' the company's own (CGST and SGST of 2.5 %); corrected to Gujarat the row takes IGST of 5 %,
        ' and corrected again to Maharashtra CGST and SGST.
        MiscDb.Exec(db, "UPDATE companymaster SET costate='MAHARASHTRA' WHERE trnasid=1;" &
                        "INSERT INTO addless_master (trnasid, aldescptn, rateamount, albehavior) VALUES (1,'CGST 2.5%',2.5,'CGST'),(2,'SGST 2.5%',2.5,'SGST'),(3,'IGST 5%',5,'IGST');")
        Dim xls As String = IO.Path.Combine(IO.Path.GetTempPath(), "dataimport_" & Guid.NewGuid.ToString("N") & ".xls")
        Using book As New C1.C1Excel.C1XLBook
            Dim sheet As C1.C1Excel.XLSheet = book.Sheets(0)
            sheet.Name = "SALESINV"
            ' One data row under the headers H0 to H12. In column order the cells are date, order,
            ' party, item, state, HSN, GST rate, pieces, ratio, qty, rate, amount and remarks, and
            ' the state is misspelt.
            Dim cells As Object() = {New Date(2026, 5, 4), "3", "DELTA", "SHIRT", "MAHARASTRA", "6205", 5, 10, 0, 10, 120, 1200, ""}
            For c As Integer = 0 To cells.Length - 1
                sheet(0, c).Value = "H" & c
                sheet(1, c).Value = cells(c)
            Next
            book.Save(xls)
        End Using
        ' XShow is given an MDI container as its parent, so one is created and shown first and
        ' then closed in Finally.
        Dim parent As New Form With {.IsMdiContainer = True}
        Try
            parent.Show()
            Using closer As System.Windows.Forms.Timer = Answer(boxes)
                Dim f As New GARRETRA.Data.XtraImpSalesXL(db)
                f.XShow(parent, 1, 1)
                CType(MiscDb.Member(f, "TXT_XL_PATH"), Control).Text = xls
                Assert.True(CBool(MiscDb.Run(f, "LoadXLInvoices")))
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(MiscDb.Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Column 6 is the state, 19 the IGST head's id, 20 the CGST head's id, 22 the rate applied.
                Assert.Equal({"0", "1", "2.5"}, {grid.GetDataDisplay(1, 19), grid.GetDataDisplay(1, 20), grid.GetDataDisplay(1, 22)})
                grid(1, 6) = "GUJARAT"
                ' Setting a cell from code raises no edit event, so FLX_AfterEdit is invoked by
                ' hand for row 1, column 6 to make the form recompute the row's tax heads.
                MiscDb.Run(f, "FLX_AfterEdit", grid, New C1.Win.C1FlexGrid.RowColEventArgs(1, 6))
                ' Gujarat is another state, so the row takes IGST head 3 at 5 and drops the CGST
                ' head. Going back to Maharashtra restores head 1 at 2.5. The head ids are the
                ' ones inserted into addless_master above.
                Assert.Equal({"3", "0", "5"}, {grid.GetDataDisplay(1, 19), grid.GetDataDisplay(1, 20), grid.GetDataDisplay(1, 22)})
                grid(1, 6) = "MAHARASHTRA"
                MiscDb.Run(f, "FLX_AfterEdit", grid, New C1.Win.C1FlexGrid.RowColEventArgs(1, 6))
                Assert.Equal({"0", "1", "2.5"}, {grid.GetDataDisplay(1, 19), grid.GetDataDisplay(1, 20), grid.GetDataDisplay(1, 22)})
            End Using
            Assert.DoesNotContain(boxes, Function(b) b.StartsWith("["))
        Finally
            parent.Close()
            IO.File.Delete(xls)
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub ImportExcelDefinitionImportsASheetIntoBillsOfItsMenu()
        Const db As String = "data_xldef_import"
        Dim boxes As New List(Of String)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        YearWithDefaults(db)
        MiscDb.Exec(db, "INSERT INTO accountmaster (trnasid, acname) VALUES (20,'ALPHA CLOTH STORES');")
        Dim xls As String = NewXls({"BILL NO", "DATE", "PARTY", "AMOUNT"}, {"S-7", "2026-06-01", "ALPHA CLOTH STORES", "900"})
        Try
            Using closer As System.Windows.Forms.Timer = Answer(boxes), f As New Global.CaldaTix.frmImportExcels(db)
                ' The form is never shown, so _CompId is set and the Load handler is invoked by
                ' hand before menu 201 is chosen. ImportSheet is then expected to report the one
                ' sheet row as imported.
                f._CompId = "1"
                MiscDb.Run(f, "frmImportExcels_Load", f, EventArgs.Empty)
                CType(MiscDb.Member(f, "CMB_MENU"), ComboBox).SelectedValue = 201
                Assert.Equal(1, CInt(MiscDb.Run(f, "ImportSheet", xls)))
            End Using
            ' Bill S-7 gets voucher 1 under menu 201, party 20 matched by name, and the sheet
            ' amount of 900 as its net amount.
            Assert.Equal({"S-7 1 201 20 900.000"}, Lines(db, "SELECT bill, voucherno, menutype, actrnasid, netamount FROM billmaster"))
            ' A sale debits the party and credits the SALES account (3).
            Assert.Equal({"3 0.000 900.000", "20 900.000 0.000"}, Lines(db, "SELECT actrnasid, dramount, cramount FROM garretra WHERE billid=1 ORDER BY actrnasid"))
            Assert.Empty(boxes)
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            IO.File.Delete(xls)
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub UpdateLedgerPostsTheBillsAddLessLinesOnce()
        Const db As String = "data_upd_ledger"
        Dim boxes As New List(Of String)
        YearWithDefaults(db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            ' A sale of 1000 with cartage added (posted), a discount less (posted) and an insurance
            ' line that is not posted; the bill itself is already in the ledger.
            MiscDb.Exec(db, "INSERT INTO accountmaster (trnasid, acname) VALUES (20,'ALPHA CLOTH STORES'),(30,'CARTAGE'),(31,'DISCOUNT'),(32,'INSURANCE');" &
                            "INSERT INTO billmaster (trnasid, voucherno, bill, billdate, actrnasid, coid, menutype, netamount) VALUES (1,1,'S-1','2026-05-04',20,1,201,1030);" &
                            "INSERT INTO btrans (trnasid, billtransid, amount) VALUES (1,1,1000);" &
                            "INSERT INTO bill_add_less_trans (trnasid, billtransid, altransid, actransid, behavior, postinaccount, amount, rateamount, onamount, calwithbill, companyid) VALUES " &
                            "(1,1,5,30,'ADD',1,50,5,1000,'0',1),(2,1,6,31,'LESS',1,20,2,1000,'0',1),(3,1,7,32,'ADD',0,10,1,1000,'0',1);" &
                            "INSERT INTO garretra (trnasid, rectype, voucherno, billid, bill, companyid, acdate, menutype, actrnasid, refactrnasid, dramount, cramount, clearingdate) VALUES " &
                            "(1,1,'1',1,'S-1',1,'2026-05-04',201,20,3,1030,0,'1979-05-26'),(2,2,'1',1,'S-1',1,'2026-05-04',201,3,20,0,1030,'1979-05-26');")
            Using closer As System.Windows.Forms.Timer = Answer(boxes), f As New GARRETRA.Data.UpdateLedger(db)
                ' The checked combos take their checked items as text, here menu 201 and company
                ' 1.
                CType(MiscDb.Member(f, "CMB_MENUS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "201"
                CType(MiscDb.Member(f, "CMB_COMPANY"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                ' CheckData and UpdateData run twice. The expected ledger still has one pair of
                ' rows per posted line, so the second pass must not post the same lines again.
                For i As Integer = 1 To 2
                    Assert.True(CBool(MiscDb.Run(f, "CheckData")))
                    Assert.True(CBool(MiscDb.Run(f, "UpdateData")))
                Next
            End Using
            Assert.Equal({"5 20 50.000 0.000", "5 30 0.000 50.000", "6 20 0.000 20.000", "6 31 20.000 0.000"},
                         Lines(db, "SELECT alcode, actrnasid, dramount, cramount FROM garretra WHERE billid=1 AND alcode>0 ORDER BY alcode, actrnasid"))
            Assert.Empty(boxes)
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub SaleInvoiceSheetWithGstPostsTheWholeBillToTheSheetsParty()
        Const db As String = "data_xlsale_gst"
        Dim boxes As New List(Of String)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        YearWithDefaults(db)
        ' CGST and SGST of 2.5 % post to OUTPUT GST (40); the party is left to each sheet row.
        MiscDb.Exec(db, "UPDATE companymaster SET fromdt='2026-04-01', todate='2027-03-31' WHERE trnasid=1;" &
                        "INSERT INTO accountmaster (trnasid, acname) VALUES (40,'OUTPUT GST');" &
                        "INSERT INTO addless_master (trnasid, aldescptn, rateamount, aloutput, albehavior, actrnasid, alacposting, alcalwithbillamt, alformula, alsourceval) VALUES " &
                        "(1,'CGST 2.5%',2.5,'PERCENTAGE','CGST',40,'1','1','onamount;*;rateamount;/;100','ON AMOUNT'),(2,'SGST 2.5%',2.5,'PERCENTAGE','SGST',40,'1','1','onamount;*;rateamount;/;100','ON AMOUNT');")
        Dim xls As String = IO.Path.Combine(IO.Path.GetTempPath(), "dataimport_" & Guid.NewGuid.ToString("N") & ".xls")
        Using book As New C1.C1Excel.C1XLBook
            Dim sheet As C1.C1Excel.XLSheet = book.Sheets(0)
            sheet.Name = "SALESINV"
            ' A header row and then one sale. Qty 10 at rate 120 gives the amount 1200, and GST 5
            ' becomes CGST and SGST at 2.5 each on 1200, which is 30 each.
            Dim rows As Object()() = {New Object() {"DATE", "ORDER", "PARTY", "ITEM", "STATE", "HSN", "GST", "PCS", "RATIO", "QTY", "RATE", "AMOUNT", "REMARKS"},
                                      New Object() {New Date(2026, 5, 4), "3", "DELTA", "SHIRT", "GUJARAT", "6205", 5, 10, 0, 10, 120, 1200, ""}}
            For r As Integer = 0 To rows.Length - 1
                For c As Integer = 0 To rows(r).Length - 1
                    sheet(r, c).Value = rows(r)(c)
                Next
            Next
            book.Save(xls)
        End Using
        Dim parent As New Form With {.IsMdiContainer = True}
        Try
            parent.Show()
            Using closer As System.Windows.Forms.Timer = Answer(boxes, "Are you sure you want to import?")
                Dim f As New GARRETRA.Data.XtraImpSalesXL(db)
                f.XShow(parent, 1, 1)
                ' SALES is chosen in the form's menu combo. Only the import confirmation is
                ' answered Yes, so the save started by BTN_SAVE goes through.
                CType(MiscDb.Member(f, "CMB_MENU"), DevExpress.XtraEditors.ComboBoxEdit).SelectedItem = "SALES"
                ' The path as OpenXL leaves it after the file dialog, then Load.
                CType(MiscDb.Member(f, "TXT_XL_PATH"), Control).Text = xls
                Assert.True(CBool(MiscDb.Run(f, "LoadXLInvoices")))
                CType(MiscDb.Member(f, "BTN_SAVE"), DevExpress.XtraEditors.SimpleButton).PerformClick()
            End Using
            ' DELTA is not among the seeded accounts. It is looked up by name, so the import must
            ' have created it from the sheet's PARTY before posting.
            Dim delta As Integer = CInt(MiscDb.Rows(db, "SELECT trnasid FROM accountmaster WHERE acname='DELTA'").Rows(0)(0))
            ' DELTA is debited the whole bill of 1260: 1200 against SALES, 30 + 30 against OUTPUT GST.
            Assert.Equal({"1260.000"}, Lines(db, "SELECT netamount FROM billmaster"))
            ' DELTA is debited 1200 + 30 + 30 = 1260, and account 40 is credited 30 + 30 = 60.
            Assert.Equal({"1260.000 0.000"}, Lines(db, "SELECT SUM(dramount), SUM(cramount) FROM garretra WHERE actrnasid=" & delta))
            Assert.Equal({"0.000 60.000"}, Lines(db, "SELECT SUM(dramount), SUM(cramount) FROM garretra WHERE actrnasid=40"))
            ' No ledger row may carry account id 0, so every posted row has its account filled in.
            Assert.Empty(Lines(db, "SELECT * FROM garretra WHERE actrnasid=0"))
            Assert.DoesNotContain(boxes, Function(b) b.StartsWith("["))
        Finally
            parent.Close()
            Thread.CurrentThread.CurrentCulture = oldCulture
            IO.File.Delete(xls)
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub SaleReturnSheetWithGstCreditsTheWholeBillToTheSheetsParty()
        Const db As String = "data_xlsret_gst"
        Dim boxes As New List(Of String)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        YearWithDefaults(db)
        ' CGST and SGST of 2.5 % post to OUTPUT GST (40); the party is left to each sheet row.
        MiscDb.Exec(db, "UPDATE companymaster SET fromdt='2026-04-01', todate='2027-03-31' WHERE trnasid=1;" &
                        "INSERT INTO accountmaster (trnasid, acname) VALUES (40,'OUTPUT GST');" &
                        "INSERT INTO addless_master (trnasid, aldescptn, rateamount, aloutput, albehavior, actrnasid, alacposting, alcalwithbillamt, alformula, alsourceval) VALUES " &
                        "(1,'CGST 2.5%',2.5,'PERCENTAGE','CGST',40,'1','1','onamount;*;rateamount;/;100','ON AMOUNT'),(2,'SGST 2.5%',2.5,'PERCENTAGE','SGST',40,'1','1','onamount;*;rateamount;/;100','ON AMOUNT');")
        Dim xls As String = IO.Path.Combine(IO.Path.GetTempPath(), "dataimport_" & Guid.NewGuid.ToString("N") & ".xls")
        Using book As New C1.C1Excel.C1XLBook
            Dim sheet As C1.C1Excel.XLSheet = book.Sheets(0)
            sheet.Name = "SALESRETN"
            Dim rows As Object()() = {New Object() {"DATE", "ORDER", "PARTY", "ITEM", "STATE", "HSN", "GST", "PCS", "RATIO", "QTY", "RATE", "AMOUNT", "REMARKS"},
                                      New Object() {New Date(2026, 5, 4), "3", "DELTA", "SHIRT", "GUJARAT", "6205", 5, 10, 0, 10, 120, 1200, ""}}
            For r As Integer = 0 To rows.Length - 1
                For c As Integer = 0 To rows(r).Length - 1
                    sheet(r, c).Value = rows(r)(c)
                Next
            Next
            book.Save(xls)
        End Using
        Dim parent As New Form With {.IsMdiContainer = True}
        Try
            parent.Show()
            Using closer As System.Windows.Forms.Timer = Answer(boxes, "Are you sure you want to import?")
                ' The same sheet row under SALESRETN goes to the return form with no menu to
                ' choose. The sides are reversed: DELTA is credited 1260 and OUTPUT GST (40) is
                ' debited 60.
                Dim f As New GARRETRA.Data.XtraImpSalesReturnXL(db)
                f.XShow(parent, 1, 1)
                ' The path as OpenXL leaves it after the file dialog, then Load.
                CType(MiscDb.Member(f, "TXT_XL_PATH"), Control).Text = xls
                Assert.True(CBool(MiscDb.Run(f, "LoadXLInvoices")))
                CType(MiscDb.Member(f, "BTN_SAVE"), DevExpress.XtraEditors.SimpleButton).PerformClick()
            End Using
            Dim delta As Integer = CInt(MiscDb.Rows(db, "SELECT trnasid FROM accountmaster WHERE acname='DELTA'").Rows(0)(0))
            ' DELTA is credited the whole return of 1260: 1200 against SALES RETURN, 30 + 30 against OUTPUT GST.
            Assert.Equal({"1260.000"}, Lines(db, "SELECT netamount FROM billmaster"))
            Assert.Equal({"0.000 1260.000"}, Lines(db, "SELECT SUM(dramount), SUM(cramount) FROM garretra WHERE actrnasid=" & delta))
            Assert.Equal({"60.000 0.000"}, Lines(db, "SELECT SUM(dramount), SUM(cramount) FROM garretra WHERE actrnasid=40"))
            ' As in the sale test, no ledger row may carry account id 0.
            Assert.Empty(Lines(db, "SELECT * FROM garretra WHERE actrnasid=0"))
            Assert.DoesNotContain(boxes, Function(b) b.StartsWith("["))
        Finally
            parent.Close()
            Thread.CurrentThread.CurrentCulture = oldCulture
            IO.File.Delete(xls)
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

End Class
