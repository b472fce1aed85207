' Holds the database helpers the misc tests share, plus the opening-stock and opening-balance
' tests that use them. NewYearDatabase rebuilds a named database from table.sql with the mysql
' client, and Exec and Rows run SQL on short-lived connections. Member, SetField and Run reach
' form internals by reflection, so a test can fill controls and call a save or delete method
' without showing the form. Each test creates its database first and drops it in a Finally block,
' which also restores the thread culture where a test changed it.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' Scratch year databases for the misc parts' tests (027, 030, 045, 062, 064): table.sql loaded into
''' a fresh database on MariaDB 127.0.0.1:3310 (db.sh), dropped by the test.
''' </summary>
Friend Module MiscDb

    Friend Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    Friend Sub Exec(ByVal db As String, ByVal sql As String)
        ' An empty db connects without selecting a database, as CREATE DATABASE, DROP DATABASE and
        ' SET GLOBAL need.
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Friend Function Rows(ByVal db As String, ByVal sql As String) As DataTable
        Dim dt As New DataTable
        ' The adapter opens and closes its own connection around Fill, so no connection outlives
        ' the call.
        Using da As New MySqlDataAdapter(sql, ServerText & "database=" & db)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Friend Sub NewYearDatabase(ByVal db As String)
        ' Dropping first means a database left behind by an interrupted run never leaks rows into
        ' the next test.
        Exec("", "DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";")
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Dim file As String = ""
        ' Walks up from the test output folder to the first ancestor holding
        ' 105_CaldaTix/src/Database/table.sql; if none has it, file stays empty and ReadAllText
        ' throws.
        While dir IsNot Nothing AndAlso file = ""
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", "table.sql")
            If IO.File.Exists(f) Then file = f
            dir = dir.Parent
        End While
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & db)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(file))
            p.StandardInput.Close()
            ' Standard error is read to the end before WaitForExit, so a full error pipe cannot
            ' stall the client while the test waits on it.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
    End Sub

    Friend Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        ' A property of the name wins over a field; if the name is neither, GetField returns
        ' Nothing and the call throws NullReferenceException.
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    Friend Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        ' Only instance fields that are not public are found.
        o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(o, value)
    End Sub

    Friend Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        ' Looks the method up by name alone, so an overloaded name throws AmbiguousMatchException;
        ' the ParamArray becomes the argument array.
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(o, args)
    End Function

End Module

