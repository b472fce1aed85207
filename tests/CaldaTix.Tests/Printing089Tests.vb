' Builds a throwaway MariaDB year database for the printing tests and checks two stock reports
' against it. P88YearDb creates the database, loads table.sql through the mysql command-line
' client, adds company 1 and offers Exec for each test's own rows. Its Dispose drops the database,
' so each test wraps it in Using. Each test switches to en-GB culture, drives the form's controls
' by name through ReportYearDb, runs the report, and reads the C1FlexGrid display text row by row
' into strings that are compared as a whole.
Imports System.Globalization
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' A scratch year database for the printing parts 088-090: table.sql, with its report procedures,
''' piped into the mysql client on MariaDB 127.0.0.1:3310 (db.sh), with company 1
''' (year 2024-2025) and the rows a test adds; dropped by Dispose.
''' </summary>
Friend NotInheritable Class P88YearDb
    Implements IDisposable

    ''' <summary>
    ''' Connection text without a database. Exec appends the database name only when that database
    ''' is meant to exist.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Public ReadOnly Name As String

    ''' <summary>
    ''' Each instance owns one database named by dbName. Any database already of that name is
    ''' dropped first, so every test starts from table.sql alone.
    ''' </summary>
    Public Sub New(ByVal dbName As String)
        Name = dbName
        Exec("DROP DATABASE IF EXISTS " & Name & "; CREATE DATABASE " & Name & ";")
        For Each f As String In {"table.sql"}
            ' The script is fed to the mysql client on standard input. Redirecting that input
            ' requires UseShellExecute to be False.
            Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Name)
            psi.UseShellExecute = False
            psi.RedirectStandardInput = True
            psi.RedirectStandardError = True
            Using p As Process = Process.Start(psi)
                p.StandardInput.Write(IO.File.ReadAllText(ReportYearDb.DatabaseFile(f)))
                p.StandardInput.Close()
                ' Standard error is read to the end before WaitForExit, so a full pipe cannot
                ' block the client. Its text becomes the assertion message when the exit code is
                ' not zero.
                Dim err As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                Assert.True(p.ExitCode = 0, f & " does not load: " & err)
            End Using
        Next
        ' Company 1 spans one April-to-March year, the period the tests' date boxes are set
        ' against.
        Exec("INSERT INTO companymaster (trnasid,coname,coshtname,fromdt,todate,visible) VALUES (1,'TEST TRADERS','TT','2024-04-01','2025-03-31',1);")
    End Sub

    Public Sub Exec(ByVal sql As String)
        ' The database name is left out when Name is Nothing and for DROP DATABASE statements. The
        ' constructor's first statement drops and creates the database before it exists, and
        ' Dispose drops the database itself.
        Using conn As New MySqlConnection(ServerText & If(Name Is Nothing OrElse sql.StartsWith("DROP DATABASE"), "", "database=" & Name & ";"))
            conn.Open()
            ' A test may pass several semicolon-separated INSERTs in one string, and they run as
            ' one batch.
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dropping the database when each test's Using ends keeps a later test of the same name
        ' from seeing these rows.
        Exec("DROP DATABASE IF EXISTS " & Name)
    End Sub
End Class

