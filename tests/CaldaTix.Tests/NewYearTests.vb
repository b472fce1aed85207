' Tests that run the new-year window and the opening balance import against two scratch year
' databases and the defaultsas company tables. CompanyYear builds a year database with one company
' and two party accounts. DropYears clears both databases and their defaultsas rows before and
' after each test. The Boxes timer answers or closes the modal windows these jobs open. The
' MainWindow collection keeps xUnit from running these tests in parallel with the others in that
' collection.
Imports System.Globalization
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The year-end jobs: the new-year window builds the next year's database from the previous one,
''' and the opening balance import carries the previous year's balances into it.
''' </summary>
<Collection("MainWindow")>
Public Class NewYearTests

    ''' <summary>
    ''' Both databases and their defaultsas rows are removed by DropYears.
    ''' </summary>
    Private Const OldDb As String = "garretra20912092"
    Private Const NewDb As String = "garretra20922093"

    ''' <summary>A company of the year in db, with two party accounts (ids 1 and 2).</summary>
    Private Shared Sub CompanyYear(ByVal db As String, ByVal fromYear As Integer)
        NewYearDatabase(db)
        ' The year text is fromYear-fromYear+1, and the dates run from the first of April to the
        ' last of March of the next year.
        Exec(db, "INSERT INTO companymaster (trnasid, coname, coshtname, coayear, decimals, fromdt, todate) VALUES (1,'NEWYEAR TRADERS','NT','" & fromYear & "-" & (fromYear + 1) & "','2','" & fromYear & "-04-01','" & (fromYear + 1) & "-03-31');" &
                 "INSERT INTO accountmaster (trnasid, acgrpid, actypegrpid, actype, acname, cityname) VALUES (1,1,1,3,'RAMESH TRADERS','SURAT'),(2,2,1,3,'MOHAN SONS','SURAT');")
    End Sub

    ''' <summary>Answers Yes to a box whose text starts with yes, closes other boxes and records their text.</summary>
    Private Shared Function Boxes(ByVal yes As String, ByVal seen As List(Of String), Optional ByVal onWindow As Action(Of Form) = Nothing) As Timer
        ' Each modal form is handled only once across ticks, because the BeginInvoke calls run
        ' later and the form can still be open at the next tick.
        Dim handled As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' Forms without a handle are skipped, since BeginInvoke needs
                                   ' one.
                                   If Not f.Modal OrElse Not f.IsHandleCreated OrElse handled.Contains(f) Then Continue For
                                   handled.Add(f)
                                   ' When onWindow is given, any modal form whose type name lacks
                                   ' "MessageBox" is passed to it on the UI thread.
                                   If onWindow IsNot Nothing AndAlso Not f.GetType.Name.Contains("MessageBox") Then
                                       f.BeginInvoke(Sub() onWindow(f))
                                       Continue For
                                   End If
                                   ' The text is taken from a private msgbox_text field when the
                                   ' box has one, otherwise from the caption.
                                   Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   Dim text As String = If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
                                   If text.StartsWith(yes) Then
                                       ' Setting DialogResult on a modal form closes it with Yes.
                                       f.BeginInvoke(Sub() f.DialogResult = DialogResult.Yes)
                                   Else
                                       ' Texts that are not answered are collected for the asserts
                                       ' and for failure messages.
                                       seen.Add(text)
                                       f.BeginInvoke(Sub() f.Close())
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Sub DropYears()
        Exec("", "DROP DATABASE IF EXISTS " & OldDb & "; DROP DATABASE IF EXISTS " & NewDb & ";")
        ' The year's sasopt settings and the company entries for both names are removed from
        ' defaultsas.
        Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE databasenme IN ('" & OldDb & "','" & NewDb & "'); DELETE FROM sasopt WHERE ac_year='2092-2093';")
    End Sub

    <Fact>
    Public Sub NewYearWindowBuildsTheNextYearFromThePreviousYear()
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim seen As New List(Of String)
        DropYears()
        CompanyYear(OldDb, 2091)
        Exec(OldDb, "INSERT INTO garretra (trnasid, menutype, actrnasid, companyid, billid, dramount, cramount, acdate) VALUES (1,200,1,1,1,1500,0,'2091-06-01');")
        ' The confirmation box is answered Yes. The new-year window itself has btn_create clicked
        ' and is closed if it is still open.
        Dim t As Timer = Boxes("You are about to create", seen, Sub(f)
                                                                          CType(Member(f, "btn_create"), Button).PerformClick()
                                                                          If Not f.IsDisposed Then f.Close()
                                                                      End Sub)
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            ' The new year comes first and the previous year second. On failure the message lists
            ' every box seen.
            Assert.True(New newyearform().LoadMe(Nothing, "2092-2093", "2091-2092", True), String.Join(" | ", seen))
            ' Every table, view and procedure of the previous year, its masters, not its entries.
            Dim objects As String = "SELECT (SELECT COUNT(*) FROM information_schema.tables WHERE table_schema=DATABASE()) AS t, (SELECT COUNT(*) FROM information_schema.routines WHERE routine_schema=DATABASE()) AS r;"
            ' Table and routine counts of the new database must equal those of the old.
            Dim was As DataRow = Rows(OldDb, objects).Rows(0), now As DataRow = Rows(NewDb, objects).Rows(0)
            Assert.Equal(was("t"), now("t"))
            Assert.Equal(was("r"), now("r"))
            Assert.Equal(2L, CLng(Rows(NewDb, "SELECT COUNT(*) FROM accountmaster").Rows(0)(0)))
            ' The old year's entry is not copied.
            Assert.Equal(0L, CLng(Rows(NewDb, "SELECT COUNT(*) FROM garretra").Rows(0)(0)))
            Dim co As DataRow = Rows(NewDb, "SELECT coayear, fromdt, todate FROM companymaster").Rows(0)
            Assert.Equal("2092-2093", co("coayear"))
            ' Company dates move forward by one year.
            Assert.Equal(New Date(2092, 4, 1), co("fromdt"))
            Assert.Equal(New Date(2093, 3, 31), co("todate"))
            Assert.Equal(1, Rows("defaultsas", "SELECT coname FROM existedcompanyinfo WHERE databasenme='" & NewDb & "' AND coayear='2092-2093'").Rows.Count)
        Finally
            t.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            DropYears()
        End Try
    End Sub

    <Fact>
    Public Sub OpeningBalanceImportCarriesThePreviousYearsBalances()
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim seen As New List(Of String)
        DropYears()
        CompanyYear(OldDb, 2091)
        CompanyYear(NewDb, 2092)
        Exec(OldDb, "INSERT INTO garretra (trnasid, menutype, actrnasid, companyid, billid, dramount, cramount, acdate) VALUES " &
                    "(1,200,1,1,1,1500,0,'2091-06-01'),(2,300,1,1,2,0,400,'2091-07-01'),(3,100,2,1,3,0,250.50,'2091-08-01');")
        ' With "-" as the prefix, boxes whose text does not start with it are closed and recorded,
        ' including the success message.
        Dim t As Timer = Boxes("-", seen)
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Dim f As New GARRETRA.Win.XtraOpeningBal(NewDb)
            f.XShow(Nothing, 1)
            Member(f, "btnLoad").PerformClick()
            Member(f, "btnImport").PerformClick()
            Assert.Contains("Imported successfully.", seen)
            ' Opening rows carry billid -100 and menutype -1. Account 1 has 1500 debit less 400
            ' credit, which gives a debit of 1100. Account 2 keeps its credit of 250.50. Both rows
            ' are dated on the new year's first day.
            Dim op As DataTable = Rows(NewDb, "SELECT actrnasid, dramount, cramount, acdate FROM garretra WHERE billid=-100 AND menutype=-1 AND companyid=1 ORDER BY actrnasid")
            Assert.Equal(2, op.Rows.Count)
            Assert.Equal(1100D, CDec(op.Rows(0)("dramount")))
            Assert.Equal(250.5D, CDec(op.Rows(1)("cramount")))
            Assert.Equal(New Date(2092, 4, 1), op.Rows(0)("acdate"))
        Finally
            t.Dispose()
            For Each w As Form In Application.OpenForms.Cast(Of Form).ToList()
                If TypeOf w Is GARRETRA.Win.XtraOpeningBal Then w.Close()
            Next
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            DropYears()
        End Try
    End Sub

    ''' <summary>
    ''' Imported again with an account group chosen, the trial balance difference (CAPITAL, credit
    ''' 500, of account type 2) is replaced, not added a second time.
    ''' </summary>
    <Fact>
    Public Sub OpeningBalanceImportedAgainForAGroupKeepsOneDifferenceEntry()
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim seen As New List(Of String)
        DropYears()
        CompanyYear(OldDb, 2091)
        CompanyYear(NewDb, 2092)
        ' CAPITAL is credited 500 in the old year.
        Exec(OldDb, "INSERT INTO accountmaster (trnasid, acgrpid, actypegrpid, actype, acname) VALUES (3,3,2,2,'CAPITAL');" &
                    "INSERT INTO garretra (trnasid, menutype, actrnasid, companyid, billid, dramount, cramount, acdate) VALUES " &
                    "(1,200,1,1,1,1500,0,'2091-06-01'),(2,400,3,1,2,0,500,'2091-06-01');")
        Exec(NewDb, "INSERT INTO acgroupmaster (trnasid, acgpname, acgptype) VALUES (1,'SUNDRY DEBTORS',3);")
        Dim t As Timer = Boxes("-", seen)
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Dim f As New GARRETRA.Win.XtraOpeningBal(NewDb)
            f.XShow(Nothing, 1)
            ' The same group is loaded and imported twice. The second pass must replace the OP.BAL
            ' row the first pass wrote.
            For i As Integer = 1 To 2
                Member(f, "CmbAcGroup").EditValue = "1"
                Member(f, "btnLoad").PerformClick()
                Member(f, "btnImport").PerformClick()
            Next
            Assert.Equal(2, seen.Where(Function(s) s = "Imported successfully.").Count)
            Dim diff As DataTable = Rows(NewDb, "SELECT cramount FROM garretra WHERE billid=-100 AND menutype=-1 AND bill='OP.BAL' AND companyid=1")
            Assert.Equal(1, diff.Rows.Count)
            Assert.Equal(500D, CDec(diff.Rows(0)("cramount")))
        Finally
            t.Dispose()
            ' Opening balance windows still open are closed so they do not stay among the open
            ' forms after the test.
            For Each w As Form In Application.OpenForms.Cast(Of Form).ToList()
                If TypeOf w Is GARRETRA.Win.XtraOpeningBal Then w.Close()
            Next
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            DropYears()
        End Try
    End Sub

End Class
