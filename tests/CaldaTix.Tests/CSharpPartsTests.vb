' Drives the retail sales form and the job-work outward and inward forms through reflection,
' reaching their private fields, grids and methods by name, against a freshly built scratch year
' database. Each test gets a new database from NewYearDatabase and starts a CloseDialogsSoon timer
' so modal boxes close on their own. Each test drops the database in its Finally block, before
' Using disposes the connection and the timer. Tests that parse or show dates switch the thread
' culture first and restore it in Finally. The job-work test chains its forms: the outward save
' must happen first so the inward forms have a job card to list and receive against.
Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The C# parts: the retail sales form (099, Salesfrm) and the job-work outward and inward forms
''' (038 jobworkoutfrm, 037 jobworkinfrm). Against a scratch year database loaded from table.sql;
''' needs MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class CSharpPartsTests

    ''' <summary>
    ''' Every test drops and re-creates this one database, so the tests must not overlap; xUnit runs
    ''' tests of one collection one after another.
    ''' </summary>
    Private Const ScratchDb As String = "garretra_csharptest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' Takes in both private and public instance members, so the helpers below reach the forms'
    ''' private controls, fields and methods.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' Climbs from the test output folder one parent at a time until a folder holds
    ''' 105_CaldaTix/src/Database/name, and throws FileNotFoundException on passing the root.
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
    ''' Rebuilds the scratch database on a server-level connection, then pipes table.sql into the
    ''' mysql command-line client through stdin. It returns a new open connection into the scratch
    ''' database, which the caller owns.
    ''' </summary>
    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Reading stderr to its end before waiting keeps the client from blocking on a full
            ' error pipe, and gives the assert its message.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' ServerText ends with a semicolon, so appending database= makes the connection open
        ' straight into the scratch database.
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    Private Shared Sub DropDatabase()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A modal dialog pumps its own message loop, so this timer still ticks while a message box
    ''' raised inside a form method is up, and closing it lets that method return. The caller stops
    ''' it by disposing it.
    ''' </summary>
    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Tries a field first, then a property of the same name; if neither exists, GetProperty gives
    ''' Nothing and the call throws, failing the test.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim f As FieldInfo = o.GetType().GetField(name, Flags)
        If f IsNot Nothing Then Return f.GetValue(o)
        Return o.GetType().GetProperty(name, Flags).GetValue(o)
    End Function

    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType().GetField(name, Flags).SetValue(o, value)
    End Sub

    ''' <summary>
    ''' Looks the method up by name alone, so it fits only methods with one overload; the result
    ''' comes back as Object.
    ''' </summary>
    Private Shared Function Invoke(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
    End Function

    Private Shared Function Grid(ByVal o As Object, ByVal name As String) As C1.Win.C1FlexGrid.C1FlexGrid
        Return CType(Member(o, name), C1.Win.C1FlexGrid.C1FlexGrid)
    End Function

    ''' <summary>
    ''' An add/less row ticked for posting to its own account changes the bill total but not the
    ''' party's posting amount; a less row lowers both.
    ''' </summary>
    <Fact>
    Public Sub RetailSaleNetAmountLeavesPostedAddLessOutOfPostingAmount()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Using frm As New GARRETRA.Retail.Salesfrm(ScratchDb, 1, "2024-2025", 1, 0)
                    Dim totals = Grid(frm, "flx_ETotals")
                    ' One totals row whose Amount is 1000 is the base of the sums below:
                    ' NET_AMOUNT 1030 = 1000 + 50 tax − 20 discount; ACTUAL_NET_AMOUNT 980 = 1000
                    ' − 20, leaving out the posted 50.
                    totals.Cols.Count = 2 : totals.Rows.Count = 1
                    totals.Cols(1).Name = "Amount"
                    totals(0, 1) = 1000
                    ' flxALCols is a structure of column indexes; the loop sets each named index
                    ' to its place in names, so PostInAC is 2, ALAmount 5, TransID 8, Behavior 11
                    ' and CalWithBill 12.
                    Dim colsField As FieldInfo = frm.GetType().GetField("flxALCols", Flags)
                    ' Typed ValueType, not Object, so the box is changed in place and not copied on each call.
                    Dim cols As ValueType = CType(colsField.GetValue(frm), ValueType)
                    Dim names As String() = {"SrNo", "Description", "PostInAC", "RateAmount", "OnAmount", "ALAmount", "OutPut", "Remarks",
                                             "TransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "Kind", "SourceVal", "recpay_id"}
                    For i As Integer = 0 To names.Length - 1
                        cols.GetType().GetField(names(i), Flags).SetValue(cols, i)
                    Next
                    ' GetValue on a structure field hands out a boxed copy, so the form sees the
                    ' new indexes only once the box is written back here.
                    colsField.SetValue(frm, cols)
                    Dim al = Grid(frm, "flx_AddLess")
                    ' Sixteen columns to match the sixteen indexes; row 0 is the header, rows 1
                    ' and 2 hold the add/less data.
                    al.Cols.Count = 16 : al.Rows.Count = 3
                    ' Row 1: a 5% tax of 50, posted to its own account; row 2: a discount of 20, not posted.
                    al(1, 5) = 50 : al(1, 8) = 4 : al(1, 11) = "ADD" : al(1, 12) = "1"
                    ' Column 2 is PostInAC under the mapping above; ticking it on the tax row is
                    ' the case that must keep the 50 out of the posting amount.
                    al.SetCellCheck(1, 2, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    al(2, 5) = 20 : al(2, 8) = 5 : al(2, 11) = "LESS" : al(2, 12) = "1"
                    al.SetCellCheck(2, 2, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    Assert.True(CBool(Invoke(frm, "CalculateNETAmount", False)))
                    Assert.Equal(1030.0, CDbl(Member(frm, "NET_AMOUNT")))
                    Assert.Equal(980.0, CDbl(Member(frm, "ACTUAL_NET_AMOUNT")))
                End Using
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A saved sale bill loads back with its bill number and amount, and Next finds the bill with
    ''' the following voucher number.
    ''' </summary>
    <Fact>
    Public Sub RetailSaleSavesLoadsAndMovesToNextVoucher()
        ' en-GB reads 15/05/2024 day-first as 15 May; the old culture goes back in Finally.
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' The bill loader joins the account book and the party.
                Using cmd As New MySqlCommand("INSERT INTO accountmaster (TrnasID, AcName) VALUES (2,'CASH BOOK'),(3,'WALK IN');", conn)
                    cmd.ExecuteNonQuery()
                End Using
                Using frm As New GARRETRA.Retail.Salesfrm(ScratchDb, 1, "2024-2025", 1, 0)
                    ' The next test inserts its bill row with MenuType 300 too, and the day list
                    ' there finds it under this value.
                    SetField(frm, "_MENU_TYPE", 300)
                    Dim totals = Grid(frm, "flx_ETotals")
                    totals.Cols.Count = 2 : totals.Rows.Count = 1
                    totals.Cols(1).Name = "Amount"
                    totals(0, 1) = 250
                    Dim vh = CType(Member(frm, "txtVHNO"), Control), bno = CType(Member(frm, "txtBNO"), Control)
                    CType(Member(frm, "txtBDT"), Control).Text = "15/05/2024"
                    CType(Member(frm, "lueParty"), DevExpress.XtraEditors.LookUpEdit).EditValue = 3
                    CType(Member(frm, "lueAccount"), DevExpress.XtraEditors.LookUpEdit).EditValue = 2
                    Dim ids As New List(Of Integer)
                    ' Saves vouchers 7 and 8 with bills S-7 and S-8 and net amounts 250 × 7 = 1750
                    ' and 250 × 8 = 2000; SaveInBillMaster returns the new row id, which must
                    ' grow.
                    For Each n As Integer In {7, 8}
                        vh.Text = n.ToString() : bno.Text = "S-" & n
                        SetField(frm, "NET_AMOUNT", 250.0 * n)
                        ids.Add(CInt(Invoke(frm, "SaveInBillMaster")))
                    Next
                    Assert.True(ids(0) > 0 AndAlso ids(1) > ids(0))
                    ' Blanking the bill number and net amount first means the values asserted next
                    ' can only have come from LoadBillMaster, not from the second save.
                    bno.Text = "" : SetField(frm, "NET_AMOUNT", 0.0)
                    Assert.True(CBool(Invoke(frm, "LoadBillMaster", ids(0))))
                    Assert.Equal("S-7", bno.Text)
                    Assert.Equal(1750.0, CDbl(Member(frm, "NET_AMOUNT")))
                    ' Starting from loaded voucher 7, Next returns the id saved for voucher 8 and
                    ' puts "8" in the voucher box.
                    Assert.Equal(ids(1), CInt(Invoke(frm, "GetNextVoucherID", True)))
                    Assert.Equal("8", vh.Text)
                End Using
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = oldCulture
                DropDatabase()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' In a month-first culture the day list shows today's bill and its total; a day without bills
    ''' then shows a total of 0.
    ''' </summary>
    <Fact>
    Public Sub RetailSaleDayListShowsTodaysBillsAndClearsTheTotalOnAnEmptyDay()
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' en-US is month-first, so a date text built here reads as month/day.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' One bill dated CURDATE() for company 1 and menu type 300, net 250, which is what
                ' the day list for today should total.
                Using cmd As New MySqlCommand("INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, Bill, NetAmount, CreatedOn) VALUES (5,7,1,300,'S-7',250,CURDATE());", conn)
                    cmd.ExecuteNonQuery()
                End Using
                Using frm As New GARRETRA.Retail.Salesfrm(ScratchDb, 1, "2024-2025", 1, 0)
                    SetField(frm, "_MENU_TYPE", 300)
                    Dim total = CType(Member(frm, "lbl_totAmt"), DevExpress.XtraLayout.SimpleLabelItem)
                    ' Calls the radio group's handler directly with no sender; it loads today's
                    ' bills, so the total shows 250.00.
                    Invoke(frm, "rbgrp_purchases_SelectedIndexChanged", Nothing, EventArgs.Empty)
                    Assert.Equal("250.00", total.Text)
                    ' In en-US the date text is like "5/15/2024 12:00:00 AM"; no bill has that
                    ' day, so the same label must fall to 0.00.
                    Invoke(frm, "GetSalesBill", New Date(2024, 5, 15).ToString())
                    Assert.Equal("0.00", total.Text)
                End Using
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = oldCulture
                DropDatabase()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Job work: an outward job card of 10 pieces is listed for the inward; receiving 4 leaves 6
    ''' pending and the card open; receiving the other 6 clears the card so it is no more listed.
    ''' </summary>
    <Fact>
    Public Sub JobWorkInwardReturnsPiecesAgainstTheOutwardJobCard()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' Formatted with the invariant culture so the masked date box gets dd/MM/yyyy
                ' whatever the thread culture is.
                Dim today As String = Date.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                Dim fetch As New RaldaDor.Services.Fetch(ScratchDb)
                ' An outward card for job J-1 with one GREY row of 10 pieces at rate 5, main
                ' account tag 2 and party tag 3; SaveBill returns a positive id on success.
                Using outf As New jobworkouts.jobworkoutfrm(Nothing, ScratchDb, 1, "2024-2025", 1, 0)
                    SetField(outf, "_mnyType", 120)
                    CType(Member(outf, "txt_MainAc"), Control).Tag = 2
                    CType(Member(outf, "txt_Account"), Control).Tag = 3
                    CType(Member(outf, "txt_job"), Control).Text = "J-1"
                    CType(Member(outf, "txt_VucherNo"), Control).Text = "1"
                    CType(Member(outf, "txt_Bill"), Control).Text = "1"
                    CType(Member(outf, "txtmsk_Date"), Control).Text = today
                    Dim g = Grid(outf, "flx_Entry")
                    ' Rows.Add appends below the header, and its index is used for the named
                    ' cells.
                    Dim r As Integer = g.Rows.Add().Index
                    g(r, "desc1") = "GREY" : g(r, "ITEMCODE") = 11 : g(r, "pcs") = 10 : g(r, "RATE") = 5
                    Assert.True(CInt(Invoke(outf, "SaveBill")) > 0)
                End Using
                ' Once saved, the outward card is the one row the job-card list gives for these
                ' arguments.
                Assert.Equal(1, fetch.GetJOBCards(3, 2, 1, 0, conn).Rows.Count)

                ' Two inward passes: 4 pieces leave 10 − 4 = 6 pending, then 6 more leave 6 − 6 =
                ' 0 and close the card.
                For Each received As Integer In {4, 6}
                    Using inf As New jobworkins.jobworkinfrm(Nothing, ScratchDb, 1, "2024-2025", 1, 0)
                        SetField(inf, "_mnyType", 121)
                        ' Set to 2, the same value as the outward main account tag, together with
                        ' party tag 3.
                        SetField(inf, "REFERENCE_ACCOUNT_ID", 2)
                        SetField(inf, "TAKAWISE_ENTRY", True)
                        CType(Member(inf, "txt_Account"), Control).Tag = 3
                        CType(Member(inf, "txt_VucherNo"), Control).Text = received.ToString()
                        CType(Member(inf, "txt_Bill"), Control).Text = received.ToString()
                        CType(Member(inf, "txtmsk_Date"), Control).Text = today
                        ' ShowLots runs before GetTAKAs, which fills the taka grid for J-1: a
                        ' header plus the one pending row.
                        Invoke(inf, "ShowLots")
                        Invoke(inf, "GetTAKAs", 1, "J-1", True)
                        Dim t = Grid(inf, "flx_taka_Entry")
                        Assert.Equal(2, t.Rows.Count)
                        ' Row 1 gets the received count in both CONPCS and pcs, and
                        ' SaveTakaRows(1) runs before SaveBill.
                        t(1, "CONPCS") = received : t(1, "pcs") = received
                        Invoke(inf, "SaveTakaRows", 1)
                        Assert.True(CInt(Invoke(inf, "SaveBill")) > 0)
                    End Using
                    ' After 4 received, dpcs is 6.0 and the card is still listed; after the other
                    ' 6, no pending row is left and the card drops out of the list.
                    Dim pending = fetch.GetJOBTAKAs("J-1", 3, 1, 0, conn)
                    If received = 4 Then
                        Assert.Equal(6.0, CDbl(pending.Rows(0)("dpcs")))
                        Assert.Equal(1, fetch.GetJOBCards(3, 2, 1, 0, conn).Rows.Count)
                    Else
                        Assert.Equal(0, pending.Rows.Count)
                        Assert.Equal(0, fetch.GetJOBCards(3, 2, 1, 0, conn).Rows.Count)
                    End If
                Next
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

End Class
