' Drives the preview form and its voucher step directly, through public calls and reflection, and
' checks what ends up in their report data. The ledger test saves a one-label layout into the
' application's Reports\Ledger folder, hands a two-row data set to frmPreview.Print, and reads the
' rendered bricks back from the form's print control. The voucher test builds a fresh schema
' through NewYearDatabase and seeds add/less rows. It then invokes the private
' FinalizeRecPayVoucher with an in-memory table and the open connection, and drops the schema in
' Finally whatever the outcome.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printing
Imports Xunit

''' <summary>
''' The printing part 082: its print dialog (printddialogfrm) remembers the layout and option of a
''' menu, its preview (frmPreview) builds a statement with the chosen layout, and a receipt or
''' payment voucher takes in the bill's own add/less entries (scratch year database made from
''' table.sql). No printer: previews only. Needs MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
Public Class Printing082Tests

    Private Const ScratchDb As String = "garretra_printing082test"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Reads a member by name whether or not it is public, trying a property before a field; if
    ''' neither exists, GetField returns Nothing and the following GetValue call throws, failing the
    ''' test at that point.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    Private Shared Function ReportsFolder(ByVal name As String) As String
        Dim dir As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", name)
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' Recreates the scratch schema, loads table.sql into it through the mysql command-line client,
    ''' and returns an open connection that the caller must dispose.
    ''' </summary>
    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        ' Walks up from the test output directory, parent by parent, until a folder holding
        ' 105_CaldaTix\src\Database\table.sql is found; the loop stops at the first match or at
        ' the file-system root.
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Dim sqlFile As String = ""
        While dir IsNot Nothing AndAlso sqlFile = ""
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", "table.sql")
            If IO.File.Exists(f) Then sqlFile = f
            dir = dir.Parent
        End While
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(sqlFile))
            p.StandardInput.Close()
            ' Standard error is read to its end before waiting, so a client that writes a lot of
            ' error text cannot block on a full pipe while the test waits for it to exit.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    <Fact>
    Public Sub LedgerPreview_BuildsTheRowsWithTheChosenLayout_InAnMdiChild_AndKeepsTheParty()
        ' A minimal layout: one detail band with a label bound to acname, so each data row renders
        ' its account name as a brick.
        Dim layout As New XtraReport()
        Dim detail As New DetailBand()
        Dim name As New XRLabel() With {.Name = "xName", .SizeF = New SizeF(200, 20)}
        name.DataBindings.Add("Text", Nothing, "acname")
        detail.Controls.Add(name)
        layout.Bands.Add(detail)
        layout.SaveLayout(IO.Path.Combine(ReportsFolder("Ledger"), "LEDG082.repx"))

        Dim tbl As New DataTable("LEDGER")
        tbl.Columns.Add("party_id", GetType(Integer))
        tbl.Columns.Add("acname", GetType(String))
        ' Both rows carry party 11, the id the preview is expected to keep in _PARTY_ID.
        tbl.Rows.Add(11, "FIRST PARTY")
        tbl.Rows.Add(11, "SECOND LINE")
        Dim ds As New DataSet()
        ds.Tables.Add(tbl)

        Using parent As New Form() With {.IsMdiContainer = True}
            Dim preview As New frmPreview("")
            preview.ReportLayout = "LEDG082.repx"
            preview.PrinterName = ""
            preview.PrintPreview = True
            Dim ok As Boolean = preview.Print(parent, PRINTMODEL.LEDGER, PRINTOPTION.NONE, Nothing, ds)
            Assert.True(ok)
            Assert.Same(parent, preview.MdiParent)
            Assert.Equal(11, CInt(Member(preview, "_PARTY_ID")))
            Dim ctrl = DirectCast(Member(preview, "pCtrl"), DevExpress.XtraPrinting.Control.PrintControl)
            ' Flattens the bricks of every generated page into their texts, so the checks find the
            ' names wherever the layout placed them.
            Dim texts As List(Of String) = ctrl.PrintingSystem.Pages.Cast(Of DevExpress.XtraPrinting.Page)().SelectMany(Function(p) p.Bricks).Select(Function(b) b.Text).ToList()
            Assert.Contains("FIRST PARTY", texts)
            Assert.Contains("SECOND LINE", texts)
            preview.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Voucher_AddsTheBillsOwnAddLessEntries_WithTheSignOfTheColumn()
        Using conn As MySqlConnection = NewYearDatabase()
            Try
                Exec(conn, "INSERT INTO addless_master (trnasid, aldescptn) VALUES (1, 'Freight Charge'), (2, 'Discount');")
                Exec(conn, "INSERT INTO billmaster (trnasid) VALUES (5);")
                ' Direct entries of bill 5 (no receipt/payment), and one made with a receipt that
                ' the voucher already holds.
                Exec(conn, "INSERT INTO bill_add_less_trans (trnasid, billtransid, altransid, behavior, amount, recpay_id) VALUES " &
                           "(1, 5, 1, 'ADD', 50, 0), (2, 5, 2, 'LESS', 30, 0), (3, 5, 1, 'ADD', 999, 9);")
                Dim t As New DataTable("VH")
                t.Columns.Add("BILID", GetType(Integer))
                t.Columns.Add("_FREIGHT_CHARGE", GetType(Double))
                t.Columns.Add("_DISCOUNT", GetType(Double))
                t.Columns.Add("_OTHER", GetType(Double))
                t.Columns.Add("_AMT_IN_WORDS", GetType(String))
                ' Traced: freight 100 plus the direct ADD of 50 gives 150, and the 999 entry tied
                ' to receipt 9 is left out; discount -200 with the LESS of 30 gives -170; _OTHER
                ' has no add/less entry and stays 25; the words pass through untouched.
                t.Rows.Add(5, 100.0, -200.0, 25.0, "ONE HUNDRED")
                Dim input As New DataSet()
                input.Tables.Add(t)

                Dim preview As New frmPreview("")
                ' FinalizeRecPayVoucher is private, so it is found by reflection and invoked on a
                ' throwaway form with the input set and the scratch connection; its result holds
                ' the table RECPAYVOHER.
                Dim result = DirectCast(GetType(frmPreview).GetMethod("FinalizeRecPayVoucher", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(preview, New Object() {input, conn}), DataSet)
                Dim r As DataRow = result.Tables("RECPAYVOHER").Rows(0)
                Assert.Equal(150.0, CDbl(r("_FREIGHT_CHARGE")))
                Assert.Equal(-170.0, CDbl(r("_DISCOUNT")))
                Assert.Equal(25.0, CDbl(r("_OTHER")))
                Assert.Equal("ONE HUNDRED", r("_AMT_IN_WORDS").ToString)
                preview.Dispose()
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub
End Class
