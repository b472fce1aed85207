' Shared helpers for the scratch-database form tests, plus the account-master and opening-balance
' facts. Other test classes import this class under an alias. NewYearDatabase recreates a database
' from table.sql with the mysql client and seeds one account group. Exec and Table then run SQL,
' CloseDialogsSoon clears modal forms, and Member and Run reach a form's non-public controls and
' methods by reflection. Each fact calls NewYearDatabase first, inserts its rows, opens the form
' inside the timer's Using block, and drops the database in Finally.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The account master (074 GARRETRA.Masters.xtraMaster, Masters > Accounts > Account): an account
''' saved through the form's own SaveMaster (save_accountmaster / edit_accountmaster of table.sql)
''' into a scratch year database loaded from table.sql, reloaded into the form and changed; and the
''' entry rules of ValidateEntry. MariaDB 127.0.0.1:3310 (db.sh) and the mysql client are needed;
''' message boxes are closed by a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class Masters074Tests

    ''' <summary>
    ''' The connection string names no database, so SQL passed to Exec must qualify each table as
    ''' database.table. Table adds database= after the trailing semicolon.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private Const Db As String = "garretra_m74acmaster"

    ''' <summary>
    ''' Starts at the test binary's folder and climbs one parent at a time, checking
    ''' 105_CaldaTix/src/Database under each folder. The first file found wins, and reaching the
    ''' root without a match throws FileNotFoundException.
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
    ''' Opens a fresh connection for each call. Callers pass several semicolon-separated statements
    ''' at once, such as the drop-and-create below or the seed inserts, and all of them go in one
    ''' command.
    ''' </summary>
    Friend Shared Sub Exec(ByVal sql As String)
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Fills a new DataTable from a fresh adapter per query. The default is this class's database,
    ''' so the other classes must pass their own name.
    ''' </summary>
    Friend Shared Function Table(ByVal sql As String, Optional ByVal database As String = Db) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql, ServerText & "database=" & database)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>A year database made from table.sql the way table.bat loads it.</summary>
    Friend Shared Sub NewYearDatabase(Optional ByVal database As String = Db)
        ' Dropping first discards a database left behind by an aborted run, so table.sql always
        ' loads into an empty schema.
        Exec("DROP DATABASE IF EXISTS " & database & "; CREATE DATABASE " & database & ";")
        ' The database name is passed to the mysql client as an argument, and the whole script is
        ' fed to it through the redirected standard input.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & database)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            ' Closing stdin marks the end of the script so the client can exit. Standard error is
            ' read to its end before WaitForExit, so a full error pipe cannot block both
            ' processes.
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' Every year database gets group 1 as SUNDRY DEBTORS. The account facts type that group
        ' name and expect actypegrpid 1.
        Exec("INSERT INTO " & database & ".acgroupmaster (trnasid,acgpname,acgptype) VALUES (1,'SUNDRY DEBTORS',3);")
    End Sub

    ''' <summary>
    ''' Tick is raised on the UI message loop, so it fires while a modal form runs its own loop, and
    ''' each tick closes every modal form that is open. The caller's Using disposes the returned
    ''' timer, which stops the ticks.
    ''' </summary>
    Friend Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' Closing a form changes Application.OpenForms, so the list is
                               ' copied before the loop runs.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Properties are tried before fields because VB compiles WithEvents controls as properties. A
    ''' name that matches neither makes GetField return Nothing, and the call on it then throws.
    ''' </summary>
    Friend Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    ''' <summary>
    ''' Only non-public instance methods are found, so a public name or an overloaded one fails
    ''' here. Invoke writes ByRef results back into the args array.
    ''' </summary>
    Friend Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    ''' <summary>
    ''' SaveMaster's first argument comes back changed through reflection, so the saved trnasid is
    ''' read from args(0) after the call.
    ''' </summary>
    Private Shared Function Save(ByVal f As GARRETRA.Masters.xtraMaster, ByRef id As Integer) As Boolean
        Dim args As Object() = {0}
        Dim ok As Boolean = CBool(Run(f, "SaveMaster", args))
        id = CInt(args(0))
        Return ok
    End Function

    <Fact>
    Public Sub AccountIsSavedReloadedAndChangedThroughTheAccountMaster()
        NewYearDatabase()
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraMaster(Db)
                    f.ShowGUI(Nothing, 1, 1, "TRADERS", "2024-2025")
                    Dim name As DevExpress.XtraEditors.TextEdit = CType(Member(f, "TXT_ACCOUNT"), DevExpress.XtraEditors.TextEdit)
                    Dim grp As DevExpress.XtraEditors.ComboBoxEdit = CType(Member(f, "CMB_ACGRP"), DevExpress.XtraEditors.ComboBoxEdit)
                    Dim types As DevExpress.XtraEditors.ComboBoxEdit = CType(Member(f, "CMB_AC_TYPES"), DevExpress.XtraEditors.ComboBoxEdit)
                    name.Text = "Ram Traders"
                    grp.Text = "SUNDRY DEBTORS"
                    CType(Member(f, "CMB_STATE"), DevExpress.XtraEditors.ComboBoxEdit).Text = "GUJARAT"
                    ' The type is picked by its exact item text; IndexOf gives -1 if that text is
                    ' not in the list.
                    types.SelectedIndex = types.Properties.Items.IndexOf("SALES [SALE]")
                    Assert.True(CBool(Run(f, "ValidateEntry")))

                    Dim id As Integer
                    Assert.True(Save(f, id))
                    Assert.True(id > 0)
                    Dim row As DataRow = Table("select acname,ac_tr_type,acstate,actypegrpid from accountmaster where trnasid=" & id).Rows(0)
                    Assert.Equal("RAM TRADERS", row("acname").ToString.ToUpper)
                    Assert.Equal("SALE", row("ac_tr_type").ToString)
                    Assert.Equal(24, CInt(row("acstate")))
                    Assert.Equal(1, CInt(row("actypegrpid")))

                    ' Reloaded into a cleared form, then changed: the same row is edited, no new one.
                    Run(f, "ClearCtrls")
                    ' Loading the saved id into the cleared form sets it up to edit that row. The
                    ' next save returns the same id and the table keeps one row.
                    Assert.True(CBool(Run(f, "LoadAccountMasterData", id)))
                    Assert.Equal("RAM TRADERS", name.Text.ToUpper)
                    Assert.Equal("SALES [SALE]", types.Text)
                    name.Text = "RAM TRADERS SURAT"
                    Dim sameID As Integer
                    Assert.True(Save(f, sameID))
                    Assert.Equal(id, sameID)
                    Dim rows As DataTable = Table("select acname from accountmaster")
                    Assert.Equal(1, rows.Rows.Count)
                    Assert.Equal("RAM TRADERS SURAT", rows.Rows(0)("acname").ToString.ToUpper)
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub EntryIsRefusedWithoutAKnownGroupOrForADebtorWithoutState()
        NewYearDatabase()
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraMaster(Db)
                    f.ShowGUI(Nothing, 1, 1, "TRADERS", "2024-2025")
                    Dim grp As DevExpress.XtraEditors.ComboBoxEdit = CType(Member(f, "CMB_ACGRP"), DevExpress.XtraEditors.ComboBoxEdit)
                    Dim types As DevExpress.XtraEditors.ComboBoxEdit = CType(Member(f, "CMB_AC_TYPES"), DevExpress.XtraEditors.ComboBoxEdit)
                    Dim state As DevExpress.XtraEditors.ComboBoxEdit = CType(Member(f, "CMB_STATE"), DevExpress.XtraEditors.ComboBoxEdit)
                    CType(Member(f, "TXT_ACCOUNT"), DevExpress.XtraEditors.TextEdit).Text = "SHYAM"
                    ' A group name not in acgroupmaster fails validation, and the check below
                    ' shows that validation does not insert it.
                    grp.Text = "NO SUCH GROUP"
                    state.Text = "GUJARAT"
                    Assert.False(CBool(Run(f, "ValidateEntry")))
                    ' A group typed that is not in acgroupmaster is not added by the check.
                    Assert.Equal(0, Table("select * from acgroupmaster where acgpname='NO SUCH GROUP'").Rows.Count)

                    grp.Text = "SUNDRY DEBTORS"
                    types.SelectedIndex = types.Properties.Items.IndexOf("SALES [SALE]")
                    state.Text = ""
                    ' A SALE-type account with an empty state is refused, while OTHR passes with
                    ' the same empty state.
                    Assert.False(CBool(Run(f, "ValidateEntry")))
                    ' Other types (here OTHERS) need no state.
                    types.SelectedIndex = types.Properties.Items.IndexOf("OTHERS [OTHR]")
                    Assert.True(CBool(Run(f, "ValidateEntry")))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Opening Balance (XtraOpbal_Single): after account A's balance is loaded, typing account B,
    ''' which has none, and deleting (answered Yes) must not delete A's balance.
    ''' </summary>
    <Fact>
    Public Sub OpeningBalanceDeleteAfterAnotherAccountKeepsTheFirstBalance()
        NewYearDatabase()
        ' The garretra row keyed 5 is account 1's stored balance, and the last assertion checks
        ' that it survives. Account 2 has no such row.
        Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,accode,actypegrpid) VALUES (1,'RAM','R0001',1),(2,'SHYAM','S0001',1);" &
             "INSERT INTO " & Db & ".garretra (trnasid,menutype,billid,rectype,actrnasid,refactrnasid,dramount,cramount,companyid,rpbills) VALUES (5,-1,-100,1,1,-1,500,0,1,'');")
        ' This timer answers modal dialogs with Yes rather than closing them, so the delete
        ' confirmation is accepted. It is not used in a Using block, so it is disposed in Finally.
        Dim answer As New Timer With {.Interval = 200}
        AddHandler answer.Tick, Sub()
                                    For Each m As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If m.Modal AndAlso m.IsHandleCreated Then m.DialogResult = DialogResult.Yes
                                    Next
                                End Sub
        Try
            answer.Start()
            Using f As New GARRETRA.Masters.XtraOpbal_Single(Db)
                f.Show_GUI(Nothing, 1, "2024-2025")
                Dim account As DevExpress.XtraEditors.ComboBoxEdit = CType(Member(f, "CMB_ACCOUNT"), DevExpress.XtraEditors.ComboBoxEdit)
                account.Text = "RAM [R0001]"
                ' Calling the Validating handler directly loads RAM's balance, and the form's Tag
                ' then holds that row's key, 5.
                Run(f, "CMB_ACCOUNT_Validating", account, New ComponentModel.CancelEventArgs)
                Assert.Equal(5, CInt(account.Tag))
                account.Text = "SHYAM [S0001]"
                ' After switching to SHYAM, who has no balance, the delete runs. Row 5 must
                ' remain, which shows the key loaded for the first account is not reused.
                Run(f, "CMB_ACCOUNT_Validating", account, New ComponentModel.CancelEventArgs)
                Run(f, "BTN_DELE_Click", Nothing, EventArgs.Empty)
                Assert.Equal(1, Table("select trnasid from garretra where trnasid=5").Rows.Count)
            End Using
        Finally
            answer.Dispose()
            Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Opening Balance Detail Entry (xtraOpeningBal): saving the loaded list with one balance typed
    ''' adds that one entry and leaves the other account's group type as it was.
    ''' </summary>
    <Fact>
    Public Sub OpeningBalanceDetailSaveAddsOnlyTheTypedBalance()
        NewYearDatabase()
        ' Account 2 sits in a second group whose acgptype text differs from account 1's, so the
        ' save can be checked for leaving it unchanged.
        Exec("INSERT INTO " & Db & ".acgroupmaster (trnasid,acgpname,acgptype) VALUES (2,'SALES ACCOUNTS',1);" &
             "INSERT INTO " & Db & ".accountmaster (trnasid,acname,accode,actypegrpid,acgpname,acgptype) VALUES (1,'RAM','R0001',1,'SUNDRY DEBTORS','BALANCE SHEET'),(2,'SALES A/C','SA1',2,'SALES ACCOUNTS','TRADING ACCOUNT');")
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraOpeningBal(Db)
                    f.xShow(Nothing, 1, 1, "2024-2025")
                    Run(f, "LoadOpeningAccounts", "")
                    Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid)
                    ' The row is found by its display text in column 3. Column 5 takes the DR side
                    ' and column 6 the amount.
                    Dim ram As Integer = grid.FindRow("RAM [R0001]", 1, 3, False)
                    grid(ram, 5) = "DR"
                    grid(ram, 6) = 500.0
                    Run(f, "SaveData", False)
                    ' Of the rows with billid -100 and a positive actrnasid, exactly one exists:
                    ' account 1 with 500.
                    Assert.Equal({"1 500"}, Table("select concat(actrnasid,' ',round(dramount)) from garretra where billid=-100 and actrnasid>0").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
                    ' The untouched account's acgptype must still read TRADING ACCOUNT after the
                    ' save.
                    Assert.Equal("TRADING ACCOUNT", Table("select acgptype from accountmaster where trnasid=2").Rows(0)(0).ToString)
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
End Class
