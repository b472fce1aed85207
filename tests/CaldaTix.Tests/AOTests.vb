Imports System.Globalization
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The account-only sale (GARRETRA.AO.msform, 061) and sale return (GARRETRA.AO.msretrnform, 060)
''' entry screens against a scratch year database loaded from table.sql (MariaDB 127.0.0.1:3310),
''' with an entry pad template of the five columns the screens require. Message boxes are closed
''' by a timer and their captions kept.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class AOTests

    ''' <summary>
    ''' The name is fixed and every check drops and recreates it, so each test sees only table.sql
    ''' plus the rows it inserts itself.
    ''' </summary>
    Private Const ScratchDb As String = "garretra_aotest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' This id is passed to both forms and is also the companymaster row's id, which ties the forms
    ''' to the 01/04/2026 to 31/03/2027 period.
    ''' </summary>
    Private Const CoID As Integer = 91

    ''' <summary>
    ''' Walks up from the test binary's folder one parent at a time until 105_CaldaTix/src/Database
    ''' holds the file. If it reaches the top with no match, it throws FileNotFoundException naming
    ''' the file.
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
    ''' With db left empty the connection names no database, which lets the drop and create
    ''' statements run before the scratch database exists. ServerText ends in ";", so "database="
    ''' can be appended directly.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String, Optional ByVal db As String = "")
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first row, or Nothing when the query yields none, so tests can assert with
    ''' Assert.Null that nothing was saved.
    ''' </summary>
    Private Shared Function Row(ByVal sql As String) As DataRow
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql, ServerText & "database=" & ScratchDb)
            da.Fill(dt)
        End Using
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
    End Function

    ''' <summary>Year database with the template (EPT 1), a party (3), the menu's sale account (9)
    ''' and the company's accounting period 01/04/2026 to 31/03/2027.</summary>
    Private Shared Sub NewYearDatabase()
        Exec("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        ' The schema goes to the mysql client on PATH through standard input, with the same host,
        ' port and user as ServerText.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Standard error is read to its end before WaitForExit so the client's message is at
            ' hand. A nonzero exit code fails the test with that message.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' Template 1 holds VOUCHER, PARTY, DESIGN_IMG (the bill number), BILLDT and AMOUNT, and
        ' only AMOUNT has showsum '1'. Tests that need more columns add inputdesign_child rows
        ' with mastertransid 1.
        Exec("INSERT INTO inputdesign_master (trnasid, singlepost, rndoff_net) VALUES (1,'0','0');" &
             "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
             " (1,1,'1','voucher','VOUCHER','int','0','1','0','','1','60',60,'0'), (2,1,'2','party','PARTY','varchar','0','1','0','','1','150',150,'0')," &
             " (3,1,'3','bill','DESIGN_IMG','varchar','0','1','0','','1','80',80,'0'), (4,1,'4','bill date','BILLDT','varchar','0','1','0','','1','80',80,'0')," &
             " (5,1,'5','amount','AMOUNT','double','2','1','1','','1','90',90,'0');" &
             "INSERT INTO accountmaster (trnasid, acname, accode) VALUES (3,'ASHA TEXTILES','AT-01'), (9,'SALES A/C','SL-01');" &
             "INSERT INTO companymaster (trnasid, fromdt, todate) VALUES (" & CoID & ",'2026-04-01','2027-03-31');", ScratchDb)
    End Sub

    ''' <summary>
    ''' The timer has Interval and Tick, so it is a Windows Forms timer. Its Tick runs on the UI
    ''' thread while a modal dialog pumps messages, which lets a message box raised during a save be
    ''' closed after about 200 ms.
    ''' </summary>
    Private Shared Function CloseDialogsSoon(ByVal captions As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' The open forms are copied to a list first because closing a form
                               ' changes Application.OpenForms during the loop.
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
    ''' The entry grid is read through a property named flx_entry, public or not, and cast to
    ''' C1FlexGrid.
    ''' </summary>
    Private Shared Function Grid(ByVal f As Form) As C1FlexGrid
        Return CType(f.GetType.GetProperty("flx_entry", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f), C1FlexGrid)
    End Function

    ''' <summary>
    ''' Takes the first non-public instance method with this name and argument count, so overloads
    ''' that differ only in parameter types are not told apart. Invoke wraps any exception thrown
    ''' inside the method in TargetInvocationException.
    ''' </summary>
    Private Shared Function Run(ByVal f As Form, ByVal name As String, ParamArray args As Object()) As Object
        Dim m As MethodInfo = f.GetType.GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic).First(Function(x) x.Name = name AndAlso x.GetParameters.Length = args.Length)
        Return m.Invoke(f, args)
    End Function

    ''' <summary>Runs the check in en-GB (the program's dd/MM/yyyy culture) on a fresh year database.</summary>
    Private Shared Sub InYear(ByVal check As Action(Of Form, List(Of String)))
        ' The culture is saved before the switch so the Finally can restore it. Under en-GB, texts
        ' such as "15/03/2026" read as day/month/year.
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim captions As New List(Of String)
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            NewYearDatabase()
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                ' Disposing the timer when the check returns stops it before the parent form goes.
                Using CloseDialogsSoon(captions)
                    check(parent, captions)
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            ' The drop runs even when the check or the database load fails.
            Exec("DROP DATABASE IF EXISTS " & ScratchDb)
        End Try
    End Sub

    <Fact>
    Public Sub Sale_WithPostingOff_SavesAsPreviousYearBill_AndOpensAgainFromItsVoucher()
        InYear(Sub(parent, captions)
                   Dim f As New GARRETRA.AO.msform(ScratchDb, CoID, "20262027", 1, 1)
                   ' The last argument 0 opens a new entry, as the "New" title shows. Later, 1
                   ' reopens voucher 1 and 44 finds nothing.
                   f.ShowMeNow(parent, 2, "SALES", "SALES A/C", 9, 0)
                   Dim g As C1FlexGrid = Grid(f)
                   Assert.Equal("New Sales [Accounts Only] of SALES", f.Text)
                   ' One header row and one blank entry row, whose voucher is 1 because the
                   ' database holds no bills yet.
                   Assert.Equal(2, g.Rows.Count)
                   Assert.Equal("1", g.GetDataDisplay(1, "VOUCHER"))
                   ' AL_AC_ID is not a template column, yet it is set and later read back, so the
                   ' form adds it itself. The party's account id 3 is written directly because no
                   ' lister runs.
                   g(1, "PARTY") = "ASHA TEXTILES" : g(1, "AL_AC_ID") = 3 : g(1, "DESIGN_IMG") = "B-7" : g(1, "AMOUNT") = 1500
                   ' Posting is off (no option row), so the bill is a previous-year entry (menu
                   ' 200) and its date must lie before the period.
                   g(1, "BILLDT") = "15/04/2026"
                   ' 15/04/2026 lies inside the period 01/04/2026 to 31/03/2027, so the save is
                   ' refused and billmaster stays empty.
                   Assert.False(CBool(Run(f, "SaveData", 1)))
                   Assert.Null(Row("SELECT * FROM billmaster"))
                   g(1, "BILLDT") = "15/03/2026"
                   ' 15/03/2026 falls before 01/04/2026 and is accepted.
                   Assert.True(CBool(Run(f, "SaveData", 1)))
                   Dim bill As DataRow = Row("SELECT * FROM billmaster")
                   ' Voucher 1, menu 200, party account 3, menu account 9 (the id given to
                   ' ShowMeNow), bill B-7 and net 1500. The net is formatted invariantly to three
                   ' places so en-GB does not change the text.
                   Assert.Equal({"1", "200", "3", "9", "B-7", "1500.000"}, {bill("VoucherNo").ToString, bill("MenuType").ToString, bill("AcTrnasID").ToString, bill("mnuAcTransID").ToString, bill("Bill").ToString, CDec(bill("NetAmount")).ToString("0.000", CultureInfo.InvariantCulture)})
                   ' The bill's TrnasID links its btrans row through billtransid. billdt comes
                   ' back as the same dd/MM/yyyy text.
                   Dim trans As DataRow = Row("SELECT * FROM btrans WHERE billtransid=" & bill("TrnasID").ToString)
                   Assert.Equal({"ASHA TEXTILES", "15/03/2026", "200"}, {trans("party").ToString, trans("billdt").ToString, trans("menu_type").ToString})
                   f.Close()

                   Dim again As New GARRETRA.AO.msform(ScratchDb, CoID, "20262027", 1, 1)
                   again.ShowMeNow(parent, 2, "SALES", "SALES A/C", 9, 1)
                   g = Grid(again)
                   Assert.Equal("Edit Sales [Accounts Only] of SALES", again.Text)
                   ' The amount shows "1500.00" with two places, from the template's decimals '2'.
                   ' AL_AC_ID and BILLTRANSID come back filled from the saved bill.
                   Assert.Equal({"1", "ASHA TEXTILES", "B-7", "15/03/2026", "1500.00", "3", bill("TrnasID").ToString},
                                {g.GetDataDisplay(1, "VOUCHER"), g.GetDataDisplay(1, "PARTY"), g.GetDataDisplay(1, "DESIGN_IMG"), g.GetDataDisplay(1, "BILLDT"), g.GetDataDisplay(1, "AMOUNT"), g.GetDataDisplay(1, "AL_AC_ID"), g.GetDataDisplay(1, "BILLTRANSID")})
                   again.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Sale_OpenedWithUnknownVoucher_SaysSoAndIsDisposedUnshown()
        InYear(Sub(parent, captions)
                   Dim f As New GARRETRA.AO.msform(ScratchDb, CoID, "20262027", 1, 1)
                   ' The fresh database has no voucher 44. The form raises one message, which the
                   ' timer closes and records, and then disposes itself without being shown.
                   f.ShowMeNow(parent, 2, "SALES", "SALES A/C", 9, 44)
                   Assert.True(f.IsDisposed)
                   Assert.Single(captions)
               End Sub)
    End Sub

    <Fact>
    Public Sub Sale_PadThatHoldsTheActualRateColumn_OpensAndSaves()
        InYear(Sub(parent, captions)
                   ' Adds ACITEMRATE as a read-only column (editable '0') that is left out of the
                   ' bill.
                   Exec("INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                        " (6,1,'6','actual rate','ACITEMRATE','double','3','0','0','','0','60',60,'0');", ScratchDb)
                   Dim f As New GARRETRA.AO.msform(ScratchDb, CoID, "20262027", 1, 1)
                   f.ShowMeNow(parent, 2, "SALES", "SALES A/C", 9, 0)
                   Assert.False(f.IsDisposed)
                   Dim g As C1FlexGrid = Grid(f)
                   ' POST and BCD are not in the pad, so the form adds them alongside the extra
                   ' column.
                   Assert.True(g.Cols.Contains("POST") AndAlso g.Cols.Contains("BCD"))
                   g(1, "PARTY") = "ASHA TEXTILES" : g(1, "AL_AC_ID") = 3 : g(1, "DESIGN_IMG") = "B-8" : g(1, "AMOUNT") = 900
                   g(1, "BILLDT") = "15/03/2026"
                   Assert.True(CBool(Run(f, "SaveData", 1)))
                   Assert.Equal("B-8", Row("SELECT * FROM billmaster")("Bill").ToString)
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' An add/less rate typed on the row (5%) in place of the table's (2%) is kept, and the
    ''' charge and the row amount are worked out on it.
    ''' </summary>
    <Fact>
    Public Sub Sale_AddLessRateTypedOnTheRow_IsTheRateOfTheCharge()
        InYear(Sub(parent, captions)
                   Exec("INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                        " (6,1,'6','add/less','AL_DESC','varchar','0','1','0','','1','90',90,'0'), (7,1,'7','gross','GROSSAMT','double','2','1','0','','1','90',90,'0')," &
                        " (8,1,'8','on','DISAMT','double','2','1','0','','1','90',90,'0'), (9,1,'9','rate','VATPERCENTAGE','double','2','1','0','','1','60',60,'0')," &
                        " (10,1,'10','charge','VATAMT','double','2','1','0','','1','90',90,'0');" &
                        "INSERT INTO addless_master (trnasid, aldescptn, aloutput, albehavior, rateamount) VALUES (4,'DISCOUNT','PERCENTAGE','LESS',2);", ScratchDb)
                   Dim f As New GARRETRA.AO.msform(ScratchDb, CoID, "20262027", 1, 1)
                   f.ShowMeNow(parent, 2, "SALES", "SALES A/C", 9, 0)
                   Dim g As C1FlexGrid = Grid(f)
                   g(1, "AL_DESC") = "DISCOUNT" : g(1, "GROSSAMT") = 1000 : g(1, "VATPERCENTAGE") = 5
                   ' Worked example: DISCOUNT is a LESS percentage of 2 in addless_master, but the
                   ' typed 5 stays. The charge is 1000 × 5% = 50 and the amount is 1000 − 50 =
                   ' 950; the table's 2 would have given 20 and 980.
                   Assert.True(CBool(Run(f, "CalculateAddLess", 1)))
                   Assert.Equal({5.0, 50.0, 950.0}, {Val(g(1, "VATPERCENTAGE")), Val(g(1, "VATAMT")), Val(g(1, "AMOUNT"))})
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SaleReturn_WithARemarkColumn_KeepsTheRemarkOnTheBill()
        InYear(Sub(parent, captions)
                   Exec("INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                        " (6,1,'6','remark','REMARK','varchar','0','1','0','','1','150',150,'0');", ScratchDb)
                   Dim f As New GARRETRA.AO.msretrnform(ScratchDb, CoID, "20262027", 1, 1)
                   ' Menu 9 with the return form. 15/04/2026, inside the period, is accepted here,
                   ' unlike the sale with posting off.
                   f.ShowMeNow(parent, 9, "SALE RETURN", "SALES A/C", 9, 0)
                   Dim g As C1FlexGrid = Grid(f)
                   g(1, "PARTY") = "ASHA TEXTILES" : g(1, "AL_AC_ID") = 3 : g(1, "DESIGN_IMG") = "R-4" : g(1, "AMOUNT") = 300
                   g(1, "BILLDT") = "15/04/2026" : g(1, "REMARK") = "DAMAGED ROLLS"
                   Assert.True(CBool(Run(f, "SaveData", 1)))
                   Dim bill As DataRow = Row("SELECT * FROM billmaster")
                   ' The template's REMARK column ends up in billmaster.Remarks.
                   Assert.Equal({"R-4", "DAMAGED ROLLS"}, {bill("Bill").ToString, bill("Remarks").ToString})
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SaleReturn_BillNumberOfTheSamePartyTwice_IsRefusedInGridAndAgainstSavedBills()
        InYear(Sub(parent, captions)
                   ' A saved return bill R-2 for party 3 under the same company and menu 9, for
                   ' the second refusal.
                   Exec("INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill) VALUES (70, 5, " & CoID & ", 9, 3, 'R-2');", ScratchDb)
                   Dim f As New GARRETRA.AO.msretrnform(ScratchDb, CoID, "20262027", 1, 1)
                   f.ShowMeNow(parent, 9, "SALE RETURN", "SALES A/C", 9, 0)
                   Assert.Equal("New Sale Retrun [Accounts Only] of SALE RETURN", f.Text)
                   Dim g As C1FlexGrid = Grid(f)
                   ' The nested DFILEDS enum is built from its number 2 and passed as
                   ' ValidateRow's second argument.
                   Dim bill As Object = [Enum].ToObject(f.GetType.GetNestedType("DFILEDS", BindingFlags.NonPublic), 2)
                   g.Rows.Add()
                   g(1, "PARTY") = "ASHA TEXTILES" : g(1, "AL_AC_ID") = 3 : g(1, "DESIGN_IMG") = "R-1"
                   ' " r-1 " differs from row 1's "R-1" only in spaces and case, yet it is refused
                   ' below as the same bill of the same party.
                   g(2, "PARTY") = "ASHA TEXTILES" : g(2, "AL_AC_ID") = 3 : g(2, "DESIGN_IMG") = " r-1 "
                   Assert.False(CBool(Run(f, "ValidateRow", 2, bill)))
                   ' The same bill number under another account id, 4, passes.
                   g(2, "AL_AC_ID") = 4
                   Assert.True(CBool(Run(f, "ValidateRow", 2, bill)))
                   g(2, "AL_AC_ID") = 3 : g(2, "DESIGN_IMG") = "R-2"
                   ' R-2 matches the bill already saved for party 3 and is refused.
                   Assert.False(CBool(Run(f, "ValidateRow", 2, bill)))
                   ' Two refusals, two message boxes closed by the timer. The accepted row raised
                   ' none.
                   Assert.Equal(2, captions.Count)
                   f.Close()
               End Sub)
    End Sub

End Class
