' These tests drive the program's option and data windows through their own code and check the
' results in the databases and files they leave behind. Private handlers and methods are reached
' by name, and the modal dialogs the windows raise along the way are answered by a polling timer.
' Each test that writes data creates its own year database and sasopt rows under a company id of
' its own, and removes them in its Finally block whether the assertions pass or not. Tests in the
' xUnit collection ProcedureScratchDb never run in parallel with one another.
Imports System.Reflection
Imports Xunit

''' <summary>
''' Tools through their windows' own code: the option settings exported into a folder
''' and imported back, the entry pads exported from one year and imported into another with their
''' columns, Statement 1A laid out from its resource set, and Help and Support opening the keys
''' file beside the program.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class DataSettingsTests

    ''' <summary>
    ''' Fires a private event handler by name with a Nothing sender and EventArgs.Empty, as a click
    ''' or load would. If no such method exists, GetMethod returns Nothing and the Invoke call
    ''' throws.
    ''' </summary>
    Private Shared Sub Click(ByVal o As Object, ByVal handler As String)
        o.GetType.GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Answers every modal dialog with Yes and records its message, so the code under test can run
    ''' without a person clicking. The caller must dispose the returned timer, through Using, to
    ''' stop it.
    ''' </summary>
    Private Shared Function YesToAll(ByVal seen As List(Of String)) As Timer
        Dim handled As New HashSet(Of Form)
        ' A Windows Forms timer ticks on the UI thread, and it keeps ticking while a dialog's own
        ' modal loop is running.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' The handled set makes sure a dialog is recorded and answered
                                   ' only once, even if it is still open on the next 200 ms tick.
                                   If Not f.Modal OrElse Not f.IsHandleCreated OrElse handled.Contains(f) Then Continue For
                                   handled.Add(f)
                                   Dim fi = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   ' The text in msgbox_text is recorded when the form has that
                                   ' field; otherwise the window caption is recorded.
                                   seen.Add(If(fi Is Nothing, f.Text, CStr(fi.GetValue(f))))
                                   ' Setting DialogResult on a modal form closes it and ends its
                                   ' ShowDialog call with Yes. BeginInvoke defers that until the
                                   ' tick handler has returned.
                                   f.BeginInvoke(Sub() f.DialogResult = DialogResult.Yes)
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub ExportedSettingsLandInTheFolderAndImportBack()
        Const db As String = "data_settings_imex"
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "data_settings_" & Guid.NewGuid.ToString("N"))
        Dim seen As New List(Of String)
        MiscDb.NewYearDatabase(db)
        Try
            ' The short name ZET gives the export file its prefix.
            MiscDb.Exec(db, "INSERT INTO companymaster (trnasid, coname, coshtname) VALUES (901,'ZETA RETAIL','ZET');")
            ' Both message flags start at '1'. These are the values the import has to bring back
            ' later.
            MiscDb.Exec("defaultsas", "DELETE FROM sasopt WHERE co_id=901; INSERT INTO sasopt (id, co_id, ac_year, msg_enbl_sms, msg_enbl_email) VALUES (90901, 901, '2091-2092', '1', '1');")
            Using YesToAll(seen)
                Using f As New GARRETRA.Options.expimpfrm(db)
                    Assert.True(CBool(MiscDb.Run(f, "CheckSettingsExisted", 901, "2091-2092")))
                    MiscDb.SetField(f, "COMPANY_ID", 901)
                    MiscDb.SetField(f, "AC_YEAR", "2091-2092")
                    ' The file name has to be generated before Export runs. It is built from the
                    ' COMPANY_ID and AC_YEAR fields set just above.
                    Assert.True(CBool(MiscDb.Run(f, "GenerateExporFileName", 901, "2091-2092")))
                    CType(MiscDb.Member(f, "txt_exp_path"), Control).Text = folder
                    Assert.True(CBool(MiscDb.Run(f, "Export")))
                End Using
                ' The expected name is ZET followed by 2091-2092 with its dash removed, so
                ' ZET20912092.sassetting.
                Assert.True(IO.File.Exists(IO.Path.Combine(folder, "ZET20912092.sassetting")))
                ' Both flags are cleared here, so the test can only pass if the import actually
                ' restores them.
                MiscDb.Exec("defaultsas", "UPDATE sasopt SET msg_enbl_sms='0', msg_enbl_email='0' WHERE co_id=901;")
                Using f As New GARRETRA.Options.expimpfrm(db)
                    MiscDb.SetField(f, "COMPANY_ID", 901)
                    MiscDb.SetField(f, "AC_YEAR", "2091-2092")
                    CType(MiscDb.Member(f, "txt_imp_path"), Control).Text = IO.Path.Combine(folder, "ZET20912092.sassetting")
                    Assert.True(CBool(MiscDb.Run(f, "Import")))
                End Using
            End Using
            Dim rows As DataTable = MiscDb.Rows("defaultsas", "SELECT msg_enbl_sms, msg_enbl_email FROM sasopt WHERE co_id=901 AND ac_year='2091-2092'")
            ' Exactly one row must remain, which means the import replaced the existing row rather
            ' than adding a second one.
            Assert.Equal(1, rows.Rows.Count)
            Assert.Equal({"1", "1"}, {rows.Rows(0)(0).ToString, rows.Rows(0)(1).ToString})
        Finally
            MiscDb.Exec("defaultsas", "DELETE FROM sasopt WHERE co_id=901;")
            ' Passing an empty database name runs the DROP without selecting a database.
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
            If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub ImportThatFailsKeepsTheSettings()
        Const db As String = "data_settings_imfail"
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "data_settings_" & Guid.NewGuid.ToString("N") & ".sassetting")
        Dim seen As New List(Of String)
        MiscDb.NewYearDatabase(db)
        Try
            MiscDb.Exec("defaultsas", "DELETE FROM sasopt WHERE co_id=902; INSERT INTO sasopt (id, co_id, ac_year, msg_enbl_sms) VALUES (90902, 902, '2091-2092', '1');")
            ' The hand-written settings file sets msg_enbl_sms to '0' and also carries an option
            ' named option_of_a_later_version.
            IO.File.WriteAllLines(file, {"[SASOPT]", "#ZETA", "@2091-2092", "msg_enbl_sms='0'", "option_of_a_later_version='1'"})
            Using YesToAll(seen)
                Using f As New GARRETRA.Options.expimpfrm(db)
                    MiscDb.SetField(f, "COMPANY_ID", 902)
                    MiscDb.SetField(f, "AC_YEAR", "2091-2092")
                    CType(MiscDb.Member(f, "txt_imp_path"), Control).Text = file
                    ' Import must report failure for this file.
                    Assert.False(CBool(MiscDb.Run(f, "Import")))
                End Using
            End Using
            Dim rows As DataTable = MiscDb.Rows("defaultsas", "SELECT msg_enbl_sms FROM sasopt WHERE co_id=902 AND ac_year='2091-2092'")
            Assert.Equal(1, rows.Rows.Count)
            ' The flag is still '1', so a failed import does not apply even the valid line that
            ' came before the failing one.
            Assert.Equal("1", rows.Rows(0)(0).ToString)
        Finally
            MiscDb.Exec("defaultsas", "DELETE FROM sasopt WHERE co_id=902;")
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub EntryPadsExportedFromOneYearComeBackWithTheirColumns()
        Dim src As String = "data_pads_src", dst As String = "data_pads_dst"
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "data_pads_" & Guid.NewGuid.ToString("N"))
        Dim seen As New List(Of String)
        Try
            For Each d As String In {src, dst}
                MiscDb.NewYearDatabase(d)
                ' Each database is filled by feeding tabledata.sql, which ships beside the test
                ' program, to the mysql client through its standard input.
                Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & d) With {.UseShellExecute = False, .RedirectStandardInput = True}
                Using p As Process = Process.Start(psi)
                    p.StandardInput.Write(IO.File.ReadAllText(IO.Path.Combine(My.Application.Info.DirectoryPath, "tabledata.sql")))
                    ' Closing standard input ends the client's input so it can exit. WaitForExit
                    ' makes sure the data is loaded before the next step runs.
                    p.StandardInput.Close()
                    p.WaitForExit()
                End Using
            Next
            ' The CHALLAN and JOB WORK pads are removed from the target database, so they can only
            ' come back through the import.
            MiscDb.Exec(dst, "DELETE FROM inputdesign_child WHERE mastertransid IN (3,4); DELETE FROM inputdesign_master WHERE padname IN ('CHALLAN','JOB WORK');")
            Using YesToAll(seen)
                ' With lImpExp False, the wizard runs on the source database: it selects every
                ' item, moves to the path step and writes the file.
                Using f As New imexsettngs.frmMenuImport(src)
                    f.lImpExp = False
                    Click(f, "frmImport_Load")
                    Click(f, "btnAllImport_Click")
                    Click(f, "btnNextFinish_Click")
                    CType(MiscDb.Member(f, "txtPath"), TextBox).Text = file
                    Click(f, "btnNextFinish_Click")
                End Using
                ' With lImpExp True, the wizard runs on the target database and reads the same
                ' file. Here the path is entered before the selection step.
                Using f As New imexsettngs.frmMenuImport(dst)
                    f.lImpExp = True
                    Click(f, "frmImport_Load")
                    CType(MiscDb.Member(f, "txtPath"), TextBox).Text = file
                    Click(f, "btnNextFinish_Click")
                    Click(f, "btnAllImport_Click")
                    Click(f, "btnNextFinish_Click")
                End Using
            End Using
            ' The query counts the child columns of each of the two pads, with one row per pad in
            ' name order.
            Dim cols As String = "SELECT m.padname, count(c.trnasid) FROM inputdesign_master m JOIN inputdesign_child c ON c.mastertransid=m.trnasid WHERE m.padname IN ('CHALLAN','JOB WORK') GROUP BY m.padname ORDER BY m.padname"
            Dim want As String() = MiscDb.Rows(src, cols).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString).ToArray
            Assert.Equal(2, want.Length)
            Assert.Equal(want, MiscDb.Rows(dst, cols).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString).ToArray)
            ' The number of rows minus the number of distinct trnasid values must be zero, so the
            ' import gave no two child rows the same id.
            Assert.Equal(0, CInt(MiscDb.Rows(dst, "SELECT count(*) - count(DISTINCT trnasid) FROM inputdesign_child").Rows(0)(0)))
            ' This message comes from one of the dialogs that YesToAll answered.
            Assert.Contains("Data are transfer....", seen)
        Finally
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & src & "; DROP DATABASE IF EXISTS " & dst)
            ' Cleanup also removes a file named like the export file with 1 appended.
            For Each f As String In {file, file & "1"}
                If IO.File.Exists(f) Then IO.File.Delete(f)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub Statement1AIsLaidOutWithItsCaptions()
        Using f As New GARRETRA.GST.XtraStatement1A("defaultsas")
            Dim generate As Control = CType(MiscDb.Member(f, "BTN_GENERATE"), Control)
            Assert.Equal("Generate [F6]", generate.Text)
            Assert.Equal("Close [F9]", CType(MiscDb.Member(f, "BTN_CLOSE"), Control).Text)
            Assert.Equal("From Date", CType(MiscDb.Member(f, "LabelControl1"), Control).Text)
            ' The Generate button's position and the form's client size are checked along with the
            ' captions.
            Assert.Equal(New Drawing.Point(255, 215), generate.Location)
            Assert.Equal(New Drawing.Size(480, 250), f.ClientSize)
            Dim kinds As DevExpress.XtraEditors.RadioGroup = CType(MiscDb.Member(f, "RB_REPO_TYPE"), DevExpress.XtraEditors.RadioGroup)
            ' The report-type radio group must offer exactly these two items, in this order.
            Assert.Equal({"Statement 1A", "Annexure B"}, kinds.Properties.Items.Cast(Of DevExpress.XtraEditors.Controls.RadioGroupItem).Select(Function(i) i.Description).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub HelpAndSupportOpensTheKeysFileBesideTheProgram()
        Dim opener As String = IO.Path.Combine(IO.Path.GetTempPath(), "data_opener_" & Guid.NewGuid.ToString("N"))
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Dim oldName As String = InitializeApp.gblCompanyName
        Try
            ' The desktop's opener stands in here as a script that notes the file it was given.
            IO.Directory.CreateDirectory(opener)
            ' The script writes its first argument into a file named opened inside the same
            ' folder.
            IO.File.WriteAllText(IO.Path.Combine(opener, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & opener & "/opened""" & vbLf)
            ' The script needs execute permission before it can be run through PATH.
            Process.Start("chmod", "+x " & IO.Path.Combine(opener, "xdg-open")).WaitForExit()
            Environment.SetEnvironmentVariable("PATH", opener & ":" & oldPath)
            InitializeApp.gblCompanyName = "EPSILON TRADERS"
            Dim shown As New List(Of String)
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           ' Any modal window, such as an error dialog, is closed
                                           ' and its caption recorded. The test expects none to
                                           ' appear.
                                           If f.Modal Then shown.Add(f.Text) : f.Close()
                                       Next
                                   End Sub
                t.Start()
                ' The click goes through the menu item on the main MDI form, so the application's
                ' real handler runs.
                Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main.HlpSupport.PerformClick()
                Dim opened As String = IO.Path.Combine(opener, "opened")
                ' The test waits up to 50 times 100 ms, about five seconds, for the script to
                ' write its file.
                For i As Integer = 1 To 50
                    If IO.File.Exists(opened) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Assert.Empty(shown)
                ' Trim removes the newline that echo adds after the path.
                Dim keys As String = IO.File.ReadAllText(opened).Trim
                Assert.Equal(IO.Path.Combine(My.Application.Info.DirectoryPath, "DOCS", "KEYS.txt"), keys)
                ' Reading the file proves that it exists beside the program and that it lists the
                ' Alt+F6 key.
                Assert.Contains("Alt+F6", IO.File.ReadAllText(keys))
            End Using
        Finally
            ' PATH and the company name are restored even if an assertion failed, so later tests
            ' see the original values.
            Environment.SetEnvironmentVariable("PATH", oldPath)
            InitializeApp.gblCompanyName = oldName
            IO.Directory.Delete(opener, True)
        End Try
    End Sub

End Class
