' Checks start-up paths against a live year database: db.sh followed by the company dialog, menu
' setup followed by a register preview written into the Reports folder, and closing the
' schema-update window. The UI tests start a WinForms timer before a blocking ShowMeNow or print
' call. Its Tick runs on the message loop of the modal window, so it can read controls, press
' buttons or close the window, and that lets the call return. The last test drives the schema
' window's radio buttons without showing the window.
Imports System.Globalization
Imports System.Threading
Imports Xunit

''' <summary>
''' A fresh install: the year database that db.sh makes for the company dialog, a report
''' path spelled as the folder the main window makes, and a modal data window that closes with its
''' owner usable again under Mono.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class DataStartTests

    ''' <summary>
    ''' Walks up from the test binary's folder one parent at a time and returns the first folder
    ''' path that holds the named file. If it passes the root without a match, it throws
    ''' FileNotFoundException carrying only the name.
    ''' </summary>
    Private Shared Function ProjectFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            If IO.File.Exists(IO.Path.Combine(dir.FullName, name)) Then Return IO.Path.Combine(dir.FullName, name)
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    <Fact>
    Public Sub CompanyDialogOffersTheFinancialYearThatDbShMakes()
        ' Runs the script through bash with stderr captured, so a non-zero exit shows the script's
        ' own error text as the assertion message.
        Dim psi As New ProcessStartInfo("bash", ProjectFile("db.sh")) With {.UseShellExecute = False, .RedirectStandardError = True}
        Using p As Process = Process.Start(psi)
            ' Stderr is read to the end before the wait, because waiting first could stall once
            ' the script fills the redirected pipe.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, err)
        End Using
        ' Financial years begin in April. A run in March 2025 gives y = 2024, so the name ends
        ' 20242025; a run in April 2025 gives y = 2025.
        Dim y As Integer = If(Now.Month < 4, Now.Year - 1, Now.Year)
        ' The script must have filled the account-group table of that year's database, not merely
        ' created the database.
        Assert.True(CInt(MiscDb.Rows("garretra" & y & (y + 1), "SELECT count(*) FROM acgroupmaster").Rows(0)(0)) > 0)
        Dim years As New List(Of String)
        Using parent As New Form, t As New System.Windows.Forms.Timer With {.Interval = 200}
            ' On each tick, the year combo's items are copied from any open company dialog first,
            ' and then every modal form is closed so that ShowMeNow can return. Both steps happen
            ' in the same pass.
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If TypeOf f Is GARRETRA.Masters.compmstform Then
                                           years.AddRange(CType(MiscDb.Member(f, "cmb_coyear"), ComboBox).Items.Cast(Of Object).Select(Function(o) CStr(o)))
                                       End If
                                       If f.Modal Then f.Close()
                                   Next
                               End Sub
            t.Start()
            ' The parent must be visible to serve as owner of the modal dialog.
            parent.Show()
            Dim nature As String = ""
            ' Blocks until a tick closes the dialog, and only after that is the years list
            ' complete.
            Call New GARRETRA.Masters.compmstform().ShowMeNow(parent, 0, "", 0, nature)
        End Using
        ' The combo holds years as text, so y is converted before the lookup.
        Assert.Contains(CStr(y), years)
    End Sub

    <Fact>
    Public Sub RegisterPreviewWritesIntoTheFolderTheMainWindowMakes()
        ' The Reports folder sits under the application directory. Menu setup must create its
        ' REGISTER subfolder.
        Dim reports As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports")
        ' Saved here and restored in Finally, so a failed assertion cannot leak the en-GB culture
        ' into later tests.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New P88YearDb("data_register_path")
            Try
                ' With en-GB, the day-first dates typed below read as 1 April 2024 and 31 March
                ' 2025.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' Any earlier Register.xml is removed, so the read at the end proves this run
                ' wrote the file.
                IO.File.Delete(IO.Path.Combine(reports, "REGISTER", "Register.xml"))
                ' Building the main window's menus is the step that creates Reports\REGISTER.
                Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main.AddWinXtraSubMenus()
                Assert.True(IO.Directory.Exists(IO.Path.Combine(reports, "REGISTER")))
                ' One voucher, number 1, between accounts 5 and 6 of company 1 for 1250.5. Its
                ' date, 2 May 2024, falls inside the period chosen below.
                db.Exec("INSERT INTO accountmaster (trnasid,acname) VALUES (5,'CASH'),(6,'CUSTOMER');" &
                        "INSERT INTO garretra (trnasid,acdate,actrnasid,refactrnasid,companyid,menutype,dramount,cramount,voucherno,bill,rectype) VALUES (1,'2024-05-02',5,6,1,401,1250.5,0,'1','',1);")
                Dim shown As New List(Of String)
                Using t As New System.Windows.Forms.Timer With {.Interval = 200}
                    ' Any modal window raised while printing, such as a message box, is recorded
                    ' with the text of its controls and then closed. The list must end up empty.
                    AddHandler t.Tick, Sub()
                                           For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                               If f.Modal Then shown.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text))) : f.Close()
                                           Next
                                       End Sub
                    t.Start()
                    Using f As New GARRETRA.Printing.xtraRegister(db.Name)
                        ReportYearDb.SetField(f, "_CompanyID", 1)
                        Assert.True(CBool(ReportYearDb.Run(f, "SetCtrls")))
                        ' Blank edit values on the group, menu, book, party and broker filters.
                        ' Company 1 alone is ticked below.
                        For Each n As String In {"CMB_ACGROUP", "CMB_MENUS", "CMB_BOOK", "CMB_PARTY", "cmbBrokers"}
                            CType(ReportYearDb.Member(f, n), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = ""
                        Next
                        CType(ReportYearDb.Member(f, "cmbCompany"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        CType(ReportYearDb.Member(f, "mskfrmDt"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "mskTodt"), Control).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "cmbRecord"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                        ' PrintCall is expected to write the register's data to Register.xml
                        ' instead of showing any window.
                        ReportYearDb.Run(f, "PrintCall")
                    End Using
                End Using
                Assert.Empty(shown)
                Dim ds As New DataSet
                ds.ReadXml(IO.Path.Combine(reports, "REGISTER", "Register.xml"))
                ' The first row's VHNO column must carry the voucher number of the inserted row.
                Assert.Equal("1", ds.Tables(0).Rows(0)("VHNO").ToString)
            Finally
                ' Runs even when an assertion fails.
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub UpdateSchemaCancelLeavesItsOwnerEnabled()
        ' The timer fires once, 300 ms after start, by which time ShowMeNow is holding the modal
        ' loop.
        Using parent As New Form, t As New System.Windows.Forms.Timer With {.Interval = 300}
            Dim f As New GARRETRA.Data.updschemaform("defaultsas")
            ' Stopping first makes the cancel click happen exactly once.
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   CType(MiscDb.Member(f, "btn_cancel"), Button).PerformClick()
                               End Sub
            parent.Show()
            t.Start()
            ' Returns after the cancel click. The form must be hidden and its owner enabled again,
            ' as the asserts below require.
            f.ShowMeNow(parent)
            Assert.False(f.Visible)
            Assert.True(parent.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateSchemaRadioChangeValidatesTheChosenFileAgain()
        ' A unique temp name with the .ssf extension, deleted in Finally.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "data_radio_" & Guid.NewGuid.ToString("N") & ".ssf")
        ' Three header lines in the form of a mysqldump file that names the defaultsas database.
        IO.File.WriteAllLines(file, {"-- MySQL dump", "--", "-- Host: localhost    Database: defaultsas"})
        Try
            Using f As New GARRETRA.Data.updschemaform("defaultsas")
                ' As browse leaves it with Default GARRETRA chosen: the file passed and Update is on.
                CType(MiscDb.Member(f, "txt_sql_file"), TextBox).Text = file
                Dim update As Button = CType(MiscDb.Member(f, "btn_update"), Button)
                ' Update is enabled by hand to match the state the browse step would leave.
                update.Enabled = True
                ' Switching to the other radio must turn Update off. Switching back must check the
                ' file again and turn Update on, which gives the expected pair False, True.
                CType(MiscDb.Member(f, "rb_schema_garretra"), RadioButton).Checked = True
                Dim onOther As Boolean = update.Enabled
                CType(MiscDb.Member(f, "rb_def_garretra"), RadioButton).Checked = True
                Assert.Equal({False, True}, {onOther, update.Enabled})
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
