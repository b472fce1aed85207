Imports Xunit

''' <summary>
''' DOS pending import (064 pendingtransform). The DBF folder is read through OleDb, which has no
''' provider under Mono: the form's own error path must show the failure and leave no query to run.
''' The message box is closed by a timer; the test project's App.config keeps Mono's OleDb
''' finalizer error from ending the process.
''' </summary>
Public Class DOSImport064Tests

    <Fact>
    Public Sub OpeningTheDbfFolderWithoutAnOleDbProvider_ShowsTheErrorAndLeavesNoQuery()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "misc_dos_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllBytes(IO.Path.Combine(folder, "BILL.DBF"), New Byte() {3})
        Dim captions As New List(Of String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each fm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If fm.Modal Then
                                       captions.Add(fm.Text)
                                       fm.Close()
                                   End If
                               Next
                           End Sub
        Dim f As New GARRETRA.DOS.Import.pendingtransform("defaultsas", "TRADERS")
        Try
            CType(Member(f, "txt_folder"), Control).Text = folder
            CType(Member(f, "txt_sql"), Control).Text = "SELECT 1"
            t.Start()
            Run(f, "SetOledb")
            Assert.Equal(1, captions.Count)
            Assert.EndsWith(" - DOS Version Data Import [SetOledb]", captions(0))
            Assert.Equal("", CType(Member(f, "txt_sql"), Control).Text)
            Assert.False(CType(Member(f, "btn_exec"), Button).Enabled)
            Assert.Equal(Cursors.Default, f.Cursor)
        Finally
            t.Dispose()
            CType(Member(f, "CONN"), MySql.Data.MySqlClient.MySqlConnection).Close()
            f.Dispose()
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub PendingQueryFollowsTheBillKindAndTheCompany()
        Dim f As New GARRETRA.DOS.Import.pendingtransform("defaultsas", "AGENCY")
        Try
            SetField(f, "CO_ID", 4)
            CType(Member(f, "rb_purchase"), RadioButton).Checked = True
            Dim q As String = CStr(Run(f, "GetQuery"))
            Assert.Equal("SELECT * FROM BILL WHERE (UPD LIKE 'F%') AND (TYPE LIKE 'Q' OR TYPE LIKE '2') AND (COCD=4);", q)
            Assert.Equal(100, CInt(CType(Member(f, "btnClean"), Control).Tag))
            CType(Member(f, "rb_mills"), RadioButton).Checked = True
            Assert.StartsWith("SELECT * FROM MBILL WHERE", CStr(Run(f, "GetQuery")))
            Assert.Equal(3200, CInt(CType(Member(f, "btnClean"), Control).Tag))
        Finally
            CType(Member(f, "CONN"), MySql.Data.MySqlClient.MySqlConnection).Close()
            f.Dispose()
        End Try
    End Sub

End Class