''' <summary>
''' Item opening stock (027 OpItem): the itemopeningmst row and the opening BTRANS row (menu_type
''' -100, negative bill ids) it writes, and the update that replaces the BTRANS row.
''' </summary>
Public Class OpeningStockTests

    <Fact>
    Public Sub SavingTwiceUpdatesTheOpeningAndReplacesItsBtransRowUnderTheNextNegativeId()
        Const db As String = "misc_opitem_test"
        NewYearDatabase(db)
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The program runs in en-GB (MyApplication), and the year's dates are parsed as dd/MM.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            Using f As New OpbalBasic.OpItem(db)
                SetField(f, "_CoId", 1)
                SetField(f, "_AcYear", "20242025")
                ' An item name with an apostrophe, which the BTRANS row is expected to hold
                ' upper-cased with the quote intact.
                CType(Member(f, "txtItemName"), TextBox).Text = "grey o'neil"
                CType(Member(f, "numMeters"), Control).Text = "-120.5"
                CType(Member(f, "numPieces"), Control).Text = "4"
                CType(Member(f, "numRate"), Control).Text = "10"
                CType(Member(f, "TXT_AMT"), Control).Text = "1205"
                CType(Member(f, "TXT_WEIGHT"), Control).Text = "3"
                Assert.True(CBool(Run(f, "SaveOpBalEntry", 7)))

                Dim op As DataTable = Rows(db, "SELECT * FROM itemopeningmst")
                Assert.Equal(1, op.Rows.Count)
                Assert.Equal(120.5D, CDec(op.Rows(0)("opmeters")))          ' stored as an absolute value
                Assert.Equal("20242025", op.Rows(0)("acyear"))
                Dim bt As DataTable = Rows(db, "SELECT * FROM btrans WHERE menu_type=-100")
                Assert.Equal(1, bt.Rows.Count)
                ' The first opening row of an empty database takes bill id -1.
                Assert.Equal(-1, CInt(bt.Rows(0)("billtransid")))
                Assert.Equal("-00000000001.001", bt.Rows(0)("trnasid"))
                Assert.Equal("GREY O'NEIL", bt.Rows(0)("desc1"))

                ' A second item takes -2; saving the first again deletes its row and writes it under -3.
                Assert.True(CBool(Run(f, "SaveOpBalEntry", 8)))
                CType(Member(f, "numMeters"), Control).Text = "80"
                ' Only the meters change before the second save of item 7, so one opening row and
                ' one BTRANS row must remain, with qty 80.
                Assert.True(CBool(Run(f, "SaveOpBalEntry", 7)))
                op = Rows(db, "SELECT * FROM itemopeningmst WHERE itemid=7")
                Assert.Equal(1, op.Rows.Count)
                Assert.Equal(80D, CDec(op.Rows(0)("opmeters")))
                bt = Rows(db, "SELECT * FROM btrans WHERE menu_type=-100 AND itemcode=7")
                Assert.Equal(1, bt.Rows.Count)
                Assert.Equal(-3, CInt(bt.Rows(0)("billtransid")))
                Assert.Equal(80D, CDec(bt.Rows(0)("qty")))
            End Using
        Finally
            ' Restored in Finally so the culture change never reaches other tests on this thread.
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    ''' <summary>
    ''' Account opening balance (027 OpbalBasic): deleting an account's opening entry in one company
    ''' leaves the same account's opening entry of another company.
    ''' </summary>
    <Fact>
    Public Sub DeletingAnOpeningEntryLeavesTheOtherCompanysEntry()
        Const db As String = "misc_opbal_test"
        NewYearDatabase(db)
        ' Opening rows of account 5 (billid -100, menutype -1) in companies 1 and 2, of which only
        ' company 1's may go.
        Exec(db, "INSERT INTO garretra (trnasid,billid,menutype,actrnasid,refactrnasid,companyid,dramount) VALUES (1,-100,-1,5,-1,1,100),(2,-100,-1,5,-1,2,200);")
        ' Yes to the confirmation; the closing note is answered the same way.
        Dim yes As New System.Windows.Forms.Timer With {.Interval = 200}
        ' A Windows Forms timer ticks only while a message loop runs, which here is the loop of
        ' the modal dialog the delete opens.
        AddHandler yes.Tick, Sub()
                                 ' ToList copies OpenForms first, since dialogs closing during the
                                 ' loop change that collection.
                                 For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     ' BeginInvoke needs a window handle, hence the
                                     ' IsHandleCreated check; the posted change runs after the
                                     ' tick and closes the dialog with Yes.
                                     If d.Modal AndAlso d.IsHandleCreated Then d.BeginInvoke(Sub() d.DialogResult = DialogResult.Yes)
                                 Next
                             End Sub
        Try
            Using f As New OpbalBasic.OpbalBasic(db)
                SetField(f, "_CoId", 1)
                CType(Member(f, "txtAccountName"), Control).Tag = 5
                yes.Start()
                Run(f, "BTN_DELETE_Click", Nothing, EventArgs.Empty)
            End Using
            Assert.Equal({"2"}, Rows(db, "SELECT companyid FROM garretra WHERE billid=-100").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
        Finally
            yes.Dispose()
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    ''' <summary>
    ''' Account opening balance (027 OpbalBasic): an update that fails (the saved entry has no clearing
    ''' date, as the Excel import writes it) keeps the saved entry.
    ''' </summary>
    <Fact>
    Public Sub AFailedUpdateKeepsTheSavedOpeningEntry()
        Const db As String = "misc_opbal_update_test"
        NewYearDatabase(db)
        Exec(db, "INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1,'ASHA CO','2026-04-01','2027-03-31');" &
             "INSERT INTO garretra (trnasid,billid,menutype,actrnasid,refactrnasid,companyid,dramount) VALUES (1,-100,-1,5,-1,1,100);")
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Using f As New OpbalBasic.OpbalBasic(db)
                    SetField(f, "_CoId", 1)
                    CType(Member(f, "numAmount"), Control).Text = "250"
                    ' A False result alone is not enough, so the query below confirms the row
                    ' still holds 100.
                    Assert.False(CBool(Run(f, "SaveOpBalEntry", 5)))
                End Using
            End Using
            ' Decimal text keeps the scale read from the column, giving 100.000 rather than 100.
            Assert.Equal({"100.000"}, Rows(db, "SELECT dramount FROM garretra WHERE billid=-100").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

End Class
