' Checks the agency trial balance form on a hand-built database, without ever showing the form.
' The test invokes the form's non-public setup methods in turn and sets dates, company and view
' type through its controls. It then reads the main grid and the one-row totals grid. Changing the
' view-type combo or a group filter refreshes the grids by itself, and the later assertions rely
' on that. The thread culture is switched to en-GB for the day-first dates and restored
' afterwards.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The agency trial balance (059 agtrbalfrm): balances of garretra_agency per account in a scratch
''' database on MariaDB 127.0.0.1:3310 (db.sh), laid out by view type and group filter, with the
''' tally line under the grid.
''' </summary>
Public Class AgencyTrialBalanceTests

    ''' <summary>
    ''' The connection text names no database and has no trailing semicolon; statements name their
    ''' tables as Db.table instead.
    ''' </summary>
    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"
    Private Const Db As String = "mst_agtrbal_test"

    Private Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function CloseDialogsSoon() As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    ''' <summary>
    ''' Invokes a non-public instance method by name with the given arguments; an overloaded name
    ''' throws AmbiguousMatchException, and exceptions raised inside the method arrive wrapped in
    ''' TargetInvocationException.
    ''' </summary>
    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    <Fact>
    Public Sub StandardViewTalliesAndHidesSettledAccounts_DetailShowsThem_HiddenGroupBreaksTheTally()
        ' Cash and sales balance for company 1, at 500 Dr against 500 Cr. ROUND OFF has 100 Dr and
        ' 100 Cr, netting to zero. The 999 entry carries BillID -100, and the 50 entry belongs to
        ' company 2; neither may reach the totals.
        Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";" &
             "CREATE TABLE " & Db & ".acgroupmaster (TrnasID INT, AcGpName VARCHAR(50), `schedule` VARCHAR(5), AcGpType INT, `show` VARCHAR(1), showsumery VARCHAR(1));" &
             "CREATE TABLE " & Db & ".accountmaster (TrnasID INT, AcName VARCHAR(50), accode VARCHAR(10), AcTypeGrpID INT);" &
             "CREATE TABLE " & Db & ".garretra_agency (AcTrnasID INT, RefAcTrnasID INT, CompanyID INT, AcDate DATE, DrAmount DOUBLE, CrAmount DOUBLE, BillID INT);" &
             "CREATE TABLE " & Db & ".companymaster (TrnasID INT, CoName VARCHAR(50), MasterCoID INT, CoShopNo VARCHAR(20), CoStreetRd VARCHAR(20), CoOthers VARCHAR(20), CoCityCode INT, CoState INT);" &
             "CREATE TABLE " & Db & ".citymaster (TrnasID INT, CityName VARCHAR(20));" &
             "CREATE TABLE " & Db & ".statemaster (TrnasID INT, StName VARCHAR(20));" &
             "INSERT INTO " & Db & ".acgroupmaster VALUES (1,'CASH IN HAND','01',1,'1','0'),(2,'SALES ACCOUNTS','02',2,'1','0'),(3,'SUNDRY','03',3,'1','0');" &
             "INSERT INTO " & Db & ".accountmaster VALUES (11,'CASH','C1',1),(12,'SALES','S1',2),(13,'ROUND OFF','R1',3);" &
             "INSERT INTO " & Db & ".companymaster VALUES (1,'AGENCY ONE',0,'','','',0,0),(2,'AGENCY TWO',0,'','','',0,0);" &
             "INSERT INTO " & Db & ".garretra_agency VALUES (11,12,1,'2024-05-01',500,0,1),(12,11,1,'2024-05-01',0,500,1)," &
             "(13,11,1,'2024-06-01',100,0,2),(13,11,1,'2024-06-02',0,100,3)," &
             "(11,12,1,'2024-07-01',999,0,-100),(11,12,2,'2024-07-01',50,0,5);")
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            ' Under en-GB, the masked dates 01/04/2024 and 31/03/2025 read day first.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Agency.agtrbalfrm(1, "2024-2025", Db, 1)
                    Run(f, "InitializeTable")
                    Run(f, "InitializeGrd")
                    Run(f, "LoadGroups")
                    CType(Member(f, "txtmak_FromDate"), MaskedTextBox).Text = "01/04/2024"
                    CType(Member(f, "txtmak_toDate"), MaskedTextBox).Text = "31/03/2025"
                    ' COMPANY_IDS is a text field; setting it to "1" limits the balance to company
                    ' 1, which leaves out the 50 posted for company 2.
                    f.GetType.GetField("COMPANY_IDS", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, "1")
                    Dim types As ComboBox = CType(Member(f, "cmb_types"), ComboBox)
                    types.SelectedIndex = types.FindStringExact("Standard")
                    ' UpdateTotals must report success before LoadTrialBal fills the grids.
                    Assert.True(CBool(Run(f, "UpdateTotals")))
                    Run(f, "LoadTrialBal")

                    Dim grid As C1FlexGrid = CType(Member(f, "flxtrbal"), C1FlexGrid)
                    Dim tot As C1FlexGrid = CType(Member(f, "flxtot"), C1FlexGrid)
                    ' Only company 1 and no BillID -100 entry: cash 500 Dr against sales 500 Cr.
                    Assert.Equal("Trial Balance Tallied", tot.GetDataDisplay(0, 3))
                    Assert.Equal(500.0, Val(tot.GetDataDisplay(0, 5)))
                    Assert.Equal(500.0, Val(tot.GetDataDisplay(0, 6)))
                    ' FindRow searches column 3 from row 0 for a full, case-insensitive match
                    ' without wrapping, and returns a negative number when nothing matches; ROUND
                    ' OFF's zero balance keeps it out of the Standard view.
                    Assert.True(grid.FindRow("CASH", 0, 3, False, True, False) > 0)
                    Assert.True(grid.FindRow("ROUND OFF", 0, 3, False, True, False) < 0)

                    ' The detail view lists the settled account with its movements.
                    types.SelectedIndex = types.FindStringExact("Detail")
                    ' Switching to Detail refreshes the grid by itself, so ROUND OFF is looked up
                    ' without another LoadTrialBal.
                    Dim r As Integer = grid.FindRow("ROUND OFF", 0, 3, False, True, False)
                    Assert.True(r > 0)
                    ' The row reads 100 in column 5 and 0 in column 7, consistent with its Dr 100
                    ' and Cr 100 cancelling out.
                    Assert.Equal(100.0, Val(grid.GetDataDisplay(r, 5)))
                    Assert.Equal(0.0, Val(grid.GetDataDisplay(r, 7)))

                    ' A group switched off in the filters drops out, so the totals no longer agree.
                    Dim filters As C1FlexGrid = CType(Member(f, "flx_filters"), C1FlexGrid)
                    ' Column 1 of the filters grid holds the group name and column 2 its switch.
                    ' Setting it to "NO" drops SALES ACCOUNTS, so its 500 Cr no longer matches the
                    ' cash 500 Dr, a difference of 500.00.
                    filters(filters.FindRow("SALES ACCOUNTS", 1, 1, False, True, False), 2) = "NO"
                    types.SelectedIndex = types.FindStringExact("Standard")
                    Assert.Equal("Trial Balance Difference of 500.00", tot.GetDataDisplay(0, 3))
                    Assert.NotEqual("", CType(Member(f, "lbl_message"), Label).Text)
                End Using
            End Using
        Finally
            ' The culture is restored even when an assertion fails, so later tests on this thread
            ' keep their own culture.
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