''' <summary>
''' The stock reports of 089: the product ledger (xtraProdLedger), the bill lines of REP_PRO_LEDGER
''' laid out per item with a running balance, the bill kind and an item total; and the month-wise
''' stock (xtraStkRepKLKTA) of REP_STOK_MTHWISE_KOL.
''' </summary>
Public Class Printing089Tests

    <Fact>
    Public Sub ProductLedger_RunsTheBalancePerItem_NamesTheBillKind_AndTotalsEachItem()
        ' The culture is restored in Finally. The en-GB culture set below makes the day-first date
        ' texts parse day before month.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New P88YearDb("p88_prodledger_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' COTTON: 10 pieces bought, 3 sold, 4 returned by a customer (701); SILK: 2 sold.
                ' A purchase of another company stays out.
                db.Exec("INSERT INTO itemmaster (trnasid,itemname) VALUES (1,'COTTON'),(2,'SILK');" &
                        "INSERT INTO accountmaster (trnasid,acname) VALUES (5,'SUPPLIER'),(6,'CUSTOMER');" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid) VALUES " &
                        "(1,1,101,'2024-04-10','1','P1',5),(2,1,201,'2024-05-02','2','S1',6),(3,1,701,'2024-06-01','3','R1',6),(4,2,101,'2024-06-05','4','X1',5);" &
                        "INSERT INTO btrans (trnasid,billtransid,itemcode,companyid,ppcs,spcs,pqty,sqty) VALUES " &
                        "(1,1,1,1,10,0,100,0),(2,2,1,1,0,3,0,30),(3,2,2,1,0,2,0,20),(4,3,1,1,4,0,40,0),(5,4,1,2,50,0,500,0);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraProdLedger(db.Name)
                        ' Company 1 is selected, so bill 4 of company 2, with its 50 pieces, stays
                        ' out of COTTON's lines.
                        ReportYearDb.SetField(f, "_COMPANYID", 1)
                        Assert.True(CBool(ReportYearDb.Run(f, "InitializeCtrls", False)))
                        CType(ReportYearDb.Member(f, "TXT_DT_FROM"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "TXT_DT_TO"), Control).Text = "31/03/2025"
                        ReportYearDb.Run(f, "GenerateReport")

                        ' The ledger grid holds one block per item. Each block has a header row
                        ' naming the item, detail rows marked D with the menu text, and a total
                        ' row marked T.
                        Dim g As C1FlexGrid = CType(ReportYearDb.Member(f, "FLX_LEDGR"), C1FlexGrid)
                        Dim rows As New List(Of String)
                        ' Row 0 is the fixed header, so data starts at row 1. Each row is read as
                        ' kind, menu and balance from the displayed text.
                        For r As Integer = 1 To g.Rows.Count - 1
                            rows.Add(g.GetDataDisplay(r, "ETYPE") & ":" & g.GetDataDisplay(r, "MENU_TYPE") & ":" & g.GetDataDisplay(r, "BALANCE"))
                        Next
                        ' Item header, its lines (purchase, sale, sale return) with the running
                        ' balance 10, 7, 11, then the total row; SILK runs on its own from 0.
                        Assert.Equal({":COTTON:", "D:PU:10", "D:SA:7", "D:SR:11", "T::11", ":SILK:", "D:SA:-2", "T::-2"}, rows.ToArray())
                        ' The list starts at grid row 1, so list index i is grid row i + 1. T::11
                        ' sits at index 4, which is grid row 5.
                        Dim total As Integer = rows.IndexOf("T::11") + 1
                        ' Inward pieces total 10 bought plus 4 returned, which is 14. Outward is
                        ' the 3 sold. 14 - 3 = 11 matches the total row's balance.
                        Assert.Equal(14.0, Val(g.GetDataDisplay(total, "INW_PCS")))
                        Assert.Equal(3.0, Val(g.GetDataDisplay(total, "OUT_PCS")))
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub MonthWiseStock_CarriesEachMonthsClosingIntoTheNext_FromTheStockBeforeThePeriod()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New P88YearDb("p88_stkmonth_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' COTTON: 5 opening and 10 bought in April make 15 before May; May sells 3 and
                ' takes 1 back, June buys 7. A purchase of company 2 stays out.
                db.Exec("INSERT INTO itemmaster (trnasid,itemname) VALUES (1,'COTTON');" &
                        "INSERT INTO itemopeningmst (trnasid,itemid,companyid,oppieces) VALUES (1,1,1,5);" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate) VALUES (1,1,101,'2024-04-10'),(2,1,201,'2024-05-02'),(3,1,701,'2024-05-20'),(4,1,101,'2024-06-01'),(5,2,101,'2024-06-02');" &
                        "INSERT INTO btrans (trnasid,billtransid,itemcode,companyid,ppcs,spcs) VALUES (1,1,1,1,10,0),(2,2,1,1,0,3),(3,3,1,1,1,0),(4,4,1,1,7,0),(5,5,1,2,50,0);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraStkRepKLKTA(db.Name)
                        ReportYearDb.SetField(f, "_COMPANYID", 1)
                        Assert.True(CBool(ReportYearDb.Run(f, "InitializeCtrls")))
                        ' The period starts in May, so the opening 5 and April's purchase of 10
                        ' fold into the stock before the period, which is 15.
                        CType(ReportYearDb.Member(f, "TXT_DT_FROM"), Control).Text = "01/05/2024"
                        CType(ReportYearDb.Member(f, "TXT_DT_TO"), Control).Text = "31/03/2025"
                        ' GenerateReport's result is asserted true, so a failed run is not
                        ' mistaken for an empty grid.
                        Assert.True(CBool(ReportYearDb.Run(f, "GenerateReport")))

                        Dim g As C1FlexGrid = CType(ReportYearDb.Member(f, "FLX_MONTH"), C1FlexGrid)
                        Dim rows As New List(Of String)
                        ' Rows are read from Rows.Fixed onward. Header rows (ETYPE H) and rows
                        ' without a month name are skipped, which leaves the month rows and the
                        ' total.
                        For r As Integer = g.Rows.Fixed To g.Rows.Count - 1
                            If g.GetDataDisplay(r, "ETYPE") = "H" Then Continue For
                            If g.GetDataDisplay(r, "MONTHS").Trim.Length = 0 Then Continue For
                            ' Worked through: May opens at 15, and less 3 sold plus 1 returned
                            ' gives 13. June opens at 13, and plus 7 bought gives 20. The total
                            ' runs from 15 to 20. Company 2's 50 pieces appear nowhere.
                            rows.Add(g.GetDataDisplay(r, "MONTHS").Trim & ":" & Val(g.GetDataDisplay(r, "OP_VALUE")) & ":" & Val(g.GetDataDisplay(r, "CL_VALUE")))
                        Next
                        ' Each month opens with the one before's closing; the total runs from the
                        ' stock before the period to the last closing.
                        Assert.Equal({"MAY:15:13", "JUNE:13:20", "TOTAL:15:20"}, rows.ToArray())
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The month-wise stock counts every entry in a column: the sale challan's lines (ctrans, as the
    ''' sale challan saves them) as sales, production and job-work inward as received, consumption as
    ''' issued; a month closes at opening + in - out and the next period opens there.
    ''' </summary>
    <Fact>
    Public Sub MonthWiseStock_PutsEachEntryInItsColumn_AndTheNextPeriodOpensAtTheClosing()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New P88YearDb("p88_stkcolumns_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' GREY: 5 opening; April: goods inward 2, sale challan 2; May: production 2,
                ' job-work inward 2, consumption 2, sale challan 1.
                db.Exec("INSERT INTO itemmaster (trnasid,itemname) VALUES (1,'GREY');" &
                        "INSERT INTO itemopeningmst (trnasid,itemid,companyid,oppieces) VALUES (1,1,1,5);" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate) VALUES (1,1,1101,'2024-04-10'),(2,1,2201,'2024-04-11'),(3,1,9101,'2024-05-01'),(4,1,5101,'2024-05-02'),(5,1,10201,'2024-05-03'),(6,1,2201,'2024-05-04');" &
                        "INSERT INTO btrans (trnasid,billtransid,itemcode,companyid,ppcs,spcs) VALUES (1,1,1,1,2,0),(3,3,1,1,2,0),(4,4,1,1,2,0),(5,5,1,1,0,2);" &
                        "INSERT INTO ctrans (trnasid,billtransid,itemcode,companyid,menu_type,pcs,qty) VALUES ('2.001','2','1',1,2201,2,100),('6.001','6','1',1,2201,1,50);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraStkRepKLKTA(db.Name)
                        ReportYearDb.SetField(f, "_COMPANYID", 1)
                        Assert.True(CBool(ReportYearDb.Run(f, "InitializeCtrls")))
                        ' The grid is fetched once. The lambda reads it again after each
                        ' GenerateReport run on the same form.
                        Dim g As C1FlexGrid = CType(ReportYearDb.Member(f, "FLX_MONTH"), C1FlexGrid)
                        ' Running the report twice on one form, first from April and then from
                        ' May, shows that the later start opens at the earlier run's April
                        ' closing.
                        Dim months = Function(fromDate As String) As String()
                                         CType(ReportYearDb.Member(f, "TXT_DT_FROM"), Control).Text = fromDate
                                         CType(ReportYearDb.Member(f, "TXT_DT_TO"), Control).Text = "31/03/2025"
                                         Assert.True(CBool(ReportYearDb.Run(f, "GenerateReport")))
                                         Dim rows As New List(Of String)
                                         For r As Integer = g.Rows.Fixed To g.Rows.Count - 1
                                             If g.GetDataDisplay(r, "ETYPE") = "H" OrElse g.GetDataDisplay(r, "MONTHS").Trim.Length = 0 Then Continue For
                                             ' Each cell goes through Val and back to text, so the
                                             ' row reads as plain numbers such as 5 rather than
                                             ' the grid's formatted display.
                                             rows.Add(g.GetDataDisplay(r, "MONTHS").Trim & ":" & String.Join(":", {"OP_VALUE", "PU_VALUE", "JI_VALUE", "SA_VALUE", "JO_VALUE", "CL_VALUE"}.Select(Function(c) Val(g.GetDataDisplay(r, c)).ToString).ToArray))
                                         Next
                                         Return rows.ToArray()
                                     End Function
                        ' Month: opening, purchase, job received, sales, job issue, closing.
                        Assert.Equal({"APRIL:5:2:0:2:0:5", "MAY:5:0:4:1:2:6", "TOTAL:5:2:4:3:2:6"}, months("01/04/2024"))
                        ' From April: April opens at 5, takes 2 on goods inward and sends out 2 on
                        ' the sale challan, closing at 5. May adds production 2 and job-work
                        ' inward 2 as job received 4, sale challan 1 as sales, and consumption 2
                        ' as job issue, closing at 5 + 4 - 1 - 2 = 6. Starting in May gives the
                        ' same May row, since it opens at April's closing of 5.
                        Assert.Equal({"MAY:5:0:4:1:2:6", "TOTAL:5:0:4:1:2:6"}, months("01/05/2024"))
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub MonthWiseStock_InQuantity_KeepsTheFractionsInTheClosing()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New P88YearDb("p88_stkqty_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' COTTON: 10.5 metres bought and 2.25 sold in May.
                db.Exec("INSERT INTO itemmaster (trnasid,itemname) VALUES (1,'COTTON');" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate) VALUES (1,1,101,'2024-05-01'),(2,1,201,'2024-05-02');" &
                        "INSERT INTO btrans (trnasid,billtransid,itemcode,companyid,pqty,sqty) VALUES (1,1,1,1,10.5,0),(2,2,1,1,0,2.25);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraStkRepKLKTA(db.Name)
                        ReportYearDb.SetField(f, "_COMPANYID", 1)
                        Assert.True(CBool(ReportYearDb.Run(f, "InitializeCtrls")))
                        ' Index 1 of the stock-on combo makes the report count quantity. The bills
                        ' carry only pqty and sqty, so a closing of 8.25 can only come from those
                        ' columns.
                        CType(ReportYearDb.Member(f, "CMB_STKON"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 1
                        CType(ReportYearDb.Member(f, "TXT_DT_FROM"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "TXT_DT_TO"), Control).Text = "31/03/2025"
                        Assert.True(CBool(ReportYearDb.Run(f, "GenerateReport")))
                        Dim g As C1FlexGrid = CType(ReportYearDb.Member(f, "FLX_MONTH"), C1FlexGrid)
                        Dim closing As New List(Of Double)
                        For r As Integer = g.Rows.Fixed To g.Rows.Count - 1
                            ' Only non-header rows with a month name are kept, which gives two
                            ' closings. Each is read from the displayed text, so the display
                            ' itself must carry the decimals.
                            If g.GetDataDisplay(r, "ETYPE") <> "H" AndAlso g.GetDataDisplay(r, "MONTHS").Trim.Length > 0 Then closing.Add(Val(g.GetDataDisplay(r, "CL_VALUE")))
                        Next
                        ' 10.5 - 2.25, not 11 - 2 from figures shown without decimals.
                        Assert.Equal(New Double() {8.25, 8.25}, closing.ToArray())
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

End Class
