' One test builds a year database and drives the trial balance form without showing it. It calls
' the form's setup methods, fills the date boxes and the company list, and picks a view before
' totals and loading. It then changes the view and a group filter, re-runs InitializeTrialBalance
' and reads the grid and the totals grid by fixed column numbers. A timer closes any modal window
' and records its caption, so an empty list at the end means no message box appeared. The culture
' is restored and the database dropped in the Finally.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The trial balance (053 trbalfrm): balances of garretra per account in a scratch year database
''' loaded from table.sql (MariaDB 127.0.0.1:3310), laid out by view type and group filter, with
''' the tally line under the grid. Message boxes are closed by a timer and their captions kept.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class Accounts053Tests

    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private Const Db As String = "garretra_trbal053_test"

    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Sub Exec(ByVal sql As String, Optional ByVal db As String = "")
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Company 1 posts cash 500 Dr against sales 500 Cr. It also posts round off 100 Dr and 100 Cr
    ''' on two dates, which nets to zero. Company 2 posts cash 50 Dr.
    ''' </summary>
    Private Shared Sub NewYearDatabase()
        Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";")
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Db)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        Exec("INSERT INTO companymaster (trnasid, coname, mastercoid, fromdt, todate) VALUES (1,'ONE TEXTILES',0,'2026-04-01','2027-03-31'),(2,'TWO TEXTILES',0,'2026-04-01','2027-03-31');" &
             "INSERT INTO acgroupmaster (trnasid, acgpname, `schedule`, acgptype, `show`, showsumery) VALUES (1,'CASH IN HAND','01',1,'1','0'),(2,'SALES ACCOUNTS','02',2,'1','0'),(3,'SUNDRY','03',3,'1','0');" &
             "INSERT INTO accountmaster (trnasid, acname, accode, actypegrpid, cityname) VALUES (11,'CASH','C1',1,'SURAT'),(12,'SALES','S1',2,''),(13,'ROUND OFF','R1',3,'');" &
             "INSERT INTO garretra (trnasid, actrnasid, refactrnasid, companyid, acdate, dramount, cramount, billid) VALUES " &
             "(1,11,12,1,'2026-05-01',500,0,1),(2,12,11,1,'2026-05-01',0,500,1),(3,13,11,1,'2026-06-01',100,0,2),(4,13,11,1,'2026-06-02',0,100,3)," &
             "(5,11,12,2,'2026-07-01',50,0,5);", Db)
    End Sub

    Private Shared Function CloseDialogsSoon(ByVal captions As List(Of String)) As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       captions.Add(f.Text)
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Looks for a property first and then a field, public or not. A name that is neither throws
    ''' NullReferenceException.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    ''' <summary>
    ''' The method is found by name alone, non-public instance only, so an overloaded name throws
    ''' AmbiguousMatchException.
    ''' </summary>
    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    <Fact>
    Public Sub StandardViewTalliesAndHidesSettledAccounts_DetailShowsThem_HiddenGroupBreaksTheTally()
        NewYearDatabase()
        Dim captions As New List(Of String)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using CloseDialogsSoon(captions)
                Using f As New GARRETRA.Accounts.trbalfrm(1, "2026-2027", Db, 1, "")
                    ' The form is never shown; its private setup methods run directly in this
                    ' order, before dates, companies and view are set.
                    Run(f, "InitializeTable")
                    Run(f, "InitializeGrd")
                    Run(f, "LoadGroups")
                    CType(Member(f, "txtmak_FromDate"), MaskedTextBox).Text = "01/04/2026"
                    CType(Member(f, "txtmak_toDate"), MaskedTextBox).Text = "31/03/2027"
                    ' COMPANY_IDS "1" keeps only company 1's rows, so company 2's 50 never reaches
                    ' the totals.
                    f.GetType.GetField("COMPANY_IDS", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, "1")
                    Dim types As ComboBox = CType(Member(f, "cmb_types"), ComboBox)
                    types.SelectedIndex = types.FindStringExact("Standard")
                    ' UpdateTotals has to report True with the dates, company and view set before
                    ' LoadTrialBal runs.
                    Assert.True(CBool(Run(f, "UpdateTotals")))
                    Run(f, "LoadTrialBal")

                    Dim grid As C1FlexGrid = CType(Member(f, "flxtrbal"), C1FlexGrid)
                    Dim tot As C1FlexGrid = CType(Member(f, "flxtot"), C1FlexGrid)
                    ' Company 1 only: cash 500 Dr against sales 500 Cr; company 2's 50 stays out.
                    Assert.Equal("Trial Balance Tallied", tot.GetDataDisplay(0, 3))
                    ' Columns 8 and 9 of the totals row hold 500 and 500, cash against sales.
                    Assert.Equal(500.0, Val(tot.GetDataDisplay(0, 8)))
                    Assert.Equal(500.0, Val(tot.GetDataDisplay(0, 9)))
                    Assert.True(grid.FindRow("CASH", 0, 3, False, True, False) > 0)
                    ' ROUND OFF nets 100 − 100 = 0, so Standard leaves it out and FindRow returns
                    ' a negative row.
                    Assert.True(grid.FindRow("ROUND OFF", 0, 3, False, True, False) < 0)

                    ' The detail view lists the settled account with its movements.
                    types.SelectedIndex = types.FindStringExact("Detail")
                    ' Changing the combo alone does not rebuild the grid; InitializeTrialBalance
                    ' is called again.
                    Run(f, "InitializeTrialBalance")
                    Dim r As Integer = grid.FindRow("ROUND OFF", 0, 3, False, True, False)
                    Assert.True(r > 0)
                    ' Detail keeps the settled account: column 8 shows its 100 and column 10 shows
                    ' 0.
                    Assert.Equal(100.0, Val(grid.GetDataDisplay(r, 8)))
                    Assert.Equal(0.0, Val(grid.GetDataDisplay(r, 10)))

                    ' A group switched off in the filters drops out, so the totals no longer agree.
                    Dim filters As C1FlexGrid = CType(Member(f, "flx_filters"), C1FlexGrid)
                    ' The group is found in column 1 from row 1, and "NO" goes into column 2 of
                    ' that row.
                    filters(filters.FindRow("SALES ACCOUNTS", 1, 1, False, True, False), 2) = "NO"
                    types.SelectedIndex = types.FindStringExact("Standard")
                    Run(f, "InitializeTrialBalance")
                    ' Without sales' 500 Cr, cash's 500 Dr stands alone, so the line reports a
                    ' difference of 500.00.
                    Assert.Equal("Trial Balance Difference of 500.00", tot.GetDataDisplay(0, 3))
                    Assert.NotEqual("", CType(Member(f, "lbl_message"), Label).Text)
                End Using
            End Using
            ' Checked after the form is disposed: no message box appeared at any step.
            Assert.Empty(captions)
        Finally
            ' Restored and dropped even when an assertion fails.
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
