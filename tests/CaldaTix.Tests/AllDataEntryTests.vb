Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The all-transactions entry window (011 xtraAllTrans) against a scratch year database loaded
''' from table.sql: each kind of transaction opens its own fields and lists the child menus of its
''' parent menu. A timer closes any message box, so nothing can block.
''' </summary>
Public Class AllDataEntryTests
    Implements IDisposable

    Private Const ScratchDb As String = "inv_alldata_test"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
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

    Private Shared Sub Exec(ByVal sql As String)
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub New()
        Exec("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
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
        ' Purchases have one book, receipts two (listed by menu type, not by name), journals none.
        Exec("USE " & ScratchDb & "; DELETE FROM companymaster; DELETE FROM menumaster;" &
            "INSERT INTO companymaster (trnasid, coname, visible) VALUES (1, 'ALPHA MILLS', '1');" &
            "INSERT INTO menumaster (trnasid, menudesc, menutype, parantmenu) VALUES " &
            "(1, 'PURCHASE', 101, 'PURCHASES'), (2, 'CASH RECEIPT', 401, 'RECEIPTS'), (3, 'BANK RECEIPT', 402, 'RECEIPTS');")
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
        Exec("DROP DATABASE IF EXISTS " & ScratchDb & ";")
    End Sub

    Private Shared Function Find(ByVal f As Form, ByVal name As String) As Object
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Shared Function SubMenus(ByVal f As Form) As String()
        Return CType(Find(f, "CMB_SUB_MNUS").Properties.Items, IEnumerable).Cast(Of Object).Select(Function(o) o.ToString).ToArray()
    End Function

    <Fact>
    Public Sub EachKindOpensItsFieldsAndListsTheBooksOfItsParentMenu()
        Dim f As New GARRETRA.AllDataEntry.xtraAllTrans(ScratchDb)
        Try
            f.xShow(Nothing, 1)
            ' Purchases: goods and TDS fields, no book; its one book is listed and Save is on.
            Assert.Equal({"PURCHASE"}, SubMenus(f))
            Assert.True(CBool(Find(f, "TXT_TDS_AC").Enabled))
            Assert.False(CBool(Find(f, "TXT_BOOK").Enabled))
            Assert.True(CBool(Find(f, "BTN_SAVE").Enabled))
            Assert.Equal("ALPHA MILLS", CStr(Find(f, "CMB_COMPANY").Text))

            ' Receipts: a book and no goods or TDS fields; the books come in menu-type order.
            Find(f, "CMB_MAIN_MNU").SelectedIndex = 2
            Assert.Equal({"CASH RECEIPT", "BANK RECEIPT"}, SubMenus(f))
            Assert.True(CBool(Find(f, "TXT_BOOK").Enabled))
            Assert.False(CBool(Find(f, "TXT_ITEM").Enabled))
            Assert.False(CBool(Find(f, "TXT_TDS_AC").Enabled))

            ' Journals have no books: the list empties and Save goes off.
            Find(f, "CMB_MAIN_MNU").SelectedIndex = 4
            Assert.Empty(SubMenus(f))
            Assert.False(CBool(Find(f, "BTN_SAVE").Enabled))
        Finally
            f.Close()
        End Try
    End Sub

End Class
