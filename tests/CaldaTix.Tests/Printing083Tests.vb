' Each test gets its own instance. The constructor recreates and loads the scratch schema, opens
' one shared connection and starts a timer that closes modal windows, and Dispose stops the timer,
' drops the schema and closes the connection once the test ends. The register test seeds one
' company and six accounts of different transaction types. It opens xtraAGRegister on an MDI
' parent and reads the values of its three checked combo boxes through reflection.
Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The agency account register of 083 (xtraAGRegister) against a scratch year database made from
''' table.sql: which accounts it offers as suppliers, customers and sub brokers. Needs
''' MariaDB on 127.0.0.1:3310 and the mysql client; a timer closes any modal window.
''' </summary>
Public Class Printing083Tests
    Implements IDisposable

    Private Const ScratchDb As String = "p83_printing083_test"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private ReadOnly _conn As MySqlConnection
    ''' <summary>
    ''' A Windows Forms timer ticks only while a message loop runs, and a modal dialog's own loop
    ''' provides one, so any dialog the form raises is closed instead of hanging the test.
    ''' </summary>
    Private ReadOnly _closer As Timer

    ''' <summary>
    ''' Searches upward from the output directory for the named file under
    ''' 105_CaldaTix\src\Database, returning the first match and throwing FileNotFoundException once
    ''' the root is passed.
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
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Error text is drained before WaitForExit, so a full error pipe cannot stall the
            ' client.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        _conn = New MySqlConnection(ServerText & "database=" & ScratchDb)
        _conn.Open()
        _closer = New Timer With {.Interval = 300}
        AddHandler _closer.Tick, Sub()
                                     ' The open-forms list is copied first, because closing a form
                                     ' changes Application.OpenForms while the loop runs.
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

    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    Private Shared Function Cell(ByVal view As DataView, ByVal party As String, ByVal caption As String) As Decimal
        ' Finds the column by caption and the row whose first cell equals the party; Single throws
        ' on no match or several, so an absent or duplicated label fails the test.
        Dim col As DataColumn = view.Table.Columns.Cast(Of DataColumn).Single(Function(c) c.Caption = caption)
        Dim row As DataRowView = view.Cast(Of DataRowView).Single(Function(r) r(0).ToString = party)
        Return CDec(row(col.ColumnName))
    End Function

    Private Shared Function Values(ByVal cmb As Object) As String()
        ' Returns each item's value as text, in the order the control holds them.
        Return CType(cmb, DevExpress.XtraEditors.CheckedComboBoxEdit).Properties.Items.Cast(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem).Select(Function(i) i.Value.ToString).ToArray()
    End Function

    <Fact>
    Public Sub Register_OffersPurchaseAccountsAsSuppliers_SaleAccountsAsCustomers_BrokersAsSubBrokers()
        ' 1 to 3 are suppliers (PURC), 4 a customer (SALE), 5 a broker (BRKR), 6 a cash account.
        Exec(_conn, "INSERT INTO companymaster (trnasid, coname, visible) VALUES (1, 'ACME AGENCY', 1);" &
             "INSERT INTO accountmaster (trnasid, acname, ac_tr_type, acgrpid) VALUES " &
             "(1, 'SUPP HEAD', 'PURC', 0), (2, 'SUPP BRANCH', 'PURC', 1), (3, 'SUPP OTHER', 'PURC', 0), (4, 'CUST ONE', 'SALE', 0), (5, 'BROKER ONE', 'BRKR', 0), (6, 'CASH', 'CASH', 0);")
        ' The culture is fixed to en-GB while the form lives and is restored in Finally, so
        ' formatting inside the form does not depend on the machine running the tests.
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            Using mdi As New Form With {.IsMdiContainer = True}
                Using f As New GARRETRA.Printing.xtraAGRegister(ScratchDb)
                    f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                    ' Only the three PURC accounts appear as suppliers, the one with group 1
                    ' included. Their order is not relied on, so the values are sorted before
                    ' comparing. The SALE and BRKR accounts fill the other two lists, and the CASH
                    ' account appears in none.
                    Assert.Equal(New String() {"1", "2", "3"}, Values(Member(f, "CMB_SUPPLIER")).OrderBy(Function(v) v).ToArray())
                    Assert.Equal(New String() {"4"}, Values(Member(f, "CMB_CUSTOMER")))
                    Assert.Equal(New String() {"5"}, Values(Member(f, "CMB_SUB_BROKER")))
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub
End Class
