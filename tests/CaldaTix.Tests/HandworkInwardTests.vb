' Tests the handwork inward form and its ITC-04 report by reaching their private controls, fields
' and handlers through reflection. NewForm builds a bare form for the rules that read only a
' challan box, a voucher box and an error provider. NewYearDatabase rebuilds one shared scratch
' database from the repository's SQL scripts. Each database test seeds rows, drives the form
' through its key and button handlers, checks the stored rows and drops the database in Finally.
' Tests that type a date switch the thread culture to en-GB and restore it afterwards.
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The handwork inward form (066 hndwinwardform): its challan-number rule and its voucher-number
''' check against a scratch year database loaded from table.sql. The form is taken without its
''' constructor (which opens the configured server), and only the controls and fields a rule reads
''' are set. Needs MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
Public Class HandworkInwardTests

    ''' <summary>
    ''' Every database test uses this one name, so each NewYearDatabase call wipes whatever an
    ''' earlier test left in it.
    ''' </summary>
    Private Const ScratchDb As String = "garretra_hndwintest"
    ''' <summary>
    ''' The trailing semicolon lets NewYearDatabase append "database=" directly to build the second
    ''' connection string.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' NonPublic is included because the controls and event handlers the tests touch are private.
    ''' Static members are not searched.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' GetUninitializedObject runs no constructor and no field initializer, so every member except
    ''' the three set here stays Nothing. Only rules that read just these members can run on this
    ''' form.
    ''' </summary>
    Private Shared Function NewForm() As GARRETRA.Inventories.hndwinwardform
        Dim f As GARRETRA.Inventories.hndwinwardform = CType(FormatterServices.GetUninitializedObject(GetType(GARRETRA.Inventories.hndwinwardform)), GARRETRA.Inventories.hndwinwardform)
        SetMember(f, "txt_bill", New TextBox)
        SetMember(f, "txt_VucherNo", New TextBox)
        SetMember(f, "ErrProvdr", New ErrorProvider)
        Return f
    End Function

    Private Shared Sub SetMember(ByVal o As Object, ByVal name As String, ByVal value As Object)
        ' The property is tried first because VB exposes WithEvents controls as properties, and
        ' assigning through the property also attaches their Handles methods. A plain field is the
        ' fallback. A name that matches neither leaves GetField returning Nothing, and the call
        ' throws.
        Dim p As PropertyInfo = o.GetType.GetProperty(name, Flags)
        If p IsNot Nothing Then p.SetValue(o, value) Else o.GetType.GetField(name, Flags).SetValue(o, value)
    End Sub

    Private Shared Function GetMember(ByVal o As Object, ByVal name As String) As Object
        ' Only properties are looked up, so this reaches WithEvents controls but not plain fields.
        Return o.GetType.GetProperty(name, Flags).GetValue(o)
    End Function

    Private Shared Function Invoke(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        ' The method is found by name alone, so an overloaded name is ambiguous. Any exception the
        ' target throws arrives wrapped in a TargetInvocationException.
        Return o.GetType.GetMethod(name, Flags).Invoke(o, args)
    End Function

    Private Shared Function DatabaseFile(ByVal name As String) As String
        ' Starts at the test output folder and climbs one parent at a time, checking
        ' 105_CaldaTix/src/Database/name at each level, until the repository root that holds it is
        ' reached.
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        ' Reached only after the drive root has been passed with no match.
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' The database is dropped before it is created, so a run that aborted earlier cannot
            ' leave rows behind.
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Needs the mysql client on the PATH. No password argument is given, which matches the
        ' empty password in ServerText.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            ' The schema script is written first and the data script second, in one stream, so the
            ' data lands in tables that already exist.
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")) & IO.File.ReadAllText(DatabaseFile("tabledata.sql")))
            ' Closing standard input gives the client end-of-file, so it finishes the script and
            ' exits. Reading standard error before WaitForExit keeps a full error pipe from
            ' blocking both processes.
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            ' The client's error text goes into the failure message, so a broken script shows why.
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' The caller owns this open connection. Each test disposes of it through Using, after its
        ' Finally drops the database.
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    <Fact>
    Public Sub ChallanNumberKeepsOnlyItsDigits()
        Dim f = NewForm()
        CType(GetMember(f, "txt_bill"), TextBox).Text = " CH-12A5 "
        Assert.Equal(125, CInt(Invoke(f, "GetNumeralBillNo")))
        CType(GetMember(f, "txt_bill"), TextBox).Text = "CH"
        Assert.Equal(0, CInt(Invoke(f, "GetNumeralBillNo")))
    End Sub

    <Fact>
    Public Sub VoucherNumberIsCheckedAgainstTheYearDatabase()
        Using conn As MySqlConnection = NewYearDatabase()
            Try
                ' Seeds voucher 5 as bill 7 for company 1 and menu 30, the same company and menu
                ' the form is given below, so a clash is possible.
                Using cmd As New MySqlCommand("INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, Bill) VALUES (7, '5', 1, 30, 'H5')", conn)
                    cmd.ExecuteNonQuery()
                End Using
                Dim f = NewForm()
                ' Only the members the voucher check reads are set. Services points at the same
                ' scratch database as CONN.
                SetMember(f, "CONN", conn)
                SetMember(f, "Services", New RaldaDor.Services.Fetch("127.0.0.1", "root", "", ScratchDb, 3310))
                SetMember(f, "COMPANY_ID", 1)
                SetMember(f, "MENU_TYPE", 30)
                Dim vh As TextBox = CType(GetMember(f, "txt_VucherNo"), TextBox)
                Dim bill As TextBox = CType(GetMember(f, "txt_bill"), TextBox)
                Dim errs As ErrorProvider = CType(GetMember(f, "ErrProvdr"), ErrorProvider)

                ' The handler gets Nothing for both sender and event arguments, so this works only
                ' while the check ignores them. An empty voucher gives an error that begins
                ' "Invalid Voucher Number.".
                vh.Text = "" : Invoke(f, "txt_VucherNo_Validating", Nothing, Nothing)
                Assert.StartsWith("Invalid Voucher Number.", errs.GetError(vh))
                ' Zero is rejected with its own message about being greater than zero.
                vh.Text = "0" : Invoke(f, "txt_VucherNo_Validating", Nothing, Nothing)
                Assert.Contains("Greater than Zero", errs.GetError(vh))
                ' Voucher 5 is bill 7 itself while bill 7 is on the form: no clash, error cleared.
                vh.Text = "5" : bill.Tag = 7 : Invoke(f, "txt_VucherNo_Validating", Nothing, Nothing)
                Assert.Equal("", errs.GetError(vh))
                ' Another company's numbering does not clash either.
                SetMember(f, "COMPANY_ID", 2) : bill.Tag = 0 : Invoke(f, "txt_VucherNo_Validating", Nothing, Nothing)
                Assert.Equal("", errs.GetError(vh))
            Finally
                ' Runs even after a failed assertion, on the same connection, so the next test's
                ' rebuild starts clean.
                Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub

    ''' <summary>Ctrl+Enter drops its key press (KeyChar 13 under Mono), so a box's Enter-to-Tab sends no Ctrl+Tab.</summary>
    <Fact>
    Public Sub CtrlEnterDropsItsKeyPress()
        ' Sender is Nothing. Only the event arguments are read back.
        Dim e As New KeyEventArgs(Keys.Control Or Keys.Return)
        Invoke(NewForm(), "prodcform_KeyDown", Nothing, e)
        Assert.True(e.SuppressKeyPress)
    End Sub

    ''' <summary>The pending voucher lister opened by Ctrl+Enter and closed by Escape leaves the focus in the reference voucher box.</summary>
    <Fact>
    Public Sub ListerClosedLeavesTheFocusInTheReferenceBox()
        ' The closer Timer is disposed together with the connection when the Using block ends.
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = Masters074Tests.CloseDialogsSoon()
            Try
                ' The full constructor runs here, with the scratch database name, so the form
                ' reads the tables just loaded.
                Dim f As New GARRETRA.Inventories.hndwinwardform(Nothing, ScratchDb, 1, "20262027", 1, 4, 20)
                f.ShowMeNow("HANDWORK INWARD", 2, 6101, "PURCHASE A/C")
                ' The same key handler is called for both keys, Ctrl+Enter first to open the
                ' lister and then Escape to close it.
                Invoke(f, "prodcform_KeyDown", f, New KeyEventArgs(Keys.Control Or Keys.Return))
                Invoke(f, "prodcform_KeyDown", f, New KeyEventArgs(Keys.Escape))
                ' Focused is true only while the form is shown and the box holds the input focus.
                Assert.True(CType(GetMember(f, "txt_ref_vhno"), TextBox).Focused)
                f.Close()
            Finally
                Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Handwork inward (the default menu 6101 on the JOB WORK pad) with the job worker as the menu's
    ''' reference account: Ctrl+Enter lists the job worker's handwork outward HO-1 of two lines, the
    ''' voucher ticked brings its items, Escape takes them into the lines, the return is saved with
    ''' HO-1 as their PUR_BILL_ID, and ITC-04 table 5A names HO-1 as its original challan.
    ''' </summary>
    <Fact>
    Public Sub PendingOutwardIsTakenIntoTheReturnAndItc04NamesItsChallan()
        ' The culture is kept so Finally can restore it. Under en-GB the date "10/05/2026" reads
        ' as 10 May 2026, which falls inside the company year of 2026-04-01 to 2027-03-31.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = Masters074Tests.CloseDialogsSoon()
            Try
                ' Seeds outward bill 11, HO-1 under menu 5201 for account 20, with two lines:
                ' SAREE 20 × 300 = 6000 and DUPATTA 5 × 250 = 1250. Together they make the 7250
                ' net amount checked later.
                Using cmd As New MySqlCommand("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1, 'ASHA CO', '2026-04-01', '2027-03-31');" &
                                              "INSERT INTO accountmaster (trnasid, acname) VALUES (20, 'RAJU HANDWORK');" &
                                              "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill, BillDate) VALUES (11, '1', 1, 5201, 20, 'HO-1', '2026-05-02');" &
                                              "INSERT INTO btrans (TRNASID, BILLTRANSID, COMPANYID, SRNO, MENU_TYPE, ITEMCODE, DESC1, PCS, QTY, SPCS, SQTY, PER, RATE) VALUES " &
                                              "('11.1', 11, 1, 1, 5201, 5, 'SAREE', 4, 20, 4, 20, 'M', 300), ('11.2', 11, 1, 2, 5201, 6, 'DUPATTA', 2, 5, 2, 5, 'M', 250);", conn)
                    cmd.ExecuteNonQuery()
                End Using
                Dim f As New GARRETRA.Inventories.hndwinwardform(Nothing, ScratchDb, 1, "20262027", 1, 4, 20)
                f.ShowMeNow("HANDWORK INWARD", 2, 6101, "PURCHASE A/C")
                Invoke(f, "prodcform_KeyDown", f, New KeyEventArgs(Keys.Control Or Keys.Return))
                Dim vhers As C1.Win.C1FlexGrid.C1FlexGrid = CType(GetMember(f, "flx_inw_vhers"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' In the lister, row 1 is the first pending voucher, column 3 holds its bill and
                ' column 7 its account name.
                Assert.Equal({"HO-1", "RAJU HANDWORK"}, {vhers.GetDataDisplay(1, 3), vhers.GetDataDisplay(1, 7)})
                ' The tick is set from code, so the AfterEdit handler is then called by hand with
                ' the same row 1 and column 1 a user's edit would produce.
                vhers(1, 1) = True
                Invoke(f, "flx_inw_vhers_AfterEdit", vhers, New C1.Win.C1FlexGrid.RowColEventArgs(1, 1))
                Invoke(f, "prodcform_KeyDown", f, New KeyEventArgs(Keys.Escape))
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(GetMember(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                Assert.Equal({"SAREE", "DUPATTA"}, {grid.GetDataDisplay(1, "DESC1"), grid.GetDataDisplay(2, "DESC1")})
                ' The net amount is 6000 + 1250 = 7250, shown with two decimals.
                Assert.Equal("7250.00", CType(GetMember(f, "txt_netamt"), Control).Text)
                ' The received pieces and quantities are set equal to what was sent, 4/20 for
                ' SAREE and 2/5 for DUPATTA.
                grid(1, "CONPCS") = 4 : grid(1, "CONQTY") = 20 : grid(2, "CONPCS") = 2 : grid(2, "CONQTY") = 5
                ' Tag 20 is the accountmaster trnasid seeded above. The text alone would not carry
                ' the id.
                CType(GetMember(f, "txt_Account"), TextBox).Text = "RAJU HANDWORK" : CType(GetMember(f, "txt_Account"), TextBox).Tag = 20
                CType(GetMember(f, "txt_bill"), TextBox).Text = "HI-1"
                CType(GetMember(f, "txtmsk_Date"), MaskedTextBox).Text = "10/05/2026"
                CType(GetMember(f, "btn_Save"), Button).PerformClick()
                f.Close()
                ' Ordered by srno, "11,11" means both saved lines point back to outward bill 11.
                Using cmd As New MySqlCommand("SELECT GROUP_CONCAT(pur_bill_id ORDER BY srno) FROM btrans WHERE menu_type=6101", conn)
                    Assert.Equal("11,11", CStr(cmd.ExecuteScalar()))
                End Using

                Dim itc As New GARRETRA.GST.xtraITC04(ScratchDb)
                ' The report is built on the same scratch database and shown for company 1 and the
                ' year 2026-2027.
                itc.xShow(Nothing, 1, "2026-2027", 2)
                ' Month 5 is chosen because the inward is dated 10 May. Inward menu 6101 selects
                ' the handwork inward just saved.
                CType(GetMember(itc, "CMB_MONTHS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "5"
                CType(GetMember(itc, "CMB_INWARD"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "6101"
                CType(GetMember(itc, "CHK_SHOW_ORIGINAL"), DevExpress.XtraEditors.CheckEdit).Checked = True
                Dim book As New C1.C1Excel.C1XLBook
                book.Sheets.Add("TABLE 5A")
                ' The handwork data is built before the sheet is generated from it.
                ' GenerateExcelSheets reports success through its Boolean result.
                Invoke(itc, "UpdateHandWorkData")
                Assert.True(CBool(Invoke(itc, "GenerateExcelSheets", book, "TABLE 5A")))
                itc.Close()
                ' Row 6 is the first data row of table 5A. Column 3 must hold the original challan
                ' HO-1, and column 5 the inward challan HI-1.
                Assert.Equal({"HO-1", "HI-1"}, {CStr(book.Sheets("TABLE 5A")(6, 3).Value), CStr(book.Sheets("TABLE 5A")(6, 5).Value)})
            Finally
                ' Restored before the database is dropped, so a failure in the drop cannot leave
                ' en-GB on the thread.
                Threading.Thread.CurrentThread.CurrentCulture = culture
                Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A saved handwork inward HI-1 of two lines (20 x 300 and 5 x 250) reopened by Previous, a
    ''' remark typed and saved again keeps its net amount 7250 in billmaster.
    ''' </summary>
    <Fact>
    Public Sub ReturnReopenedByPreviousAndSavedKeepsItsNetAmount()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = Masters074Tests.CloseDialogsSoon()
            Try
                ' Seeds inward bill 12, HI-1, already saved with two lines, 20 × 300 = 6000 and 5
                ' × 250 = 1250, and a stored NetAmount of 7250.
                Using cmd As New MySqlCommand("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1, 'ASHA CO', '2026-04-01', '2027-03-31');" &
                                              "INSERT INTO accountmaster (trnasid, acname) VALUES (20, 'RAJU HANDWORK');" &
                                              "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, mnuAcTransID, Bill, BillDate, NetAmount) VALUES (12, '1', 1, 6101, 20, 2, 'HI-1', '2026-05-10', 7250);" &
                                              "INSERT INTO btrans (TRNASID, BILLTRANSID, COMPANYID, SRNO, MENU_TYPE, ITEMCODE, DESC1, QTY, CONQTY, RATE, AMOUNT) VALUES " &
                                              "('12.1', 12, 1, 1, 6101, 5, 'SAREE', 20, 20, 300, 6000), ('12.2', 12, 1, 2, 6101, 6, 'DUPATTA', 5, 5, 250, 1250);", conn)
                    cmd.ExecuteNonQuery()
                End Using
                Dim f As New GARRETRA.Inventories.hndwinwardform(Nothing, ScratchDb, 1, "20262027", 1, 4, 20)
                f.ShowMeNow("HANDWORK INWARD", 2, 6101, "PURCHASE A/C")
                ' With a single saved inward, one Previous loads bill 12.
                CType(GetMember(f, "btn_Previous"), Button).PerformClick()
                CType(GetMember(f, "txt_remarks"), TextBox).Text = "CHECKED"
                CType(GetMember(f, "btn_Save"), Button).PerformClick()
                f.Close()
                Using cmd As New MySqlCommand("SELECT CONCAT(remarks, ' ', netamount) FROM billmaster WHERE TrnasID=12", conn)
                    ' CONCAT joins the remark and the stored amount with a space. The amount
                    ' column prints with three decimals, so an unchanged total reads "CHECKED
                    ' 7250.000".
                    Assert.Equal("CHECKED 7250.000", CStr(cmd.ExecuteScalar()))
                End Using
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
                Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Handwork inwards HI-1 and HI-2 saved: Previous twice reaches HI-1, and Next goes on to HI-2.
    ''' </summary>
    <Fact>
    Public Sub InwardLoadedByPreviousGoesOnByNext()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = Masters074Tests.CloseDialogsSoon()
            Try
                Using cmd As New MySqlCommand("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1, 'ASHA CO', '2026-04-01', '2027-03-31');" &
                                              "INSERT INTO accountmaster (trnasid, acname) VALUES (20, 'RAJU HANDWORK');" &
                                              "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, mnuAcTransID, Bill, BillDate) VALUES " &
                                              "(12, '1', 1, 6101, 20, 2, 'HI-1', '2026-05-10'), (13, '2', 1, 6101, 20, 2, 'HI-2', '2026-05-11');", conn)
                    cmd.ExecuteNonQuery()
                End Using
                Dim f As New GARRETRA.Inventories.hndwinwardform(Nothing, ScratchDb, 1, "20262027", 1, 4, 20)
                f.ShowMeNow("HANDWORK INWARD", 2, 6101, "PURCHASE A/C")
                ' HI-2 is the newer bill, so the first Previous loads HI-2 and the second loads
                ' HI-1.
                CType(GetMember(f, "btn_Previous"), Button).PerformClick()
                CType(GetMember(f, "btn_Previous"), Button).PerformClick()
                Assert.Equal("HI-1", CType(GetMember(f, "txt_bill"), TextBox).Text)
                ' Next from HI-1 moves forward to HI-2 rather than back to a blank entry.
                CType(GetMember(f, "btn_Next"), Button).PerformClick()
                Assert.Equal("HI-2", CType(GetMember(f, "txt_bill"), TextBox).Text)
                f.Close()
            Finally
                Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A saved handwork inward HI-1 of two lines reopened by Previous, its first line's quantity
    ''' cleared and saved again keeps its second line, DUPATTA, in btrans.
    ''' </summary>
    <Fact>
    Public Sub InwardSavedWithItsFirstLineClearedKeepsTheSecond()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = Masters074Tests.CloseDialogsSoon()
            Try
                Using cmd As New MySqlCommand("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1, 'ASHA CO', '2026-04-01', '2027-03-31');" &
                                              "INSERT INTO accountmaster (trnasid, acname) VALUES (20, 'RAJU HANDWORK');" &
                                              "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, mnuAcTransID, Bill, BillDate, NetAmount) VALUES (12, '1', 1, 6101, 20, 2, 'HI-1', '2026-05-10', 7250);" &
                                              "INSERT INTO btrans (TRNASID, BILLTRANSID, COMPANYID, SRNO, MENU_TYPE, ITEMCODE, DESC1, QTY, CONQTY, RATE, AMOUNT) VALUES " &
                                              "('12.1', 12, 1, 1, 6101, 5, 'SAREE', 20, 20, 300, 6000), ('12.2', 12, 1, 2, 6101, 6, 'DUPATTA', 5, 5, 250, 1250);", conn)
                    cmd.ExecuteNonQuery()
                End Using
                Dim f As New GARRETRA.Inventories.hndwinwardform(Nothing, ScratchDb, 1, "20262027", 1, 4, 20)
                f.ShowMeNow("HANDWORK INWARD", 2, 6101, "PURCHASE A/C")
                CType(GetMember(f, "btn_Previous"), Button).PerformClick()
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(GetMember(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Only the first line's received pieces and quantity are zeroed. The second line
                ' keeps its 5.
                grid(1, "CONPCS") = 0 : grid(1, "CONQTY") = 0
                CType(GetMember(f, "btn_Save"), Button).PerformClick()
                f.Close()
                ' Convert.ToString turns a NULL result, meaning no lines were left, into an empty
                ' string, so the equality fails instead of the cast throwing. "DUPATTA" alone
                ' means SAREE was removed and DUPATTA kept.
                Using cmd As New MySqlCommand("SELECT GROUP_CONCAT(desc1) FROM btrans WHERE billtransid=12", conn)
                    Assert.Equal("DUPATTA", Convert.ToString(cmd.ExecuteScalar()))
                End Using
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
                Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub
End Class
