' The constructor recreates and loads the scratch schema, opens the shared connection and starts a
' modal-closing timer; Dispose undoes all three after each test. Each test seeds accounts, bill
' headers and bill lines, then sets the layout and data combos of xtraMillPendHorizo through
' reflection. It runs the private BTN_LOAD_Click handler and reads the pivot's displayed cells
' back as a DataView. Cell then looks up one value by row label and column caption, such as "SILK
' | Bal. Qty".
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The mill pending report of 086 (xtraMillPendHorizo) against a scratch year database made from
''' table.sql: the balance it reads per party and quality and the pivot it lays them out in. Needs
''' MariaDB on 127.0.0.1:3310 and the mysql client; a timer closes any modal window.
''' </summary>
Public Class Printing086Tests
    Implements IDisposable

    Private Const ScratchDb As String = "p83_printing086_test"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private ReadOnly _conn As MySqlConnection
    ''' <summary>
    ''' Closes any modal dialog on its next tick, which the dialog's own message loop drives, so a
    ''' message box raised during a load cannot block the test.
    ''' </summary>
    Private ReadOnly _closer As Timer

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
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        _conn = New MySqlConnection(ServerText & "database=" & ScratchDb)
        _conn.Open()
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

    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    ''' <summary>
    ''' The first cell of each displayed row is its label, a party or a quality depending on the
    ''' layout, and the column is matched by caption, not by name; Single throws on zero or several
    ''' matches, so a missing or duplicated label fails the check.
    ''' </summary>
    Private Shared Function Cell(ByVal view As DataView, ByVal party As String, ByVal caption As String) As Decimal
        Dim col As DataColumn = view.Table.Columns.Cast(Of DataColumn).Single(Function(c) c.Caption = caption)
        Dim row As DataRowView = view.Cast(Of DataRowView).Single(Function(r) r(0).ToString = party)
        Return CDec(row(col.ColumnName))
    End Function

    <Fact>
    Public Sub MillPending_PivotsMeterAndPieceBalancesOfCompanyOneMillIssues_PartiesDownQualitiesAcross()
        ' Mill issues (menus 3200-3201) of company 1: ALPHA's SILK has 100 - (60 received + 5
        ' short) = 35 m left, its COTTON is fully received and drops out; BETA has 40 m SILK and
        ' 15 m COTTON. Company 2's issue and a bill of menu 3100 must not count.
        Exec(_conn, "INSERT INTO accountmaster (trnasid, acname) VALUES (1, 'ALPHA'), (2, 'BETA');" &
             "INSERT INTO billmaster (trnasid, coid, menutype, actrnasid) VALUES (10, 1, 3200, 1), (11, 1, 3201, 2), (12, 1, 3200, 2), (13, 2, 3200, 1), (14, 1, 3100, 1);" &
             "INSERT INTO btrans (trnasid, billtransid, itemcode, desc1, qty, rqty, rshort, pcs, rpcs) VALUES " &
             "('1', 10, 5, 'SILK', 100, 60, 5, 10, 6), ('2', 10, 6, 'COTTON', 50, 50, 0, 5, 5), ('3', 11, 5, 'SILK', 40, 0, 0, 4, 0), " &
             "('4', 12, 6, 'COTTON', 20, 5, 0, 2, 0), ('5', 13, 5, 'SILK', 999, 0, 0, 99, 0), ('6', 14, 5, 'SILK', 777, 0, 0, 77, 0);")
        Using f As New GARRETRA.Printing.xtraMillPendHorizo(ScratchDb)
            ' Index 0 of CMB_HO_FIELD puts parties down and qualities across. Index 2 of
            ' CMB_DTA_FLD shows both meter and piece balances, as the Bal. Qty and Bal. Pcs
            ' captions checked below show.
            CType(Member(f, "CMB_HO_FIELD"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
            CType(Member(f, "CMB_DTA_FLD"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 2
            ' The load handler is private, so it is invoked by reflection with a null sender and
            ' empty event arguments.
            f.GetType.GetMethod("BTN_LOAD_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {Nothing, EventArgs.Empty})

            Dim pivot As Object = Member(f, "PivotGridControl1")
            ' The pivot is read through IListSource, whose list is a DataView of what it displays,
            ' including the grand-total row and columns.
            Dim view As DataView = CType(CType(pivot, IListSource).GetList(), DataView)
            Assert.Equal(New String() {"ALPHA", "BETA", "Grand Total"}, view.Cast(Of DataRowView).Select(Function(r) r(0).ToString).ToArray())
            ' Traced for ALPHA SILK: 100 issued, less 60 received and 5 short, leaves 35. ALPHA's
            ' COTTON is fully received but still reads 0, because BETA's COTTON keeps that column
            ' in the pivot.
            Assert.Equal(35D, Cell(view, "ALPHA", "SILK | Bal. Qty"))
            Assert.Equal(0D, Cell(view, "ALPHA", "COTTON | Bal. Qty"))
            Assert.Equal(15D, Cell(view, "BETA", "COTTON | Bal. Qty"))
            ' BETA has 40 SILK from bill 11 and 20 - 5 = 15 COTTON from bill 12, 55 in all. SILK
            ' totals 35 + 40 = 75, and all meters come to 75 + 15 = 90.
            Assert.Equal(55D, Cell(view, "BETA", "Grand Total | Bal. Qty"))
            Assert.Equal(75D, Cell(view, "Grand Total", "SILK | Bal. Qty"))
            Assert.Equal(90D, Cell(view, "Grand Total", "Grand Total | Bal. Qty"))
            ' Pieces leave out the short: ALPHA SILK 10 - 6 = 4, BETA SILK 4 and COTTON 2, giving
            ' 10. Company 2's bill 13 and the menu 3100 bill 14 add nothing.
            Assert.Equal(10D, Cell(view, "Grand Total", "Grand Total | Bal. Pcs"))

            ' Meters only, parties across: qualities become the rows.
            CType(Member(f, "CMB_HO_FIELD"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 1
            CType(Member(f, "CMB_DTA_FLD"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
            ' Index 1 and index 0 flip the layout to qualities down and parties across, with
            ' meters only, so the column captions become bare party names.
            f.GetType.GetMethod("BTN_LOAD_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {Nothing, EventArgs.Empty})
            view = CType(CType(pivot, IListSource).GetList(), DataView)
            Assert.Equal(40D, Cell(view, "SILK", "BETA"))
            Assert.Equal(15D, Cell(view, "Grand Total", "BETA") - Cell(view, "SILK", "BETA"))
        End Using
    End Sub

    <Fact>
    Public Sub MillPending_OpenedForCompanyTwo_ShowsCompanyTwosMillIssues()
        ' The menu opens the report for the signed-in company: company 2's issue shows,
        ' company 1's does not.
        Exec(_conn, "INSERT INTO accountmaster (trnasid, acname) VALUES (1, 'ALPHA'), (2, 'BETA');" &
             "INSERT INTO billmaster (trnasid, coid, menutype, actrnasid) VALUES (10, 1, 3200, 1), (13, 2, 3200, 2);" &
             "INSERT INTO btrans (trnasid, billtransid, itemcode, desc1, qty, rqty, rshort, pcs, rpcs) VALUES ('1', 10, 5, 'SILK', 100, 60, 5, 10, 6), ('5', 13, 5, 'SILK', 999, 0, 0, 99, 0);")
        Using parent As New Form With {.IsMdiContainer = True}
            ' The parent is shown so that xShow can display the report as its MDI child.
            parent.Show()
            Dim f As New GARRETRA.Printing.xtraMillPendHorizo(ScratchDb)
            ' Passing company 2 limits the report to that company; the first test gets company 1's
            ' rows without calling xShow.
            f.xShow(parent, 2)
            CType(Member(f, "CMB_DTA_FLD"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 2
            f.GetType.GetMethod("BTN_LOAD_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {Nothing, EventArgs.Empty})
            ' The view is taken before Close, because closing the child form disposes it and its
            ' pivot with it.
            Dim view As DataView = CType(CType(Member(f, "PivotGridControl1"), IListSource).GetList(), DataView)
            f.Close()
            Assert.Equal(New String() {"BETA", "Grand Total"}, view.Cast(Of DataRowView).Select(Function(r) r(0).ToString).ToArray())
            Assert.Equal(999D, Cell(view, "BETA", "SILK | Bal. Qty"))
        End Using
    End Sub
End Class
