' Tests the small master forms by reaching their members through the Masters074Tests helpers
' imported as H. Member fetches a member such as DTBL or LBL_MSG, Run calls a method such as
' SaveAll, DeleteRow or MoveRow, and Table reads rows from a database. WithYear creates the year
' database garretra_mstforms, keeps a CloseDialogsSoon timer running while the body edits rows,
' and drops the database even when an assertion fails. Values joins each row's columns with "|",
' so a whole table compares as one string array; for example trnasid 1 with hastedesc RAMESH gives
' "1|RAMESH". The Collection attribute puts the class in xUnit's ProcedureScratchDb collection, so
' it never runs in parallel with other classes in that collection.
Imports MySql.Data.MySqlClient
Imports Xunit
Imports H = CaldaTix.Tests.Masters074Tests

''' <summary>
''' The small masters the main window opens (076: haste, salesman, account groups and their
''' scheduler, account browse, opening reconciliation, rate symbols, verifier): rows entered into
''' each form's table are written by its own SaveAll/DeleteRow into a scratch year database from
''' table.sql (as in Masters074Tests) and read back; the refusals leave the tables as they were.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class MasterWindowsTests

    Private Const Db As String = "garretra_mstforms"

    Private Shared Function Rows(ByVal f As Object) As DataTable
        ' DTBL is the form's edit table; rows added or changed in it are what SaveAll writes.
        Return CType(H.Member(f, "DTBL"), DataTable)
    End Function

    Private Shared Function Save(ByVal f As Object) As Boolean
        ' SaveAll returns False when it refuses a row. The tests show that the other rows can
        ' still be written in the same call.
        Return CBool(H.Run(f, "SaveAll"))
    End Function

    Private Shared Function Values(ByVal sql As String) As String()
        ' Each value goes through ToString, so decimals keep their stored scale; for example dramt
        ' 500 reads "500.000".
        Return H.Table(sql, Db).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) v.ToString))).ToArray
    End Function

    Private Shared Sub WithYear(ByVal body As Action)
        H.NewYearDatabase(Db)
        Try
            ' The timer is disposed before the database is dropped, and it covers only the body.
            Using H.CloseDialogsSoon()
                body()
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub HasteNamesAreSavedUpperCasedAndADuplicateIsRefused()
        WithYear(Sub()
                     Using f As New HasteBasic.Hastefrm
                         f.ShowMeNow(Nothing, Db, 1, 1, False, "")
                         ' " ramesh " is trimmed and upper-cased to RAMESH, so "Ramesh" is a
                         ' duplicate. The first row is saved, which is why Save returns False
                         ' while one row remains.
                         Rows(f).Rows.Add(DBNull.Value, " ramesh ")
                         Rows(f).Rows.Add(DBNull.Value, "Ramesh")
                         Assert.False(Save(f))
                         Assert.Equal(New String() {"1|RAMESH"}, Values("select trnasid,hastedesc from hastemaster"))
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub SalesmanKeepsCodeAndIsNotDeletedWhileAnItemLineNamesHim()
        WithYear(Sub()
                     Using f As New GARRETRA.Masters.frmsSalesMan(Db)
                         f.XShow(Nothing)
                         Rows(f).Rows.Add(DBNull.Value, "s1", "Mohan")
                         Rows(f).Rows.Add(DBNull.Value, "s2", "Sohan")
                         ' LBL_MSG's text becomes the failure message, so a refusal says why.
                         Assert.True(Save(f), CType(H.Member(f, "LBL_MSG"), Label).Text)
                         ' Codes are upper-cased too, and ids are given in order: s1 Mohan becomes
                         ' "1|S1|MOHAN".
                         Assert.Equal(New String() {"1|S1|MOHAN", "2|S2|SOHAN"}, Values("select trnasid,scode,sname from salesman order by trnasid"))
                         ' A btrans line with smancode '1' names salesman 1. LoadData reloads DTBL
                         ' so DeleteRow works on the saved rows.
                         H.Exec("INSERT INTO " & Db & ".btrans (trnasid,smancode) VALUES (1,'1');")
                         H.Run(f, "LoadData")
                         ' MOHAN is named by the btrans line and is kept; SOHAN is free and gets
                         ' deleted.
                         Assert.False(CBool(H.Run(f, "DeleteRow", Rows(f).Rows(0))))
                         Assert.True(CBool(H.Run(f, "DeleteRow", Rows(f).Rows(1))))
                         Assert.Equal(New String() {"MOHAN"}, Values("select sname from salesman"))
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub AccountGroupIsAddedRenamedIntoItsAccountsAndKeptWhileInUse()
        WithYear(Sub()
                     ' Account A belongs to group 1, SUNDRY DEBTORS from table.sql, so the group
                     ' is in use and a rename must reach the account.
                     H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,actypegrpid,acgpname,acgptype) VALUES (1,'A',1,'SUNDRY DEBTORS','3');")
                     Using f As New acgroups.acgroupsfrm
                         f.ShowMeNow(Nothing, Db, 1, "T")
                         Dim t As DataTable = Rows(f)
                         ' "wrong head" with type 4 is refused, so Save returns False. The rename
                         ' and FIXED ASSETS (code FA) are still written upper-cased.
                         t.Rows.Add(DBNull.Value, "fixed assets", 3, "fa", DBNull.Value, "1", "0")
                         t.Rows.Add(DBNull.Value, "wrong head", 4, "", DBNull.Value, "1", "0")
                         t.Rows(0)("acgpname") = "Debtors"
                         Assert.False(Save(f))
                         Assert.Equal(New String() {"1|DEBTORS|3|", "2|FIXED ASSETS|3|FA"}, Values("select trnasid,acgpname,acgptype,accd from acgroupmaster order by trnasid"))
                         Assert.Equal("2", Values("select `schedule` from acgroupmaster where trnasid=2")(0))
                         Assert.Equal(New String() {"DEBTORS"}, Values("select acgpname from accountmaster"))
                         ' Row 0 is DEBTORS, still used by account A, and is kept. Row 1, FIXED
                         ' ASSETS, is unused and gets deleted, leaving one group.
                         Assert.False(CBool(H.Run(f, "DeleteRow", t.Rows(0))))
                         Assert.True(CBool(H.Run(f, "DeleteRow", t.Rows(1))))
                         Assert.Equal(1, H.Table("select * from acgroupmaster", Db).Rows.Count)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub SchedulerRenumbersTheGroupsInTheOrderShown()
        WithYear(Sub()
                     ' Schedules 05, 07 and 09 start the order as SUNDRY DEBTORS, CAPITAL, SALES.
                     ' MoveRow(2, -1) lifts SALES above CAPITAL, MoveRow(0, -1) is refused at the
                     ' top, and Save renumbers the groups 1, 2, 3.
                     H.Exec("INSERT INTO " & Db & ".acgroupmaster (trnasid,acgpname,acgptype,`schedule`) VALUES (2,'CAPITAL',3,'07'),(3,'SALES',2,'09');" &
                            "UPDATE " & Db & ".acgroupmaster SET `schedule`='05' WHERE trnasid=1;")
                     Using f As New acgroups.acgschfrm(Db)
                         f.ShowMeNow(Nothing)
                         Assert.True(CBool(H.Run(f, "MoveRow", 2, -1)))
                         Assert.False(CBool(H.Run(f, "MoveRow", 0, -1)))
                         Assert.True(Save(f))
                         Assert.Equal(New String() {"SUNDRY DEBTORS|1", "SALES|2", "CAPITAL|3"}, Values("select acgpname,`schedule` from acgroupmaster order by `schedule`"))
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub AccountBrowseWritesTheChangedCellsAndKeepsTheName()
        WithYear(Sub()
                     H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,acphone) VALUES (1,'A','1'),(2,'B','2');")
                     Using f As New GARRETRA.Masters.xfrmacctchange(Db)
                         f.XShow(Nothing)
                         ' The phone change on B is written, while the blank name on A is refused,
                         ' so A keeps its name.
                         Rows(f).Rows(1)("acphone") = "99"
                         Rows(f).Rows(0)("acname") = " "
                         Assert.False(Save(f))
                         Assert.Equal(New String() {"1|A|1", "2|B|99"}, Values("select trnasid,acname,acphone from accountmaster order by trnasid"))
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub OpeningReconciliationKeepsOneRowPerBankAndCompany()
        WithYear(Sub()
                     ' Company 2 already has a row for bank 1. The form opened for company 1 lists
                     ' only the BANK account, SBI, not CASH.
                     H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,ac_tr_type) VALUES (1,'SBI','BANK'),(2,'CASH','CASH');" &
                            "INSERT INTO " & Db & ".reconciliation (acid,coid,dramt,cramt) VALUES (1,2,7,0);")
                     Using f As New GARRETRA.Masters.xtraReconfrm(Db)
                         f.xShow(Nothing, 1)
                         Dim t As DataTable = Rows(f)
                         Assert.Equal(1, t.Rows.Count)
                         t.Rows(0)("dramt") = 500
                         t.Rows(0)("cramt") = 25
                         Assert.True(Save(f))
                         ' Company 1 gets its own row, and company 2's row (7, 0) stays untouched.
                         Assert.Equal(New String() {"1|1|500.000|25.000", "1|2|7.000|0.000"}, Values("select acid,coid,dramt,cramt from reconciliation order by coid"))
                         ' A negative amount is refused. Zeroing both amounts then removes company
                         ' 1's row, leaving only coid 2.
                         t.Rows(0)("dramt") = -1
                         Assert.False(Save(f))
                         t.Rows(0)("dramt") = 0
                         t.Rows(0)("cramt") = 0
                         Assert.True(Save(f))
                         Assert.Equal(New String() {"2"}, Values("select coid from reconciliation"))
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub RateSymbolsAreWhatThePriceCodeWrites()
        ' RATE_SYMBOL lives in the shared defaultsas database, so its rows are saved first and put
        ' back in Finally.
        Dim before As DataTable = H.Table("select * from sysparam where parname='RATE_SYMBOL'", "defaultsas")
        Try
            ' WithYear is not used because this form only touches defaultsas.
            Using closer = H.CloseDialogsSoon(), f As New GARRETRA.Masters.frmRateSymbl
                f.xShow(Nothing)
                Dim t As DataTable = Rows(f)
                ' Digits 0 to 9 get the symbols A to J in order.
                For d As Integer = 0 To 9
                    t.Rows(d)("symbol") = "ABCDEFGHIJ".Substring(d, 1)
                Next
                Assert.True(Save(f))
                Using c As New MySqlConnection("server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;database=defaultsas")
                    c.Open()
                    ' 120.5 maps digit by digit: 1 gives B, 2 gives C, 0 gives A, the point stays,
                    ' and 5 gives F, so the result is "BCA.F".
                    Assert.Equal("BCA.F", New GARRETRA.Common.comfunc().GetRateSymbolString(120.5, c))
                End Using
                ' Giving digit 9 the symbol A, which digit 0 already uses, is refused, and the
                ' stored ten symbols stay as they were.
                t.Rows(9)("symbol") = "A"
                Assert.False(Save(f))
                Assert.Equal("ABCDEFGHIJ", H.Table("select parvalue from sysparam where parname='RATE_SYMBOL'", "defaultsas").Rows(0)(0).ToString)
            End Using
        Finally
            H.Exec("DELETE FROM defaultsas.sysparam WHERE parname='RATE_SYMBOL';")
            For Each r As DataRow In before.Rows
                ' Quotes are doubled so the saved values go back into the SQL text unchanged.
                H.Exec("INSERT INTO defaultsas.sysparam (parname,parvalue,pardesc) VALUES ('RATE_SYMBOL','" & r("parvalue").ToString.Replace("'", "''") & "','" & r("pardesc").ToString.Replace("'", "''") & "');")
            Next
        End Try
    End Sub

    <Fact>
    Public Sub VerifierMarksTheCompanysPostingsAndHidesTheVerified()
        WithYear(Sub()
                     ' Company 1 has two postings and company 2 has one; the form opened for
                     ' company 1 should list only the first two.
                     H.Exec("INSERT INTO " & Db & ".garretra (trnasid,companyid,voucherno,dramount) VALUES (1,1,'1',10),(2,1,'2',20),(3,2,'3',30);")
                     Using f As New GARRETRA.Accounts.frmVerfication(Db, 1, "2024-2025")
                         f.ShowMeNow(Nothing)
                         Dim t As DataTable = Rows(f)
                         Assert.Equal(2, t.Rows.Count)
                         ' Ticking row 0 sets accheck to 1 on posting 1 only; the others stay 0.
                         t.Rows(0)("verified") = True
                         Assert.True(Save(f))
                         Assert.Equal(New String() {"1|1", "2|0", "3|0"}, Values("select trnasid,accheck from garretra order by trnasid"))
                         ' Ticking CHK_PENDING leaves only unverified postings in DTBL, here
                         ' voucher 2.
                         CType(H.Member(f, "CHK_PENDING"), CheckBox).Checked = True
                         Assert.Equal(New String() {"2"}, Rows(f).Rows.Cast(Of DataRow).Select(Function(r) r("voucherno").ToString).ToArray)
                     End Using
                 End Sub)
    End Sub
End Class
