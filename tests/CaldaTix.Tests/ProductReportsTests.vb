' Builds a throwaway MariaDB year database for each test, loads the schema script through the
' mysql client, seeds three fabric items with opening stock, bills, item lines and account
' postings, and drops it on Dispose. The tests then open the product report forms against it,
' drive their setup and query methods through the reflection helpers, and compare grid cells or
' the forms' data tables with figures worked out from the seed. Each test switches to en-GB so
' dd/MM dates parse, runs under a timer that closes modal boxes, and restores the culture in
' Finally before the database is disposed.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' A scratch year database for the report tests: table.sql, with its report procedures, piped
''' into the mysql client on MariaDB 127.0.0.1:3310 (db.sh), with a few
''' items, bills and postings of company 1; dropped by Dispose.
''' </summary>
Friend NotInheritable Class ReportYearDb
    Implements IDisposable

    ''' <summary>
    ''' Names no database, so every statement sent through Exec must choose one itself, as the seed
    ''' does with a leading USE.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Public ReadOnly Name As String

    Public Sub New(ByVal dbName As String)
        Name = dbName
        ' A database left behind by an aborted run is dropped first, so the schema always loads
        ' into an empty one.
        Exec("DROP DATABASE IF EXISTS " & Name & "; CREATE DATABASE " & Name & ";")
        For Each f As String In {"table.sql"}
            ' The script is fed on standard input, and the database name given here becomes the
            ' default for the script's statements.
            Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Name)
            psi.UseShellExecute = False
            psi.RedirectStandardInput = True
            psi.RedirectStandardError = True
            Using p As Process = Process.Start(psi)
                ' DatabaseFile finds the script by walking up from the test output folder.
                p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile(f)))
                ' Closing standard input gives the client the end of the script; without it the
                ' client keeps waiting and ReadToEnd below never returns.
                p.StandardInput.Close()
                ' Standard error is drained before WaitForExit so a full error pipe cannot block
                ' the client while the test waits for it to exit.
                Dim err As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                ' A failed load stops the test here with the client's own error text, rather than
                ' later on a missing table or procedure.
                Assert.True(p.ExitCode = 0, f & " does not load: " & err)
            End Using
        Next
        ' COTTON: 10 opening + 5 bought before April = 15 at the start, 3 sold in May, 4 bought in
        ' June. SILK: 2 sold. LINEN: 5 opening, all sold. A mill outward (3200) moves no stock.
        Exec("USE " & Name & ";" &
             "INSERT INTO companymaster (trnasid,coname,coshtname,fromdt,todate) VALUES (1,'TEST TRADERS','TT','2024-04-01','2025-03-31');" &
             "INSERT INTO itemmaster (trnasid,itemname,gpname,stock,itemrate) VALUES (1,'COTTON','FABRIC',1,10),(2,'SILK','FABRIC',1,50),(3,'LINEN','FABRIC',1,20);" &
             "INSERT INTO itemopeningmst (trnasid,itemid,companyid,opmeters) VALUES (1,1,1,10),(2,3,1,5);" &
             "INSERT INTO accountmaster (trnasid,acname) VALUES (5,'SUPPLIER'),(6,'CUSTOMER'),(7,'SALES');" &
             "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid) VALUES " &
             "(1,1,101,'2024-03-20','1','P1',5),(2,1,201,'2024-05-02','2','S1',6),(3,1,101,'2024-06-01','3','P2',5),(4,1,201,'2024-07-01','4','S2',6),(5,1,3200,'2024-07-05','5','M1',6);" &
             "INSERT INTO btrans (trnasid,billtransid,itemcode,pqty,sqty,qty,amount) VALUES " &
             "(1,1,1,5,0,5,500),(2,2,1,0,3,3,360),(3,2,2,0,2,2,100),(4,3,1,4,0,4,400),(5,4,3,0,5,5,150),(6,5,1,0,7,7,0);" &
             "INSERT INTO garretra (trnasid,acdate,actrnasid,refactrnasid,companyid,menutype,dramount,cramount,voucherno,bill) VALUES " &
             "(1,'2024-03-01',6,7,1,201,1000,0,'0','OLD'),(2,'2024-05-02',6,7,1,201,360,0,'2','S1'),(3,'2024-05-02',7,6,1,201,0,360,'2','S1')," &
             "(4,'2024-06-10',6,7,1,401,0,100,'9',''),(5,'2024-06-10',6,7,2,401,0,50,'9','');")
    End Sub

    ''' <summary>
    ''' Checks the repository's database folder at the test binaries' folder and then at each parent
    ''' in turn; throws FileNotFoundException once the root has been passed without a match.
    ''' </summary>
    Public Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    ''' <summary>
    ''' Opens a fresh connection per call and sends the whole text as one command, so several
    ''' semicolon-separated statements run in order; connection and command are disposed even if a
    ''' statement fails.
    ''' </summary>
    Public Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ServerText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Closes any modal box a report shows, so no test hangs under Xvfb.</summary>
    Public Shared Function CloseDialogsSoon() As System.Windows.Forms.Timer
        ' A Windows Forms timer ticks on the UI thread, and a modal box runs its own message loop,
        ' so the tick still fires while a report waits inside ShowDialog.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' The open forms are copied to a list first because closing a form
                               ' removes it from Application.OpenForms during the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        ' The caller owns the returned timer and disposes it through Using, which stops the
        ' closing once the form under test is done.
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Reads a property or field by name, public or not, from the runtime type up through its base
    ''' types; DeclaredOnly at each level is what lets private members of a base class be reached.
    ''' At any one level a property wins over a field of the same name, and MissingMemberException
    ''' is thrown when no level has either.
    ''' </summary>
    Public Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim t As Type = o.GetType
        While t IsNot Nothing
            Dim p As PropertyInfo = t.GetProperty(name, flags Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(o)
            Dim f As FieldInfo = t.GetField(name, flags Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(o)
            t = t.BaseType
        End While
        Throw New MissingMemberException(name)
    End Function

    ''' <summary>
    ''' Unlike Member, this looks only at the runtime type, so a private field declared on a base
    ''' class is not found.
    ''' </summary>
    Public Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(o, value)
    End Sub

    Public Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        ' Finds only non-public instance methods; the arguments must match the method's
        ' parameters, and an exception thrown inside arrives wrapped in a
        ' TargetInvocationException.
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs when the test's Using block ends, whether the test passed or failed.
        Exec("DROP DATABASE IF EXISTS " & Name)
    End Sub
End Class

''' <summary>
''' The product reports (096): the item trial balance from the year's opening stock and bills, and
''' the item ledger of one item through REPO_101_ITEMLEDGER.
''' </summary>
Public Class ProductReportsTests

    ''' <summary>
    ''' The year runs from 1 April 2024 to 31 March 2025. COTTON opens at 10 + the 5 bought on 20
    ''' March = 15, takes in 4 in June and sends out 3 in May, closing at 15 + 4 - 3 = 16; the mill
    ''' outward's 7 is not counted. SILK closes at 0 - 2 = -2 and LINEN at 5 - 5 = 0.
    ''' </summary>
    <Fact>
    Public Sub ItemTrialBalance_FoldsEarlierBillsIntoOpening_DropsSettledItems_AndTotalsTheGroup()
        ' Captured before the culture is changed so Finally can put the thread back as it found
        ' it.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New ReportYearDb("rep_itmtrbal_test")
            Try
                ' en-GB reads the dd/MM/yyyy texts below as 1 April 2024 and 31 March 2025.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Reports.Products.itmtrbalform(1, "2024-2025", db.Name, 1)
                        ReportYearDb.Run(f, "InitializeTable")
                        ReportYearDb.Run(f, "InitializeGrd")
                        CType(ReportYearDb.Member(f, "txtmak_FromDate"), MaskedTextBox).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "txtmak_toDate"), MaskedTextBox).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "cmb_types"), ComboBox).SelectedIndex = 2
                        ' Each step reports success as a Boolean, so a failure stops the test at
                        ' the step that returned False, before the grid is read.
                        Assert.True(CBool(ReportYearDb.Run(f, "GetBalances")))
                        Assert.True(CBool(ReportYearDb.Run(f, "UpdateTotals")))
                        ReportYearDb.Run(f, "LoadTrialBal")

                        Dim grid As C1FlexGrid = CType(ReportYearDb.Member(f, "flxtrbal"), C1FlexGrid)
                        ' Detail view: opening, inward, outward, balance in columns 3 to 6.
                        Dim r As Integer = grid.FindRow("COTTON", 0, 2, False, True, False)
                        ' FindRow searches column 2 from row 0 for an exact, case-insensitive
                        ' match without wrapping and returns -1 when nothing matches, so a
                        ' positive row proves COTTON is listed.
                        Assert.True(r > 0)
                        ' Val reads each displayed text as a number regardless of the thread
                        ' culture: 15 opening (10 + 5), 4 in, 3 out, 16 balance.
                        Assert.Equal({15.0, 4.0, 3.0, 16.0}, {Val(grid.GetDataDisplay(r, 3)), Val(grid.GetDataDisplay(r, 4)), Val(grid.GetDataDisplay(r, 5)), Val(grid.GetDataDisplay(r, 6))})
                        ' The balance is valued at the item rate: 16 x 10.
                        Assert.Equal(160.0, Val(grid.GetDataDisplay(r, 8)))
                        Dim s As Integer = grid.FindRow("SILK", 0, 2, False, True, False)
                        ' SILK has no opening stock, so its 2 sold leave 0 - 2 = -2, which is
                        ' still listed.
                        Assert.Equal(-2.0, Val(grid.GetDataDisplay(s, 6)))
                        ' LINEN closes at zero and is left out.
                        Assert.True(grid.FindRow("LINEN", 0, 2, False, True, False) < 0)
                        ' The group's Sub Total adds the listed balances: COTTON 16 + SILK -2 =
                        ' 14, and LINEN's dropped 0 changes nothing.
                        Dim st As Integer = grid.FindRow("Sub Total", 0, 2, False, True, False)
                        Assert.Equal(14.0, Val(grid.GetDataDisplay(st, 6)))
                    End Using
                End Using
            Finally
                ' Restoring here runs even when an assertion above fails, so later tests on this
                ' thread keep their culture.
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The ledger of COTTON (item 1) opens with its stock before 1 April, 10 opening + 5 bought =
    ''' 15, then lists voucher 2 (3 out) and voucher 3 (4 in), but not mill outward voucher 5.
    ''' </summary>
    <Fact>
    Public Sub ItemLedgerOfOneItem_OpensWithItsStockBeforeThePeriod_AndListsItsBillsWithoutTheMillOutward()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New ReportYearDb("rep_itmledgr_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                Using ReportYearDb.CloseDialogsSoon()
                    ' This form is built from the database name alone, so its company is set
                    ' through the COMPANY_ID field before querying.
                    Using f As New GARRETRA.Reports.Products.itemledgrform(db.Name)
                        ReportYearDb.SetField(f, "COMPANY_ID", 1)
                        CType(ReportYearDb.Member(f, "txt_frm_dt"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "txt_to_dt"), Control).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "cmb_gp1"), Control).Text = "NONE"
                        CType(ReportYearDb.Member(f, "cmb_gp2"), Control).Text = "NONE"
                        ' Item mode with EditValue 1 picks COTTON by its item id.
                        CType(ReportYearDb.Member(f, "cmb_account"), Control).Text = "Item"
                        CType(ReportYearDb.Member(f, "txt_account"), DevExpress.XtraEditors.BaseEdit).EditValue = 1
                        Assert.True(CBool(ReportYearDb.Run(f, "GetData")))

                        Dim dt As DataTable = CType(ReportYearDb.Member(f, "DTBLE_DATA"), DataTable)
                        ' Voucher 2 also carries a SILK line, but only its COTTON line is listed,
                        ' so the vouchers read OPENING, 2, 3.
                        Assert.Equal({"OPENING", "2", "3"}, dt.Rows.Cast(Of DataRow).Select(Function(x) x("VOUCHER").ToString).ToArray())
                        Assert.Equal(15.0, CDbl(dt.Rows(0)("INWARD")))
                        ' What the ledger brings in and out leaves the trial balance's closing 16.
                        Assert.Equal(16.0, CDbl(dt.Compute("SUM(INWARD)", "")) - CDbl(dt.Compute("SUM(OUTWARD)", "")))
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' With CUSTOMER (6) placed in group 8, a register filtered on that group may show only bills
    ''' whose party is 6, never SUPPLIER's (5).
    ''' </summary>
    <Fact>
    Public Sub ItemRegisterOfAPartyGroup_ListsOnlyTheBillsOfThatGroupsParties()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New ReportYearDb("rep_itmreg_grp_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' CUSTOMER (6) is in the group TRADE DEBTORS (8); SUPPLIER (5) is not.
                ReportYearDb.Exec("USE " & db.Name & "; INSERT INTO accountmaster (trnasid,acname) VALUES (8,'TRADE DEBTORS'); UPDATE accountmaster SET acgrpid=8 WHERE trnasid=6;")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Reports.Products.itemregierfrm(db.Name)
                        CType(ReportYearDb.Member(f, "txt_frm_dt"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "txt_to_dt"), Control).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "cmb_gp1"), Control).Text = "NONE"
                        CType(ReportYearDb.Member(f, "cmb_gp2"), Control).Text = "NONE"
                        CType(ReportYearDb.Member(f, "txt_account"), DevExpress.XtraEditors.BaseEdit).EditValue = 8
                        CType(ReportYearDb.Member(f, "cmb_account"), Control).Text = "Party Group"
                        Assert.True(CBool(ReportYearDb.Run(f, "GetData")))

                        Dim dt As DataTable = CType(ReportYearDb.Member(f, "DTBLE_DATA"), DataTable)
                        ' Distinct folds the listed rows into their parties; a single "6" means no
                        ' bill of any other party was listed.
                        Assert.Equal({"6"}, dt.Rows.Cast(Of DataRow).Select(Function(x) x("AC_ID").ToString).Distinct().ToArray())
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>Item ledger filtered on account 8, the group of CUSTOMER (6) and the broker of its
    ''' bills: only CUSTOMER's bills are listed.</summary>
    <Theory>
    <InlineData("Party Group")>
    <InlineData("Broker")>
    Public Sub ItemLedgerOfAPartyGroupOrBroker_ListsOnlyTheBillsOfThatGroupsParties(ByVal mode As String)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New ReportYearDb("rep_itmledgr_grp_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' CUSTOMER (6) is in the group TRADE DEBTORS (8), and 8 is the broker of its bills; SUPPLIER (5) is not.
                ReportYearDb.Exec("USE " & db.Name & "; INSERT INTO accountmaster (trnasid,acname) VALUES (8,'TRADE DEBTORS'); UPDATE accountmaster SET acgrpid=8 WHERE trnasid=6; UPDATE billmaster SET brokercode=8 WHERE actrnasid=6;")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Reports.Products.itemledgrform(db.Name)
                        ReportYearDb.SetField(f, "COMPANY_ID", 1)
                        CType(ReportYearDb.Member(f, "txt_frm_dt"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "txt_to_dt"), Control).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "cmb_gp1"), Control).Text = "NONE"
                        CType(ReportYearDb.Member(f, "cmb_gp2"), Control).Text = "NONE"
                        CType(ReportYearDb.Member(f, "txt_account"), DevExpress.XtraEditors.BaseEdit).EditValue = 8
                        ' mode comes from the InlineData, Party Group or Broker; every other input
                        ' matches the item ledger test above.
                        CType(ReportYearDb.Member(f, "cmb_account"), Control).Text = mode
                        Assert.True(CBool(ReportYearDb.Run(f, "GetData")))

                        Dim dt As DataTable = CType(ReportYearDb.Member(f, "DTBLE_DATA"), DataTable)
                        ' Same check as the register test: every listed row belongs to party 6.
                        Assert.Equal({"6"}, dt.Rows.Cast(Of DataRow).Select(Function(x) x("AC_ID").ToString).Distinct().ToArray())
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saving a formula that names no listed field keeps the row's formula (item ledger and item
    ''' register).
    ''' </summary>
    <Theory>
    <InlineData(GetType(GARRETRA.Reports.Products.itemledgrform))>
    <InlineData(GetType(GARRETRA.Reports.Products.itemregierfrm))>
    Public Sub FormulaThatFailsTheCheck_KeepsTheRowsFormula(ByVal window As Type)
        ' Both cases use the same database name; the constructor drops any leftover first.
        Using db As New ReportYearDb("rep_fmla_test")
            Using ReportYearDb.CloseDialogsSoon()
                ' The form type comes from the InlineData and is built through its constructor
                ' that takes the database name.
                Using f As Form = CType(Activator.CreateInstance(window, db.Name), Form)
                    Dim pro As C1FlexGrid = CType(ReportYearDb.Member(f, "FLX_PRO"), C1FlexGrid)
                    ' The formula grid is cut to one header row and one data row, holding only the
                    ' two columns the assertions read.
                    pro.Cols.Count = 2 : pro.Rows.Count = 2
                    pro.Cols(0).Name = "col_formula" : pro.Cols(1).Name = "col_formula_f"
                    ' col_formula holds the formula as typed and col_formula_f the same formula
                    ' split into semicolon-ended tokens.
                    pro(1, "col_formula") = "[INWARD]*2" : pro(1, "col_formula_f") = "[INWARD];*;2;"
                    ' Tag 1 matches the data row that holds the formula.
                    CType(ReportYearDb.Member(f, "lst_fmla_flds"), Control).Tag = 1
                    ' NOFIELD is not among the listed fields, so this text fails the check.
                    CType(ReportYearDb.Member(f, "txt_fmla_edit"), Control).Text = "[NOFIELD]*2"
                    ' The click handler is called directly with no sender; CloseDialogsSoon closes
                    ' any message box it raises.
                    ReportYearDb.Run(f, "btn_fmla_save_Click", Nothing, EventArgs.Empty)
                    ' Both columns must come back unchanged, which shows the rejected text was not
                    ' stored in either.
                    Assert.Equal("[INWARD]*2", CStr(pro(1, "col_formula")))
                    Assert.Equal("[INWARD];*;2;", CStr(pro(1, "col_formula_f")))
                End Using
            End Using
        End Using
    End Sub

End Class
