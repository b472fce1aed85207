' Builds a fresh scratch MySQL database for each test instance and loads the schema script into it
' through the mysql command-line client. It keeps one open connection for seeding and starts a
' timer that closes any modal form. Each fact constructs the challan form on that database and
' reaches its non-public members by reflection through Run and Field. xUnit creates a new class
' instance per fact, so the constructor and Dispose bracket every test; Dispose stops the timer
' before it drops the database.
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The mill outward challan generator (040 XtraGenerateChallan) against a scratch year database
''' loaded from table.sql: the form opens on its own connection (RaldaDor.Services.Fetch of the
''' scratch database). A timer closes any modal window, so an error message cannot block.
''' </summary>
Public Class MillOutTests
    Implements IDisposable

    Private Const ScratchDb As String = "lst_millout_test"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private ReadOnly _conn As MySqlConnection
    Private ReadOnly _closer As Timer

    ''' <summary>
    ''' Walks up from the test binary's base directory, testing each ancestor for the fixed relative
    ''' path, so the schema script is found wherever the output folder sits; passing the root throws
    ''' with only the file name.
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

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub New()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' Dropping before creating gives each test an empty database even when an earlier run
            ' ended before Dispose.
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        ' The script goes to the mysql client on standard input rather than through MySqlCommand;
        ' standard error is captured so a failed load shows the client's message in the assertion.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            ' Closing standard input ends the script; without it the client keeps waiting, and
            ' ReadToEnd below never returns.
            p.StandardInput.Close()
            ' Draining standard error before WaitForExit keeps the child from blocking on a full
            ' pipe.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' ServerText already ends in a semicolon, so the database key can be appended directly.
        _conn = New MySqlConnection(ServerText & "database=" & ScratchDb)
        _conn.Open()
        ' A Windows Forms timer only ticks while messages are pumped on this thread, as happens
        ' inside a modal dialog's own loop; closing the dialog lets the form's call return. ToList
        ' snapshots OpenForms because Close changes that collection during the loop.
        _closer = New Timer With {.Interval = 300}
        AddHandler _closer.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If f.Modal Then f.Close()
                                     Next
                                 End Sub
        _closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _closer.Dispose()
        Exec(_conn, "DROP DATABASE IF EXISTS " & ScratchDb & ";")
        _conn.Dispose()
    End Sub

    ''' <summary>
    ''' The flags match only non-public instance methods, so a public method name finds nothing and
    ''' fails with NullReferenceException; an overloaded name throws AmbiguousMatchException.
    ''' </summary>
    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    ''' <summary>
    ''' The property is tried first because a Visual Basic WithEvents control is exposed as a
    ''' property of that name, while its field carries a different name.
    ''' </summary>
    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    <Fact>
    Public Sub OutwardMenu_SetsMenuTypeBookAndTemplateOfTheNamedMillOutwardMenuOnly()
        ' Both menus share the description 'MILL OUT A' and differ only in parantmenu, so the
        ' expected values 301, 10 and 7 can come only from the 'mill outward' row.
        Exec(_conn, "DELETE FROM accountmaster; DELETE FROM menumaster;" &
            "INSERT INTO accountmaster (trnasid, acname, accode, companyid) VALUES (10, 'DYEING BOOK', 'D1', 1), (11, 'OTHER BOOK', 'O1', 1);" &
            "INSERT INTO menumaster (trnasid, menudesc, menutype, actrnasid, templateid, parantmenu) VALUES " &
            "(1, 'MILL OUT A', 301, 10, 7, 'mill outward'), (2, 'MILL OUT A', 401, 11, 8, 'mill inward');")
        Using f As New millout.XtraGenerateChallan(ScratchDb)
            Dim menu As Object = Field(f, "CmbOutwardMenu")
            ' menu is typed Object, so Text and Tag are late-bound calls on the combo box.
            menu.Text = "MILL OUT A"
            Assert.True(CBool(Run(f, "SetOutwardMenuData")))
            Assert.Equal(301, CInt(menu.Tag))
            Assert.Equal(10, CInt(Field(f, "TxtBookAccount").Tag))
            Assert.Equal("DYEING BOOK", CStr(Field(f, "TxtBookAccount").Text))
            Assert.Equal(7, CInt(Field(f, "challanEptId")))

            ' A menu that is not a mill outward menu leaves the tags cleared.
            menu.Text = "NO SUCH MENU"
            ' An unknown description makes the method return False and reset the menu's Tag to 0.
            Assert.False(CBool(Run(f, "SetOutwardMenuData")))
            Assert.Equal(0, CInt(menu.Tag))
        End Using
    End Sub

    <Fact>
    Public Sub InterleavedOrder_AlternatesTheAscendingFirstHalfWithTheDescendingSecondHalf()
        Dim takas As New DataTable
        takas.Columns.Add("qty", GetType(Double))
        takas.Columns.Add("uid", GetType(String))
        For Each q As Double In {30, 10, 20, 40, 50}
            takas.Rows.Add(q, "T" & q)
        Next
        Using f As New millout.XtraGenerateChallan(ScratchDb)
            Dim result As DataTable = CType(Run(f, "GetApproximateTakaTotalData", takas), DataTable)
            ' 5 takas: CInt(2.5) puts 2 in the first half (30, 10 -> 10, 30), 3 in the second
            ' (20, 40, 50 -> 50, 40, 20); the odd one left over closes the list.
            Assert.Equal(New Double() {10, 50, 30, 40, 20}, result.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("qty"))).ToArray())
            ' uid moves together with qty, so whole rows are reordered, not just the quantity
            ' column.
            Assert.Equal("T10", CStr(result.Rows(0)("uid")))
        End Using
    End Sub

End Class
